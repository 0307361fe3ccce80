Imports System.Globalization

''' <summary>
''' One line of the MandegiriHavale report: a factory transfer line, the weight it allows, the weight
''' the bills have loaded against it (Barnameh_Kala with the same transfer number and order row) and
''' what remains. Cancelled transfers (HavaleBatelShode) and the goods of cancelled bills (EbtalSystem
''' or EbtalSazman of the line's Barnameh in barnameha) are left out.
''' </summary>
Public Class HavaleMandeh
    Public Property ShomareSefaresh As String
    Public Property ShomareHavale As String
    Public Property Radif As String
    Public Property Sharh As String
    Public Property Vazn As Decimal
    Public Property VaznBarnameh As Decimal
    Public Property Mandeh As Decimal

    Public Shared Function Hesab(havaleha As IEnumerable(Of HavaleKarkhane), kalaha As IEnumerable(Of HavaleKarkhane_Kala), barnamehKala As IEnumerable(Of Barnameh_Kala), barnameha As IEnumerable(Of Barnameh)) As List(Of HavaleMandeh)
        Dim list As New List(Of HavaleMandeh)
        Dim batel = barnameha.Where(Function(x) If(x.EbtalSystem, False) Or If(x.EbtalSazman, False)).Select(Function(x) CType(x.ID, Long?)).ToList
        For Each h In havaleha.Where(Function(x) Not If(x.HavaleBatelShode, False))
            For Each k In kalaha.Where(Function(x) x.ParentID = h.ID)
                Dim vazn As Decimal = 0
                ' HavaleKarkhane_Kala keeps the weight as typed; "25,000" reads as 25000.
                Decimal.TryParse(k.Vazn, NumberStyles.Number, CultureInfo.InvariantCulture, vazn)
                Dim bar As Decimal = barnamehKala.Where(Function(b) b.ShomareHavaleKarkhane = h.ShomareHavale And b.RadifSefaresh = k.Radif And Not batel.Contains(b.ParentID)).Sum(Function(b) If(b.Vazn, 0))
                list.Add(New HavaleMandeh With {.ShomareSefaresh = h.ShomareSefaresh, .ShomareHavale = h.ShomareHavale, .Radif = k.Radif,
                    .Sharh = k.sharh, .Vazn = vazn, .VaznBarnameh = bar, .Mandeh = vazn - bar})
            Next
        Next
        Return list
    End Function
End Class
