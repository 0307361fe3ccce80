' A plain data class with an integer ID, an optional parent ID, an optional decimal value and
' three text fields.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Public Class SubTarifBime
    Public Property ID As Integer
    Property ID_Parent As Integer?
    Public Property ArzeshKala As Decimal?
    Public Property Tarefefale As String
    Public Property TarefeGfale As String
    Public Property tozihat As String
End Class
