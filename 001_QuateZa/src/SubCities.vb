''' <summary>
''' Holds one entry: an integer ID plus a string Code and Name.
''' </summary>
Public Class SubCities
    Property ID As Integer
    Property Code As String
    Property Name As String
End Class
