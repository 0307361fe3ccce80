''' <summary>
''' Holds one flat record in public read-write auto-properties with no logic, validation or rules
''' between fields. Until a caller assigns them, strings and Nullable values start as Nothing, Long
''' and Integer as 0, and Boolean as False.
''' </summary>
Public Class Sp_barnamehBatele_Result
    Public Property barnamehID As Long
    Public Property tarikhsodoor As String
    Public Property Saat As String
    Public Property ShomareBarnameh As String
    Public Property SerialBarnameh As String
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
    ''' These Nullable(Of Boolean) flags have three states, and Nothing is distinct from False.
    ''' Callers must check HasValue or GetValueOrDefault instead of treating a missing value as
    ''' False.
    ''' </summary>
    Public Property EbtalSazman As Nullable(Of Boolean)
    Public Property EbtalSystem As Nullable(Of Boolean)
    Public Property Ebtaltozih As String
    Public Property IssabtNahayi As Nullable(Of Boolean)
    Public Property token As String
    Public Property movadianResult As String
    Public Property ShomareGharardadBimegar As String
    Public Property NameVasileKarkhane As String
    ''' <summary>
    ''' In Visual Basic, arithmetic on a Nullable Decimal that is Nothing gives Nothing, so totals
    ''' need GetValueOrDefault.
    ''' </summary>
    Public Property JamArzeshKala As Nullable(Of Decimal)
    Public Property ArzeshafzoodeBime As Nullable(Of Decimal)
    ''' <summary>
    ''' An unset Long reads 0, so 0 cannot be told apart from a missing ID.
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
    ''' Unlike the flags above, this flag cannot be Nothing and reads False when unset.
    ''' </summary>
    Public Property IsVaznNahayi As Boolean
    Public Property RadifBarbariKala As String
    Public Property Vazn2Nahayi As Integer
    Public Property shomarefoolad As String
    Public Property SahebOnlineName As String
    Public Property ShomareDastoorPooyesh As String
    Public Property ShomareBaskool As String
    Public Property MablaghBime As Nullable(Of Decimal)
End Class
