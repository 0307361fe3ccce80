' The program's encoded strings (paths and names that PrintChap.Digitalthermal2 reads through Decode) are
' not in the tree. This class is here only so that its caller compiles: it holds no text and decodes
' nothing, so every Decode gives Nothing.
Namespace Global.A
    Friend Class EncodedStrings
        Public Shared Function Decode(index As Integer) As String
            Return Nothing
        End Function
    End Class
End Namespace
