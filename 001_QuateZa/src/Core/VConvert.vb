' Stands in for VConvert of QuateZa.Core.DataLayer.Encoder, the program's decoder of its encoded
' strings, which is not in the tree. Compile-only holder: it decodes nothing and returns Nothing.
Namespace Core.DataLayer.Encoder
    Public Class VConvert
        Public Shared Function DecryptString(text As String) As String
            Return Nothing
        End Function
    End Class
End Namespace
