''' <summary>
''' Holds three plain string properties, so its dates and ids are never parsed.
''' </summary>
Public Class VasileName
    Public Property Id As String
    Public Property name As String
    Public Property ModifyDate As String
End Class
