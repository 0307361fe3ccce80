''' <summary>
''' A plain data holder made only of auto-implemented properties with no logic, so one instance
''' carries one flat record whose field groups sit side by side (Driver1, Sender, Girande and Kala
''' fields). EbtalSazman, EbtalSystem and IssabtNahayi are Nullable(Of Boolean), so they can hold
''' Nothing apart from False, while IsVaznNahayi is a plain Boolean that starts as False. The Long
''' and Integer members start at 0 when never set, so a zero ID or weight cannot be told apart from
''' an unassigned one. String members start as Nothing.
''' </summary>
Public Class Sp_BarnameListKol_Result
    Public Property barnamehID As Long
    Public Property tarikhsodoor As String
    Public Property Saat As String
    Public Property ShomareBarname As String
    Public Property SerialBarname As String
    Public Property NameDriver1 As String
    Public Property FamilyDriver1 As String
    Public Property HooshmanDriver1 As String
    Public Property CodeMelliDriver1 As String
    Public Property MobileDriver1 As String
    Public Property hooshmanVasile As String
    Public Property nameBargir As String
    Public Property pelakVasile As String
    Public Property nameSender As String
    Public Property FamilySender As String
    Public Property citySender As String
    Public Property SenderAddress As String
    Public Property CodeMelliSend As String
    Public Property sahamdarName As String
    Public Property EbtalSazman As Nullable(Of Boolean)
    Public Property EbtalSystem As Nullable(Of Boolean)
    Public Property IssabtNahayi As Nullable(Of Boolean)
    Public Property token As String
    Public Property movadianResult As String
    Public Property GirandeID As Long
    Public Property GirandeName As String
    Public Property GirandeFamily As String
    Public Property GirandeCityName As String
    Public Property GirandeAddress As String
    Public Property GirandeCodeMelli As String
    Public Property KalaID As Long
    Public Property KalaParentID As Long
    Public Property NameasliKala As String
    Public Property CodeasliKala As String
    Public Property Namekalafarei As String
    Public Property VaznKala As Integer
    Public Property IsVaznNahayi As Boolean
    Public Property RadifBarbariKala As String
    Public Property Vazn2Nahayi As Integer
    Public Property shomarefoolad As String
    Public Property SahebOnlineName As String
    Public Property ShomareDastoorPooyesh As String
    Public Property ShomareBaskool As String

End Class
