' Holds one row of values in auto-implemented properties with no logic of its own. barnamehID is a
' non-nullable Long, and the date and time fields are Strings. The three Decimal amounts are
' Nullable, so each may be Nothing.
Partial Public Class Sp_DriverBedehi_Result
    Public Property barnamehID As Long
    Public Property TarikhTahvil As String
    Public Property tarikhsodoor As String
    Public Property Saat As String
    Public Property ShomareBarname As String
    Public Property SerialBarname As String
    Public Property Soorathesab As String
    Public Property HooshmanDriver1 As String
    Public Property HooshmanDriver2 As String
    Public Property LazemOlDaryaftAzDriver As Nullable(Of Decimal)
    Public Property MablaghDaryaftiDriver As Nullable(Of Decimal)
    Public Property MablaghBedehiDriver As Nullable(Of Decimal)
End Class
