''' <summary>
''' Small conversions shared by the windows.
''' </summary>
Public NotInheritable Class GeneralFunctions
    ''' <summary>
    ''' The value as a 16-bit whole number; Nothing, DBNull and text that is not one give 0.
    ''' </summary>
    Public Shared Function MyParseInt16(value As Object) As Short
        Dim result As Short
        Short.TryParse(Convert.ToString(value), result)
        Return result
    End Function
End Class
