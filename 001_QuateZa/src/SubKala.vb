''' <summary>
''' Holds one entry: an integer ID plus a string Code and name.
''' </summary>
Public Class SubKala
    Property ID As Integer
    Property Code As String
    Property name As String
End Class
