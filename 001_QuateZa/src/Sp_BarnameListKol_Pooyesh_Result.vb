' Carries one row of a bill listing as a mutable bag of auto-properties with no logic, so callers
' set and read fields directly and no value is checked or converted. tarikhsodoor, Saat and
' TarikhBaskool are plain strings kept in whatever form the source supplies, while InsertTime is a
' nullable Date. EbtalSazman, EbtalSystem, IssabtNahayi and OnlineDestroyPooyesh are Boolean?, so
' a missing value stays Nothing instead of becoming False; IsVaznNahayi is not nullable. The Long
' identifiers and Integer weights default to 0 when unset, so an unset value looks the same as a
' real 0. BarIMG holds raw bytes and may be Nothing.
Partial Public Class Sp_BarnameListKol_Pooyesh_Result
    Public Property barnamehID As Long
    Public Property tarikhsodoor As String
    Public Property Saat As String
    Public Property ShomareBarname As String
    Public Property SerialBarname As String
    Public Property NameDriver1 As String
    Public Property FamilyDriver1 As String
    Public Property HooshmanDriver1 As String
    Public Property hooshmanVasile As String
    Public Property nameBargir As String
    Public Property pelakVasile As String
    Public Property nameSender As String
    Public Property FamilySender As String
    Public Property citySender As String
    Public Property SenderAddress As String
    Public Property sahamdarName As String
    Public Property EbtalSazman As Boolean?
    Public Property EbtalSystem As Boolean?
    Public Property IssabtNahayi As Boolean?
    Public Property OnlineDestroyPooyesh As Boolean?
    Public Property OnlineIDPooyesh As String
    Public Property GirandeID As Long
    Public Property GirandeName As String
    Public Property GirandeFamily As String
    Public Property GirandeCityName As String
    Public Property GirandeAddress As String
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
    Public Property TarikhBaskool As String
    Public Property ShomareHavalePooyesh As String
    Public Property RadifSefareshKarkhane As String
    Public Property RadifSefaresh As String
    Public Property ShomareHavaleKarkhane As String
    Public Property BarIMG As Byte()
    ''' <summary>
    ''' Remaining amount of the bill: PooyeshList keeps 0 for complete, more than 0 for incomplete.
    ''' </summary>
    Public Property mandekol As Nullable(Of Decimal)
    Public Property InsertTime As Nullable(Of Date)
End Class
