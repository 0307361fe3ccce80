' Plain data holder: an Int64 ID plus six auto-implemented String properties, with no logic or
' validation.
Namespace QuateZa
Public Class GarveraKala
    Public Property ID As Int64
    Public Property mahsool As String
    Public Property mahsoolSL As String
    Public Property mahsoolSF As String
    Public Property kalaasliCode As String
    Public Property kalaasliname As String
    Public Property kalafareiname As String
End Class
End Namespace
