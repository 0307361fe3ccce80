' Holds one row: tarikh and thisDBversion are Strings, and tedad is a Nullable Integer.
Partial Public Class Sp_lastdatebarcount_Result
    Public Property tarikh As String
    Public Property tedad As Nullable(Of Integer)
    Public Property thisDBversion As String
End Class
