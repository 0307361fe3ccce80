' The program's table of hidden strings is not in the tree. This class is here only so that its
' callers compile: it holds no text and decodes nothing, so every lookup gives Nothing.
' GetText, Lookup and Decode are the names other files call it by.
Namespace Global.A
    Friend Class StringTable
        Public Shared Function GetString(index As Integer) As String
            Return Nothing
        End Function

        Public Shared Function GetText(index As Integer) As String
            Return Nothing
        End Function

        Public Shared Function Lookup(index As Integer) As String
            Return Nothing
        End Function

        Public Shared Function Decode(index As Integer) As String
            Return Nothing
        End Function
    End Class
End Namespace
