''' <summary>
''' Holds two shared connection strings; both functions ignore their argument and return the stored
''' field.
''' </summary>
Public Class ConStr
    Public Shared strcon1 As String


    Public Shared Function strcon(str As String) As String
        Return strcon1
    End Function

    Public Shared servicecon1 As String

    Public Shared Function servicecon(str As String) As String
        Return servicecon1
    End Function
End Class
