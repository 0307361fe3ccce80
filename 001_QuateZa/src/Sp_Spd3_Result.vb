''' <summary>
''' Holds one flat result row of strings, numbers and flags with no behaviour, so callers only read
''' and set its auto-implemented properties.
''' </summary>
Public Class Sp_Spd3_Result
    Property barnamehID As Long
    Property tarikhsodoor As String
    Property Saat As String
    Property ShomareBarname As String
    Property SerialBarname As String
    Property NameDriver1 As String
    Property FamilyDriver1 As String
    Property HooshmanDriver1 As String
    Property hooshmanVasile As String
    Property nameBargir As String
    Property pelakVasile As String
    Property nameSender As String
    Property FamilySender As String
    Property citySender As String
    Property SenderAddress As String
    Property sahamdarName As String
    ''' <summary>
    ''' These three flags are nullable, so a row can carry no value at all rather than False.
    ''' </summary>
    Property EbtalSazman As Boolean?
    Property EbtalSystem As Boolean?
    Property IssabtNahayi As Boolean?
    ''' <summary>
    ''' Unlike the nullable flags, these Long, Integer and Boolean properties can never be null and
    ''' start at zero or False when unset.
    ''' </summary>
    Property GirandeID As Long
    Property GirandeName As String
    Property GirandeFamily As String
    Property GirandeCityName As String
    Property GirandeAddress As String
    Property KalaID As Long
    ''' <summary>
    ''' The explicit Public changes nothing, because properties in a VB class default to Public.
    ''' </summary>
    Public Property KalaParentID As Long
    Property NameasliKala As String
    Property CodeasliKala As String
    Property Namekalafarei As String
    Property VaznKala As Integer
    Property IsVaznNahayi As Boolean
    Property RadifBarbariKala As String
    Property Vazn2Nahayi As Integer
    Property shomarefoolad As String
    Property SahebOnlineName As String
    Property ShomareDastoorPooyesh As String

End Class
