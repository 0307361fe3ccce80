''' <summary>
''' Holds a Long ID and three String properties, with no behaviour.
''' </summary>
Public Class GarveraMekanizm
    Public Property ID As Long

    Public Property mekanizm As String

    Public Property mekanizmSL As String

    Public Property mekanizmSF As String
End Class
