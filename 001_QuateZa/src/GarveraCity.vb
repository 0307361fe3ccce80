''' <summary>
''' Plain data holder with a Long ID and four String code and name fields.
''' </summary>
Public Class GarveraCity
    Public Property ID As Long
    Public Property mobcitycode As String
    Public Property mobcityname As String
    Public Property sazmancode As String
    Public Property sazmanname As String
End Class
