''' <summary>
''' An order's header record: ID keys it, its goods lines point back to it through ParentID, and
''' every other field is plain text.
''' </summary>
Public Class Sefaresh
    Public Property ID As Integer
    Public Property ShomareSefaresh As String
    Public Property TarikhKharid As String
    Public Property MohlatTahvil As String
    Public Property CodeKharidar As String
    Public Property Karkhane As String
    Public Property SahebSefaresh As String
    Public Property Marboot_be As String
    Public Property SahebOnlineName As String
    Public Property TypeSefaresh As String
End Class
