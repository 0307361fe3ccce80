''' <summary>
''' Record with an integer Id, a name and a text ModifyDate.
''' </summary>
Public Class AnbarKind
    Public Property Id() As Integer
    Public Property name() As String
    Public Property ModifyDate() As String
End Class
