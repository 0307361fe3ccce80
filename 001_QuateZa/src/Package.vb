''' <summary>
''' Plain data holder pairing a code and a name with a modification date kept as a string.
''' </summary>
Public Class Package
	Public Property Code As String
	Public Property name As String
	Public Property ModifyDate As String
End Class
