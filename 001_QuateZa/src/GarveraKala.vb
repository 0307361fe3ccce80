''' <summary>
''' Holds one record as a Long ID plus six String properties, with no logic or validation of its
''' own.
''' </summary>
Public Class GarveraKala
    Public Property ID As Long

    Public Property mahsool As String

    Public Property mahsoolSL As String

    Public Property mahsoolSF As String

    Public Property kalaasliCode As String

    Public Property kalaasliname As String

    Public Property kalafareiname As String
End Class
