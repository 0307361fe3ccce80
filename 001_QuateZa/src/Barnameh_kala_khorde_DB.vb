''' <summary>
''' Plain record with no behaviour: id is a non-nullable Long that reads 0 until set, while
''' idbarnameh, Vazn, ArzeshKala and TedadBaste are nullable, so a missing value stays Nothing
''' rather than zero. The Sender and Girande properties form two parallel groups of seven strings
''' each, and every code is text, so leading zeros survive.
''' </summary>
Public Class Barnameh_kala_khorde_DB
    Public Property id As Long
    Public Property idbarnameh As Long?
    Public Property NameKala As String
    Public Property CodeSazman As String
    Public Property CodeLojestic As String
    Public Property Vazn As Integer?
    Public Property ArzeshKala As Decimal?
    Public Property TedadBaste As Integer?
    Public Property NameSender As String
    Public Property FamilySender As String
    Public Property CityMabdaSender As String
    Public Property CodeSazmaniCityMabdaSender As String
    Public Property CodePostiSender As String
    Public Property CodeMelliSender As String
    Public Property AddressSender As String
    Public Property NameGirande As String
    Public Property FamilyGirande As String
    Public Property CityGirandeMaghsad As String
    Public Property CodeSazmaniCityMaghsadGirande As String
    Public Property CodePostiGirande As String
    Public Property CodeMelliGirande As String
    Public Property AddressGirande As String

End Class
