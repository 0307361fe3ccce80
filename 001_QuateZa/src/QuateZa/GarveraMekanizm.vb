' Plain data holder with an Int64 ID and three String properties.
Namespace QuateZa
Public Class GarveraMekanizm
    Public Property ID As Int64
    Public Property mekanizm As String
    Public Property mekanizmSL As String
    Public Property mekanizmSF As String
End Class
End Namespace
