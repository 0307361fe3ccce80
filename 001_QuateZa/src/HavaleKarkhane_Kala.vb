''' <summary>
''' A transfer's goods line; ParentID is the HavaleKarkhane ID.
''' </summary>
Public Class HavaleKarkhane_Kala
    Public Property ID As Integer
    Public Property ParentID As Integer
    Public Property sharh As String
    Public Property Vazn As String
    Public Property Radif As String
End Class
