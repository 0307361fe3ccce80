' The obfuscated decoder of the program's hidden strings is not in the tree. This class is here
' only so that its callers compile: it holds no text and decodes nothing, so it gives Nothing.
Namespace Global.A
    Friend Class c970082fd5c093765d69a963e9ab0db38
        Public Shared Function c6760bcf407f2bcbc35747f33d26a1722(index As Integer) As String
            Return Nothing
        End Function
    End Class
End Namespace
