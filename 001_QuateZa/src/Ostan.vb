''' <summary>
''' Plain data holder for a name, a code and a last-update value, all strings.
''' </summary>
Public Class Ostan
	Public Property Name As String
	Public Property Code As String
	Public Property LastUpdate As String
End Class
