''' <summary>
''' The invoice Movadian sends for a bill and the ids it is sent under, which MovadianEbtal builds
''' the same way to revoke it.
''' </summary>
Public Module MovadianFaktor

    ''' <summary>
    ''' UniqueId and InvoiceNumber of a bill's invoice. The unique id is "IR", the bill number padded
    ''' on the left with 'f' and cut to 8, "ft", the first 4 characters of the time without hyphens,
    ''' "ft", the year (first 4 characters of the date), "ft", Kartayara (MovadianEbtal's setcolumn
    ''' always puts 0 there) and the company's SazmanCode padded with zeros to 7. The invoice number
    ''' is "IR" and the bill number.
    ''' </summary>
    Public Function Shenase(SerialInvoice As String, Saat As String, TarikhSodoor As String, mySazman As String, myCompanyIn As CompanyInf) As String()
        Dim myIDm As String = SerialInvoice.PadLeft(8, "f"c).Substring(0, 8)
        Dim Serial As String = Saat.Replace("-", "").Substring(0, 4).ToString
        Dim myTypeSerialInvoiceAz As String = TarikhSodoor.Substring(0, 4).ToString
        Dim invoiceUniqueId As String = "IR" & myIDm & "ft" & Serial & "ft" & myTypeSerialInvoiceAz & "ft" & mySazman & myCompanyIn.SazmanCode.ToString.PadLeft(7, "0"c).Substring(0, 7).ToString()
        Return {invoiceUniqueId, "IR" & SerialInvoice}
    End Function

    ''' <summary>
    ''' One invoice for a bill: its commission is the sale and the commission tax the tax. Type 2,
    ''' pattern 1, as MovadianEbtal revokes them; the date is sent as Gregorian, as there.
    ''' </summary>
    Public Function Faktor(item As Sp_Movadian_Result, cooperationCode As String, myCompanyIn As CompanyInf) As Keysan.Invoice
        Dim tr As String = item.tarikhsodoor
        Dim ids = Shenase(item.ShomareBarname, item.Saat, tr, "0", myCompanyIn)
        Return New Keysan.Invoice With {
            .UniqueId = ids(0),
            .InvoiceNumber = ids(1),
            .InvoiceDate = PrintChap.MiladiToShamsi(Mid(tr, 1, 4), Mid(tr, 6, 2), Mid(tr, 9, 2)) & " 00:00",
            .InvoicePattern = 1,
            .InvoiceType = 2,
            .InvoiceSubject = 1,
            .CooperationCode = cooperationCode,
            .Description = item.BanameTozih,
            .InvoiceItems = New List(Of Keysan.InvoiceItem) From {
                New Keysan.InvoiceItem With {.Amount = 1, .UnitPrice = item.Komision.GetValueOrDefault, .TaxPrice = item.MaliatKomision.GetValueOrDefault}}}
    End Function
End Module
