''' <summary>
''' Holds a Long ID and two String properties, PointB and PointBC.
''' </summary>
Public Class GarveraNB
    Public Property ID As Long

    Public Property PointB As String

    Public Property PointBC As String

End Class
