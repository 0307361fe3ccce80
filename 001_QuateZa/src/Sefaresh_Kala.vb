''' <summary>
''' One goods line of an order; ParentID holds the owning order's ID, and saving an order rewrites
''' all its lines.
''' </summary>
Public Class Sefaresh_Kala
    Public Property ID As Integer
    Public Property ParentID As Integer
    Public Property SharhKala As String
    Public Property Vazn As String
    Public Property RadifSefaresh As String
    Public Property KalaAsliSazman As String
    Public Property CodeKalaAsliSazman As String
End Class
