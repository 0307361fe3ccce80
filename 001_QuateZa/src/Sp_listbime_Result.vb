''' <summary>
''' Holds one flat record as mutable auto-implemented properties with no logic; reference-type
''' members start as Nothing and value-type members start at their defaults until assigned.
''' </summary>
Public Class Sp_listbime_Result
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
    ''' <summary>
    ''' These three flags are Nullable(Of Boolean), so each can be True, False or Nothing; in VB,
    ''' comparing Nothing with True gives Nothing, which an If treats as not true.
    ''' </summary>
    Public Property EbtalSazman As Nullable(Of Boolean)
    Public Property EbtalSystem As Nullable(Of Boolean)
    Public Property IssabtNahayi As Nullable(Of Boolean)
    Public Property token As String
    Public Property movadianResult As String
    Public Property ShomareGharardadBimegar As String
    Public Property NameVasileKarkhane As String
    ''' <summary>
    ''' Nothing here means no value, which is distinct from zero; adding a Nothing operand makes the
    ''' whole sum Nothing.
    ''' </summary>
    Public Property JamArzeshKala As Nullable(Of Decimal)
    Public Property ArzeshafzoodeBime As Nullable(Of Decimal)
    ''' <summary>
    ''' Plain Long, so an unassigned value reads as 0, the same as a stored 0.
    ''' </summary>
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
    ''' <summary>
    ''' Plain Boolean, unlike the nullable flags above, so it defaults to False.
    ''' </summary>
    Public Property IsVaznNahayi As Boolean
    Public Property RadifBarbariKala As String
    Public Property Vazn2Nahayi As Integer
    Public Property shomarefoolad As String
    Public Property SahebOnlineName As String
    Public Property ShomareDastoorPooyesh As String
    Public Property ShomareBaskool As String
    ''' <summary>
    ''' Nullable like the other Decimal amounts.
    ''' </summary>
    Public Property MablaghBime As Nullable(Of Decimal)
End Class
