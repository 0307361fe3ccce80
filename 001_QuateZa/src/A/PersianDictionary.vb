' The program's dictionary of hidden strings is not in the tree. This class is here only so that its
' callers compile: it holds no text and decodes nothing, so every lookup gives Nothing.
Namespace Global.A
    Friend Class PersianDictionary
        Public Shared Function StrApp(index As Integer) As String
            Return Nothing
        End Function
    End Class
End Namespace
