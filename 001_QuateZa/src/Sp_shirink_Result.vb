''' <summary>
''' Holds one result row; size, maxsize, growth and usage are text, and fileid may be null.
''' </summary>
Public Class Sp_shirink_Result
    Property name As String
    Property fileid As Nullable(Of Short)
    Property filename As String
    Property filegroup As String
    Property size As String
    Property maxsize As String
    Property growth As String
    Property usage As String
End Class
