''' <summary>
''' A plain data class holding a city's code, name and modification date, all as strings.
''' </summary>
Public Class NumberingCities
    Public Property Code As String
    Public Property name As String
    Public Property ModifyDate As String
End Class
