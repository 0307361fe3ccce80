Imports MhclassLib
Imports QuateZa
Imports Xunit

' The service classes against SoapReplacement on 127.0.0.1, whose address reaches them through the
' settings row, the way the program's own address does.
Public Class ServicesTests
    Implements IDisposable

    Private ReadOnly service As New SoapReplacement

    Public Sub New()
        Sazman.co = New ConfigApp With {
            .SazmanBarnameOnlineWebserviceAddress = service.Address & "TRNService.svc",
            .SazmanHavaleOnlineWebserviceAddress = service.Address & "WSCompany.asmx",
            .BarnameOnlineId = CodingWindows.Encrypt("user", True), .BarnameOnlinePass = CodingWindows.Encrypt("pass", True),
            .HavaleOnlineId = CodingWindows.Encrypt("user", True), .HavaleOnlinePass = CodingWindows.Encrypt("pass", True)}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        service.Dispose()
    End Sub

    ' Barnameh_form's price lookup shows Item1 as the price and takes a non-empty Item2 as the failure.
    <Fact>
    Public Async Function RefusedTariffInquiryGivesNoPriceAndTheServiceText() As Task
        service.FaultText = "no tariff for this route"
        Dim result = Await Sazman.OrfOstanPrice_Inquiry(11, 21, 5, 7, 20, False)
        Assert.Equal("", result.Item1)
        Assert.Contains("no tariff for this route", result.Item2)
    End Function

    ' Barnameh_form reads Item1.DriverNationalId without looking at Item2.
    <Fact>
    Public Async Function RefusedAssignmentInquiryStillGivesARecord() As Task
        Dim result = Await Sazman.CheckWaybillAssign("98765")
        Assert.NotNull(result.Item1)
        Assert.Null(result.Item1.DriverNationalId)
        Assert.Contains("refused", result.Item2)
    End Function

    <Fact>
    Public Async Function RefusedCancelOfATransferOrderGivesTheServiceText() As Task
        service.FaultText = "trace code not found"
        Dim result = Await SazmanHavale.EbtalHavale("123456")
        Assert.Equal("", result.Item1)
        Assert.Contains("trace code not found", result.Item2)
    End Function

    ' ReceiveSend_form keeps the stored address and names and shows Item4 when it is not "".
    <Fact>
    Public Async Function RefusedSenderLookupGivesTheServiceText() As Task
        service.FaultText = "postal code not found"
        Dim result = Await Sazman.EstelamReceiveSend("0012345678", "1234567890")
        Assert.Equal("", result.Item3)
        Assert.Contains("postal code not found", result.Item4)
    End Function

    ' EstelamDriver10Day shows Item2 after its not-found text.
    <Fact>
    Public Async Function RefusedDriverReportGivesTheServiceText() As Task
        service.FaultText = "no bill for this driver"
        Dim result = Await Sazman.DriverInf10Day("0012345678")
        Assert.Equal("", result.Item1)
        Assert.Contains("no bill for this driver", result.Item2)
    End Function

    ' A settings row without the service's address: ConfirmEbtal shows Item2 as the error.
    <Fact>
    Public Async Function OneTimeCodeWithoutServiceAddressGivesTheErrorText() As Task
        Sazman.co.SazmanBarnameOnlineWebserviceAddress = ""
        Dim result = Await Sazman.otpSMS("09120000000", 2)
        Assert.Equal("", result.Item1)
        Assert.NotEqual("", result.Item2)
    End Function

    ' The goods owner's service names some fields otherwise than the program's tables.
    <Fact>
    Public Sub BillSentToTheOwnersServiceCarriesTheRenamedFields()
        Dim bill = ssddcoonlineClass.BarnameOf(New Barnameh With {.ShName = "Co", .AdressCompany = "Addr", .SazmanCode = "4102", .ShabaBankiDrv1 = "IR1", .KolKeraye = 1500D})
        Assert.Equal({"Co", "Addr", "4102", "IR1"}, {bill.SherkatName, bill.AdressSherkat, bill.SazmanCodeSherkat, bill.ShomareShabaDriver1})
        Assert.Equal(1500L, bill.KolKeraye)
        Dim kala = ssddcoonlineClass.KalaOf(New Barnameh_Kala With {.RadifSefareshKarkhane = "S7", .namesefaresh = "Owner", .shakhssefaresh = "Person"},
                                            {New Barnameh_Girande With {.Name = "R", .CodePosti = "8915"}})
        Assert.Equal({"S7", "Owner", "Person"}, {kala.ShomareSefaresh, kala.NamesahebSefaresh, kala.NameMarbootBe})
        Assert.Equal("8915", kala.girande.Single().CodePosti)
    End Sub

End Class
