''' <summary>
''' Holds one record's Long Id plus Subject, Passage and Tarikh strings as settable properties.
''' </summary>
Public Class TozihatBarname
    Public Property Id As Long
    Public Property Subject As String
    Public Property Passage As String
    Public Property Tarikh As String
End Class
