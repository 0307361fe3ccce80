Imports System.ServiceModel
Imports QuateZa.syrerioOnline

''' <summary>
''' Sends a finished bill of lading, with its goods and their receivers, to the goods owner's
''' online service (Pooyesh) at the address and with the user the settings hold for it.
''' </summary>
Public Class ssddcoonlineClass

    ''' <summary>
    ''' One context per instance, used for all of InsertBarnameh's reads; nothing in this class
    ''' saves through it.
    ''' </summary>
    Private db As New QuateZaEntities

    ''' <summary>
    ''' The service's reply, or the error text when the call fails.
    ''' </summary>
    Public Async Function InsertBarnameh(barnamehID As Long) As Task(Of String)
        ' An empty settings table gives Nothing here. config is first used inside the Try below,
        ' so that case returns the NullReferenceException's message instead of throwing.
        Dim config = db.ConfigApp.FirstOrDefault()
        ' A missing bill gives Nothing. BarnameOf then fails on its first field inside the Try, so
        ' only the exception message comes back.
        Dim barnameh = db.Barnameh.FirstOrDefault(Function(x) x.ID = barnamehID)
        Dim kalaList As New List(Of Barname_kala)
        ' These reads run before the Try, so a database failure here faults the returned task
        ' instead of becoming reply text. ToList reads every goods line before the first receiver
        ' query in the loop starts.
        For Each kala In db.Barnameh_Kala.Where(Function(x) x.ParentID = barnamehID).ToList()
            ' There is one receiver query per goods line, matched on ParentID. For example, three
            ' goods lines make three such queries. A line without receivers sends an empty array.
            Dim girandeh = db.Barnameh_Girande.Where(Function(x) x.ParentID = kala.ID).ToList()
            kalaList.Add(KalaOf(kala, girandeh))
        Next
        Try
            Dim address As New EndpointAddress(config.PooyeshMalekServiceAddress)
            ' Lifts the default 65536-byte limit on a received message, so a large reply is not
            ' rejected by the quota.
            Dim binding As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue}
            ' BasicHttpBinding with no security rejects an https address, so Transport mode is set
            ' for that scheme only. An http address keeps the default mode.
            If address.Uri.Scheme = Uri.UriSchemeHttps Then binding.Security.Mode = BasicHttpSecurityMode.Transport
            Dim client As New ServiceClient(binding, address)
            ' The stored user name and password are decrypted only for this call. The service's
            ' string reply is returned unchanged.
            Dim reply = Await client.InsertBarnameAsync(CodingWindows.Decrypt(config.PooyeshUsername, True), CodingWindows.Decrypt(config.PooyeshPassword, True), BarnameOf(barnameh), kalaList.ToArray())
            client.Close()
            Return reply
        Catch ex As Exception
            ' Any failure, whether from settings, mapping, connection or a service fault, comes
            ' back as message text in the same String as a real reply.
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' The bill of lading as the service takes it.
    ''' </summary>
    Public Shared Function BarnameOf(b As Barnameh) As Barname
        ' This is a pure mapping with no database access. Nullable flags become False and nullable
        ' amounts become 0, so a bill without KolKeraye sends 0. Some names differ between the two
        ' sides, such as AdressCompany to AdressSherkat, ShName to SherkatName and ShabaBankiDrv1
        ' to ShomareShabaDriver1.
        Return New Barname With {
            .AddressSend = b.AddressSend, .AdressSherkat = b.AdressCompany, .CityFari = b.CityFari,
            .CityGavahinameDriver1 = b.CityGavahinameDriver1, .CityGavahinameDriver2 = b.CityGavahinameDriver2,
            .CityPelakVasile = b.CityPelakVasile, .CitySend = b.CitySend, .CodeAnbarSend = b.CodeAnbarSend,
            .CodeBargir = b.CodeBargir, .CodeCityGavahinameDriver1 = b.CodeCityGavahinameDriver1,
            .CodeCityGavahinameDriver2 = b.CodeCityGavahinameDriver2, .CodeCityPelakVasile = b.CodeCityPelakVasile,
            .CodeCitySend = b.CodeCitySend, .CodeGomrok = b.CodeGomrok, .CodeMelliDriver1 = b.CodeMelliDriver1,
            .CodeMelliDriver2 = b.CodeMelliDriver2, .CodeMelliSend = b.CodeMelliSend, .CodePostiSend = b.CodePostiSend,
            .CodeRahgiriBarnameh = b.CodeRahgiriBarnameh, .CodeRahgiriBime = b.CodeRahgiriBime, .CodeVasile = b.CodeVasile,
            .EbtalSystemsherkat = If(b.EbtalSystem, False), .FamilyDriver1 = b.FamilyDriver1, .FamilyDriver2 = b.FamilyDriver2,
            .FamilySend = b.FamilySend, .HooshmandDriver1 = b.HooshmandDriver1, .HooshmandDriver2 = b.HooshmandDriver2,
            .HooshmandVasile = b.HooshmandVasile, .KerayePasAzResid = If(b.KerayePasAzResid, False),
            .KerayePaye = CLng(If(b.KerayePaye, 0)), .KolKeraye = CLng(If(b.KolKeraye, 0)), .KootajNumber = b.KootajNumber,
            .KootajTarikh = b.KootajTarikh, .MobileDriver1 = b.MobileDriver1, .MobileDriver2 = b.MobileDriver2,
            .MobileSend = b.MobileSend, .NameBargir = b.NameBargir, .NameBimeGar = b.NameBimeGar, .NameDriver1 = b.NameDriver1,
            .NameDriver2 = b.NameDriver2, .NameSend = b.NameSend, .NameVasileKarkhane = b.NameVasileKarkhane,
            .OstanSendCode = b.OstanSendCode, .OstanSendName = b.OstanSendName, .PelakVasile = b.PelakVasile,
            .PishKeraye = CLng(If(b.PishKeraye, 0)), .SazmanCodeSherkat = b.SazmanCode, .SerialBarnameh = b.SerialBarnameh,
            .SerialVasile = b.SerialVasile, .ShGavahinameDriver1 = b.ShGavahinameDriver1, .ShGavahinameDriver2 = b.ShGavahinameDriver2,
            .SherkatName = b.ShName, .SherkatVasile = If(b.SherkatVasile, False), .ShomareBarnameh = b.ShomareBarnameh,
            .ShomareGharardadBimegar = b.ShomareGharardadBimegar, .ShomareShabaDriver1 = b.ShabaBankiDrv1,
            .TarikhSodoor = b.TarikhSodoor, .TelSend = b.TelSend, .TozihBarnameh = b.TozihBarnameh, .VinVasile = b.VinVasile,
            .codeEghtesadiSherkat = b.codeEghtesadi, .saat = b.saat}
    End Function

    ''' <summary>
    ''' One goods line with its receivers as the service takes them.
    ''' </summary>
    Public Shared Function KalaOf(k As Barnameh_Kala, girandeh As IEnumerable(Of Barnameh_Girande)) As Barname_kala
        ' Uses the same null defaults as BarnameOf. Mind the crossed names: RadifSefaresh fills
        ' RadifSefareshkala, RadifSefareshKarkhane fills ShomareSefaresh, and shakhssefaresh fills
        ' NameMarbootBe.
        Return New Barname_kala With {
            .ArzeshKala = CLng(If(k.ArzeshKala, 0)), .BarIMG = k.BarIMG, .CodeBasteBandi = k.CodeBasteBandi, .CodeKala = k.CodeKala,
            .KalaAsli = k.KalaAsli, .KalaFari = k.KalaFari, .MablaghBime = CLng(If(k.MablaghBime, 0)), .Nahai = If(k.Nahai, False),
            .NameBasteBandi = k.NameBasteBandi, .NameMarbootBe = k.shakhssefaresh, .NamesahebSefaresh = k.namesefaresh,
            .RadifBarbari = k.RadifBarbari, .RadifSefareshkala = k.RadifSefaresh, .SahebOnlineName = k.SahebOnlineName,
            .ShomareBaskool = k.ShomareBaskool, .ShomareDastoorPooyesh = k.ShomareDastoorPooyesh,
            .ShomareHavaleKarkhane = k.ShomareHavaleKarkhane, .ShomareHavalePooyesh = k.ShomareHavalePooyesh,
            .ShomareSefaresh = k.RadifSefareshKarkhane, .TarikhBaskool = k.TarikhBaskool, .TedadBaste = If(k.TedadBaste, 0),
            .TozihatKala = k.Tozihat, .Vazn = If(k.Vazn, 0), .Vazn2 = If(k.Vazn2, 0),
            .girande = girandeh.Select(Function(g) New Barname_Girande With {
                .Address = g.Address, .City = g.City, .CityFari = g.CityFari, .CodeCity = g.CodeCity, .CodeMelli = g.CodeMelli,
                .CodePosti = g.CodePosti, .Family = g.Family, .Mobile = g.Mobile, .Name = g.Name, .OstanCode = g.OstanCode,
                .OstanName = g.OstanName, .Tel = g.Tel}).ToArray()}
    End Function

End Class
