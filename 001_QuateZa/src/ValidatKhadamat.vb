' The program's table of hidden strings for the about, support, SMS and pooyesh boxes of the main
' window (their texts, SQL and column names), which is not in the tree. This class is here only so
' that its callers compile: it holds no text and decodes nothing, so every lookup gives Nothing.
Friend Class ValidatKhadamat
    Public Shared Function GetString(index As Integer) As String
        Return Nothing
    End Function
End Class
