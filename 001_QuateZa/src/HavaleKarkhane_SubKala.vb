''' <summary>
''' A release slice of a goods line, with its start and end dates and weight.
''' </summary>
Public Class HavaleKarkhane_SubKala
    Public Property ID As Integer
    Public Property ParentIDHavale As Integer
    Public Property ParentID As Integer
    Public Property TarikhStart As String
    Public Property TarikhEnd As String
    Public Property Vazn As Integer
End Class
