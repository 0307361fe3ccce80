' Holds a single text value in one settable string property.
Namespace Global.QuateZa
Public Class Sokhan 
    Public Property SokhanText As String
End Class
End Namespace
