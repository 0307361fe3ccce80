''' <summary>
''' Compile-only holder: the program's table of tag names (a hidden string table) is not in the
''' tree. TagName returns Nothing for every id; it holds no text and decodes nothing.
''' </summary>
Public NotInheritable Class oPageRegister
    Public Shared Function TagName(id As Integer) As String
        Return Nothing
    End Function
End Class
