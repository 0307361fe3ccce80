''' <summary>
''' Holds one record's identity, contact, address and organizational details as plain
''' auto-implemented properties with no logic. Every property except ID is a String, and none is
''' checked, so any value, including Nothing or an empty string, is stored as given.
''' </summary>
Public Class ReceiverSend
    Public Property ID As Long
    Public Property OldGUID As String 'GUID Nesbat DAde shode Be Baraname qblie
    Public Property CodeEkhtesasi As String
    Public Property CodeEghtesadi As String
    Public Property Name As String
    Public Property Family As String
    Public Property CodeMS As String
    Public Property NameSazmani As String
    Public Property FamilySazmani As String
    Public Property City As String
    Public Property CodeCity As String
    Public Property CityFari As String
    Public Property CodeCityFari As String
    Public Property Address As String
    Public Property CodePosti As String
    Public Property CodeAnbar As String
    Public Property CodeTel As String
    Public Property Tel As String
    Public Property Hamrah As String
    Public Property ShahrSazmani As String
    Public Property AdressSazmani As String
    Public Property email As String
    Public Property enzebati As String
    ''' <summary>
    ''' Kept as text, so no date parsing or format check happens here.
    ''' </summary>
    Public Property DateOfBirth As String
    Public Property ModirMellicode As String
    Public Property ModirMob As String
End Class
