''' <summary>
''' Pairs a state with a city, and state_id may be Nothing.
''' </summary>
Public Class RegionalCode
    Public Property id As Integer
    Public Property state_id As Integer?
    Public Property state_name As String
    Public Property city_id As String
    Public Property city_name As String
End Class
