' Carries one row of data in public auto-implemented properties and has no behavior. Because it is
' Partial, other declarations may add members. barnamehID is a required Long, KerayePaye and
' KolKeraye are Nullable Decimals that may be Nothing, and every other field is a String.
Partial Public Class Sp_DriverToWay_Result
    Public Property barnamehID As Long
    Public Property tarikhsodoor As String
    Public Property ShomareBarname As String
    Public Property SerialBarname As String
    Public Property nameDriver1 As String
    Public Property FamilyDriver1 As String
    Public Property MobileDriver1 As String
    Public Property PlakCasile As String
    Public Property BargirCode As String
    Public Property BargirName As String
    Public Property KerayePaye As Nullable(Of Decimal)
    Public Property KolKeraye As Nullable(Of Decimal)
    Public Property GirandeCityName As String
    Public Property GirandeCityCode As String
    Public Property CityGirande As String
End Class
