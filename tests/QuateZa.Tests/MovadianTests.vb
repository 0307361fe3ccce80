Imports QuateZa
Imports Xunit

Public Class MovadianTests
    ' MovadianEbtal revokes a bill's invoice by the UniqueId and InvoiceNumber it builds with
    ' Shenase from the bill's number, time, date, Kartayara (always 0) and the company; the invoice
    ' Movadian sends for the same bill must carry the same two.
    <Fact>
    Public Sub SentInvoiceCarriesTheIdsTheCancelLooksFor()
        Dim company As New CompanyInf With {.SazmanCode = 4102}
        Dim bill As New Sp_Movadian_Result With {.barnamehID = 77, .ShomareBarname = "12345", .Saat = "10-30", .tarikhsodoor = "1402/05/10"}
        Dim sent = MovadianFaktor.Faktor(bill, "coop", company)
        Assert.Equal(MovadianFaktor.Shenase("12345", "10-30", "1402/05/10", "0", company), {sent.UniqueId, sent.InvoiceNumber})
    End Sub
End Class
