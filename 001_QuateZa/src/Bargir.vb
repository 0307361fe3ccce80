''' <summary>
''' Plain record: Mintonaj, Maxtonaj and ModifyDate are strings, while OrfCode and KhPayane are
''' nullable numbers that may hold Nothing.
''' </summary>
Public Class Bargir
    Public Property Code As String
    Public Property name As String
    Public Property Mintonaj As String
    Public Property Maxtonaj As String
    Public Property OrfName As String
    Public Property OrfCode As Nullable(Of Integer)
    Public Property SD As String
    Public Property ModifyDate As String
    Public Property KhPayane As Nullable(Of Decimal)
End Class
