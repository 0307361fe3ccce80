''' <summary>
''' Two data holders with only auto-implemented properties and no logic, so anything that fills or
''' reads them decides what the values mean. Return_Barnameh groups string fields into prefixed
''' blocks (Recive_, Send_, Drive1_, Drive2_, Navgan_) plus TraceCode, WarningMessage and four Bime
''' codes. Return_Kala describes one row keyed by ID, with an optional ParentID.
''' </summary>
Public Class Return_Barnameh
    ''' <summary>
    ''' ID is the only non-string field in this class; an unset ID reads as 0, while any unset
    ''' string stays Nothing.
    ''' </summary>
    Public Property ID As Long
    Public Property Recive_Address As String
    Public Property Recive_LastName As String
    Public Property Recive_Name As String
    Public Property Recive_NationalCode As String
    Public Property Recive_PersonType As String
    Public Property Recive_PostalCode As String
    '---------------------------------------------
    Public Property Send_Address As String
    Public Property Send_LastName As String
    Public Property Send_Name As String
    Public Property Send_NationalCode As String
    Public Property Send_PersonType As String
    Public Property Send_PostalCode As String
    '--------------------------------------------
    Public Property Drive1_CardNumber As String
    Public Property Drive1_CertifcateIssueCityCode As String
    Public Property Drive1_CertifcateIssueCityName As String
    Public Property Drive1_CertifcateNumber As String
    Public Property Drive1_Driver_Type As String
    Public Property Drive1_Family As String
    Public Property Drive1_IdentifierNumber As String
    '----------------------------------------------
    Public Property Drive2_CardNumber As String
    Public Property Drive2_CertifcateIssueCityCode As String
    Public Property Drive2_CertifcateIssueCityName As String
    Public Property Drive2_CertifcateNumber As String
    Public Property Drive2_Driver_Type As String
    Public Property Drive2_Family As String
    Public Property Drive2_IdentifierNumber As String
    '----------------------------------------------------------
    Public Property Navgan_BARGIR_ID As String

    Public Property Navgan_CardNumber As String
    Public Property Navgan_LoadingTypeCode As String
    Public Property Navgan_LoadingTypeTitle As String
    Public Property Navgan_PlaqueCityCode As String
    Public Property Navgan_PlaqueCityName As String
    Public Property Navgan_PlaqueNumber As String
    Public Property Navgan_PlaqueSerialNumber As String
    '-----------------------------------------------------------
    Public Property TraceCode As String
    Public Property WarningMessage As String
    '-----------------------------------------------------------
    Public Property CodeBimeDriver1 As String
    Public Property CodeBimeDriver2 As String
    Public Property CodeShobeBimeDriver1 As String
    Public Property CodeShobeBimeDriver2 As String

End Class
Public Class Return_Kala
    Public Property ID As Long
    ''' <summary>
    ''' ParentID is Long? so a missing parent stays Nothing, whereas ID defaults to 0 and cannot
    ''' mark absence.
    ''' </summary>
    Public Property ParentID As Long?
    Public Property GoodTitle As String
    Public Property GoodTypeCode As String
    Public Property IranCode As String
    ''' <summary>
    ''' MeghdareTabieiLitr, Value, VazneMakhsoos and Weight are strings, so nothing here parses or
    ''' range-checks them; callers must convert.
    ''' </summary>
    Public Property MeghdareTabieiLitr As String
    Public Property PackingTitle As String
    Public Property PackingTypeCode As String
    Public Property Value As String
    Public Property VazneMakhsoos As String
    Public Property Weight As String

End Class
