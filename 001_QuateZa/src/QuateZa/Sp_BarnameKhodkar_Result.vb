' Carries one result row as plain settable properties, with no behavior or validation of its own.
Namespace Global.QuateZa
Public Class Sp_BarnameKhodkar_Result
    Public Property IDbankHvaleSubkala As Long
    ''' <summary>
    ''' Unlike the Long key above, this property and the next one can hold no value.
    ''' </summary>
    Public Property IDbankHavaleKala As Nullable(Of Long)
    Public Property IdbankHavale As Nullable(Of Long)
    ''' <summary>
    ''' Kept as a string, like most fields below, so nothing here parses or range-checks it.
    ''' </summary>
    Public Property TarikhStart As String
    Public Property TarikhEnd As String
    Public Property vaznAzadshode As Integer
    Public Property HavaleBatelShode As Boolean
    Public Property SahebSefaresh As String
    Public Property Marboot_be As String
    Public Property Karkhane As String
    Public Property ShomareHavale As String
    Public Property ShomareSefaresh As String
    Public Property TraikhKharid As String
    Public Property MohlatTahvil As String
    Public Property RadifSefareshKala As String
    Public Property SharheKala As String
    Public Property VaznKolKala_dar_Sefaresh As String

End Class
End Namespace
