''' <summary>
''' A plain record of a payment slip's date, number, serial, amount, kind, notes and tracking code.
''' </summary>
Public Class Fish
    Public Property ID As Integer
    Public Property tarikhfish As String
    Public Property shomarefish As String
    Public Property serialfish As String
    Public Property mablaghfish As Decimal
    Public Property novefish As String
    Public Property tozihatfish As String
    Public Property CodeRahgiri As String
End Class
