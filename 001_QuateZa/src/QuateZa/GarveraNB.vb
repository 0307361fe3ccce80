' Plain data holder with an Int64 ID and two String properties.
Namespace QuateZa
Public Class GarveraNB
    Public Property ID As Int64
    Public Property PointB As String
    Public Property PointBC As String
End Class
End Namespace
