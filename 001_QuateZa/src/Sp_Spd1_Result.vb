''' <summary>
''' Holds one result row: a name plus four integer values, each of which may be null.
''' </summary>
Public Class Sp_Spd1_Result
    Property name As String
    Property minimum As Nullable(Of Integer)
    Property maximum As Nullable(Of Integer)
    Property config_value As Nullable(Of Integer)
    Property run_value As Nullable(Of Integer)
End Class
