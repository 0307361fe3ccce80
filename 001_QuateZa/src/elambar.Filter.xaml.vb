' Queries a remote HTTP service for permit records between two dates and flattens each record into
' one row of a wide DataTable. The Shared filter function reads the service address and account
' from the first CompanyInf row. It then posts the two dates as a JSON body with credentials,
' reads the JSON reply and deserializes it into a result whose Data list drives the row loop.
' Every column is created up front from StringTable lookups, and each row write reuses the same
' lookup number, which ties a value to its column. Parts that a record may lack are read in
' separate Try groups, so one missing part blanks only its own columns.
Imports System.Data.Entity
Imports System.IO
Imports System.Net
Imports System.Text

Imports A
Imports NobatClient
Imports Newtonsoft.Json
Imports RibbonControlsLibrary

Partial Public Class elambar
    Inherits System.Windows.Window

    ''' <summary>
    ''' tarikhaz and tarikhta are passed through unchanged as FromDate and ToDate; nothing here
    ''' parses or checks them. Errors from the database read, the configuration split, the HTTP
    ''' exchange, deserialization and the unguarded first part of the row loop all propagate to the
    ''' caller, and no partial table is returned in those cases. No window instance state is used;
    ''' each call opens its own database context and web request.
    ''' </summary>
    Public Shared Function filter(ByVal tarikhaz As String, tarikhta As String) As DataTable
        Dim db = New QuateZaEntities()
        Dim cnf = db.ConfigApp.Select(Function(c) c).FirstOrDefault()
        ' Only the first row of each table is read. If CompanyInf has no rows, comp is Nothing and
        ' the Split below throws a NullReferenceException, so at least one company row is a
        ' precondition.
        Dim comp = db.CompanyInf.Select(Function(c) c).FirstOrDefault()
        ' The context is disposed before the network call, so it is not held open while the HTTP
        ' request runs; comp is already loaded, and afterwards only one of its string properties
        ' is read.
        db.Dispose()
        ' Split treats every character of the separator text as a separator and drops empty
        ' pieces, so doubled separators leave no gaps: with separator character S, "aSbSScSd"
        ' gives a, b, c, d. The stored value must give at least four pieces, otherwise one of the
        ' indexes below throws IndexOutOfRangeException; pieces past the fourth are ignored.
        Dim confs = comp.nobatdehi_elambar.Split(StringTable.GetText(4452).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        Dim linkparsi = confs(0)
        Dim nobatdehi_elambar = confs(1)
        Dim uname = confs(2)
        Dim upass = confs(3)
        ' The endpoint is the second piece with a fixed suffix appended; the Uri constructor
        ' throws UriFormatException unless the result is an absolute URI.
        Dim uri As New Uri(nobatdehi_elambar & StringTable.GetText(8192))
        Dim myCredentialCache As New CredentialCache()
        ' A CredentialCache entry is matched by URI prefix and authentication scheme, so the
        ' account is offered only when the server challenges this address with that scheme; the
        ' key is built the same way as uri so the two match.
        myCredentialCache.Add(New Uri(nobatdehi_elambar & StringTable.GetText(8192)), StringTable.GetText(8213), New NetworkCredential(uname, upass))
        ' WebRequest.Create picks the request class from the URI scheme; every property below has
        ' to be set before GetRequestStream is called.
        Dim request = WebRequest.Create(uri)
        request.Credentials = myCredentialCache
        ' Method and content type come from StringTable lookups; because a body is written below,
        ' the method has to be one that allows a request body.
        request.Method = StringTable.GetText(111)
        request.ContentType = StringTable.GetText(120)
        Dim ser As New ONewSearch_VM()
        ser.FromDate = tarikhaz
        ser.ToDate = tarikhta
        ' The search body carries only the two dates; other members of ONewSearch_VM are
        ' serialized with whatever values the type gives them by default.
        Dim json = JsonConvert.SerializeObject(ser)
        Dim byteArray = Encoding.UTF8.GetBytes(json)
        ' ContentLength must be the byte count of the UTF-8 body, not the character count: two
        ' ASCII digits encode to 2 bytes, but two Persian letters encode to 4. Writing more bytes
        ' than declared throws ProtocolViolationException.
        request.ContentLength = byteArray.Length
        Dim dataStream = request.GetRequestStream()
        dataStream.Write(byteArray, 0, byteArray.Length)
        ' The request stream is closed before GetResponse so the body is complete when the
        ' response is requested.
        dataStream.Close()
        Dim resp As WebResponse = Nothing
        Try
            ' GetResponse throws WebException for HTTP error status codes as well as for transport
            ' failures; the Catch separates the two.
            resp = request.GetResponse()
        Catch ex As WebException
            ' With no response, for example a failed connection or name lookup, the original
            ' exception is rethrown with its stack intact.
            If ex.Response Is Nothing Then Throw
            ' When the server did answer with an error status, its body text is read so the caller
            ' gets the server's own message.
            Dim stream2 As String = ReadResponseText(ex.Response)
            If stream2.Contains(StringTable.GetText(8224)) Or stream2.Contains(StringTable.GetText(8335)) Then
            Else
            End If
            ' The server text becomes the Message of a new WebException and the original becomes
            ' InnerException, so callers can still reach the status and response through it.
            Throw New WebException(stream2, ex)
        End Try

        dataStream = resp.GetResponseStream()
        ' With no encoding given, StreamReader decodes as UTF-8 unless the body starts with a byte
        ' order mark for another encoding.
        Dim reader = New StreamReader(dataStream)
        Dim resptext = reader.ReadToEnd()
        ' Closing the reader also closes the response stream, and resp.Close then releases the
        ' connection; the whole body is already in resptext.
        reader.Close()
        resp.Close()
        Dim settings As JsonSerializerSettings
        settings = New JsonSerializerSettings
        ' NullValueHandling.Ignore skips JSON nulls so properties keep their defaults, and
        ' MissingMemberHandling.Ignore lets the service send fields that
        ' PermitList_VMOSearchResult_VM lacks without failing deserialization.
        settings.NullValueHandling = NullValueHandling.Ignore
        settings.MissingMemberHandling = MissingMemberHandling.Ignore
        ' An empty reply or a literal null yields Nothing here, and reading respObj.Data in the
        ' loop then throws; so does a reply with no Data list.
        Dim respObj = JsonConvert.DeserializeObject(Of PermitList_VMOSearchResult_VM)(resptext, settings)
        Dim dt As New DataTable(StringTable.GetText(8344))


        ' Columns.Add with only a name creates a String column, so integers, dates and booleans
        ' written later are stored as text; the status code 3 becomes "3". Each of the 160 lookups
        ' must give a distinct name, because a duplicate makes Add throw DuplicateNameException.
        ' Every name written in the loop must be among them, because an unknown column name throws
        ' ArgumentException. This first column is never written, so it stays DBNull in every row.
        dt.Columns.Add(StringTable.GetText(8365))
        dt.Columns.Add(StringTable.GetText(8370))
        dt.Columns.Add(StringTable.GetText(8385))
        dt.Columns.Add(StringTable.GetText(8418))
        dt.Columns.Add(StringTable.GetText(8437))
        dt.Columns.Add(StringTable.GetText(8450))
        dt.Columns.Add(StringTable.GetText(8497))
        dt.Columns.Add(StringTable.GetText(8538))
        dt.Columns.Add(StringTable.GetText(8577))
        dt.Columns.Add(StringTable.GetText(8616))
        dt.Columns.Add(StringTable.GetText(8655))
        dt.Columns.Add(StringTable.GetText(8698))
        dt.Columns.Add(StringTable.GetText(8751))
        dt.Columns.Add(StringTable.GetText(8816))
        dt.Columns.Add(StringTable.GetText(8869))
        dt.Columns.Add(StringTable.GetText(8922))
        dt.Columns.Add(StringTable.GetText(8987))
        dt.Columns.Add(StringTable.GetText(9052))
        dt.Columns.Add(StringTable.GetText(9121))
        dt.Columns.Add(StringTable.GetText(9190))
        dt.Columns.Add(StringTable.GetText(9239))
        dt.Columns.Add(StringTable.GetText(9288))
        dt.Columns.Add(StringTable.GetText(9353))
        dt.Columns.Add(StringTable.GetText(9418))
        dt.Columns.Add(StringTable.GetText(9459))
        dt.Columns.Add(StringTable.GetText(9498))
        dt.Columns.Add(StringTable.GetText(9555))
        dt.Columns.Add(StringTable.GetText(9616))
        dt.Columns.Add(StringTable.GetText(9647))
        dt.Columns.Add(StringTable.GetText(9700))
        dt.Columns.Add(StringTable.GetText(9753))
        dt.Columns.Add(StringTable.GetText(9808))
        dt.Columns.Add(StringTable.GetText(9863))
        dt.Columns.Add(StringTable.GetText(9898))
        dt.Columns.Add(StringTable.GetText(9933))
        dt.Columns.Add(StringTable.GetText(9976))
        dt.Columns.Add(StringTable.GetText(10019))
        dt.Columns.Add(StringTable.GetText(10060))
        dt.Columns.Add(StringTable.GetText(10103))
        dt.Columns.Add(StringTable.GetText(10154))
        dt.Columns.Add(StringTable.GetText(10215))
        dt.Columns.Add(StringTable.GetText(10280))
        dt.Columns.Add(StringTable.GetText(10335))
        dt.Columns.Add(StringTable.GetText(10382))
        dt.Columns.Add(StringTable.GetText(10435))
        dt.Columns.Add(StringTable.GetText(10460))
        dt.Columns.Add(StringTable.GetText(10495))
        dt.Columns.Add(StringTable.GetText(10534))
        dt.Columns.Add(StringTable.GetText(10577))
        dt.Columns.Add(StringTable.GetText(10624))
        dt.Columns.Add(StringTable.GetText(10677))
        dt.Columns.Add(StringTable.GetText(10728))
        dt.Columns.Add(StringTable.GetText(10787))
        dt.Columns.Add(StringTable.GetText(10846))
        dt.Columns.Add(StringTable.GetText(10913))
        dt.Columns.Add(StringTable.GetText(10964))
        dt.Columns.Add(StringTable.GetText(11021))
        dt.Columns.Add(StringTable.GetText(11076))
        dt.Columns.Add(StringTable.GetText(11139))
        dt.Columns.Add(StringTable.GetText(11202))
        dt.Columns.Add(StringTable.GetText(11273))
        dt.Columns.Add(StringTable.GetText(11346))
        dt.Columns.Add(StringTable.GetText(11419))
        dt.Columns.Add(StringTable.GetText(11474))
        dt.Columns.Add(StringTable.GetText(11529))
        dt.Columns.Add(StringTable.GetText(11590))
        dt.Columns.Add(StringTable.GetText(11659))
        dt.Columns.Add(StringTable.GetText(11736))
        dt.Columns.Add(StringTable.GetText(11813))
        dt.Columns.Add(StringTable.GetText(11872))
        dt.Columns.Add(StringTable.GetText(11931))
        dt.Columns.Add(StringTable.GetText(11996))
        dt.Columns.Add(StringTable.GetText(12069))
        dt.Columns.Add(StringTable.GetText(12144))
        dt.Columns.Add(StringTable.GetText(12219))
        dt.Columns.Add(StringTable.GetText(12302))
        dt.Columns.Add(StringTable.GetText(12385))
        dt.Columns.Add(StringTable.GetText(12450))
        dt.Columns.Add(StringTable.GetText(12515))
        dt.Columns.Add(StringTable.GetText(12586))
        dt.Columns.Add(StringTable.GetText(12665))
        dt.Columns.Add(StringTable.GetText(12732))
        dt.Columns.Add(StringTable.GetText(12817))
        dt.Columns.Add(StringTable.GetText(12868))
        dt.Columns.Add(StringTable.GetText(12929))
        dt.Columns.Add(StringTable.GetText(12978))
        dt.Columns.Add(StringTable.GetText(13021))
        dt.Columns.Add(StringTable.GetText(13062))
        dt.Columns.Add(StringTable.GetText(13111))
        dt.Columns.Add(StringTable.GetText(13170))
        dt.Columns.Add(StringTable.GetText(13233))
        dt.Columns.Add(StringTable.GetText(13308))
        dt.Columns.Add(StringTable.GetText(13369))
        dt.Columns.Add(StringTable.GetText(13452))
        dt.Columns.Add(StringTable.GetText(13519))
        dt.Columns.Add(StringTable.GetText(13538))
        dt.Columns.Add(StringTable.GetText(13551))
        dt.Columns.Add(StringTable.GetText(13578))
        dt.Columns.Add(StringTable.GetText(13605))
        dt.Columns.Add(StringTable.GetText(13632))
        dt.Columns.Add(StringTable.GetText(13661))
        dt.Columns.Add(StringTable.GetText(13696))
        dt.Columns.Add(StringTable.GetText(13737))
        dt.Columns.Add(StringTable.GetText(13776))
        dt.Columns.Add(StringTable.GetText(13823))
        dt.Columns.Add(StringTable.GetText(13870))
        dt.Columns.Add(StringTable.GetText(13925))
        dt.Columns.Add(StringTable.GetText(13978))
        dt.Columns.Add(StringTable.GetText(14031))
        dt.Columns.Add(StringTable.GetText(14092))
        dt.Columns.Add(StringTable.GetText(14153))
        dt.Columns.Add(StringTable.GetText(14196))
        dt.Columns.Add(StringTable.GetText(14239))
        dt.Columns.Add(StringTable.GetText(14288))
        dt.Columns.Add(StringTable.GetText(14345))
        dt.Columns.Add(StringTable.GetText(14384))
        dt.Columns.Add(StringTable.GetText(14429))
        dt.Columns.Add(StringTable.GetText(14472))
        dt.Columns.Add(StringTable.GetText(14523))
        dt.Columns.Add(StringTable.GetText(14574))
        dt.Columns.Add(StringTable.GetText(14633))
        dt.Columns.Add(StringTable.GetText(14690))
        dt.Columns.Add(StringTable.GetText(14747))
        dt.Columns.Add(StringTable.GetText(14812))
        dt.Columns.Add(StringTable.GetText(14877))
        dt.Columns.Add(StringTable.GetText(14924))
        dt.Columns.Add(StringTable.GetText(14971))
        dt.Columns.Add(StringTable.GetText(15024))
        dt.Columns.Add(StringTable.GetText(15085))
        dt.Columns.Add(StringTable.GetText(15122))
        dt.Columns.Add(StringTable.GetText(15159))
        dt.Columns.Add(StringTable.GetText(15200))
        dt.Columns.Add(StringTable.GetText(15259))
        dt.Columns.Add(StringTable.GetText(15316))
        dt.Columns.Add(StringTable.GetText(15367))
        dt.Columns.Add(StringTable.GetText(15420))
        dt.Columns.Add(StringTable.GetText(15473))
        dt.Columns.Add(StringTable.GetText(15526))
        dt.Columns.Add(StringTable.GetText(15571))
        dt.Columns.Add(StringTable.GetText(15618))
        dt.Columns.Add(StringTable.GetText(15665))
        dt.Columns.Add(StringTable.GetText(15692))
        dt.Columns.Add(StringTable.GetText(15721))
        dt.Columns.Add(StringTable.GetText(15734))
        dt.Columns.Add(StringTable.GetText(15753))
        dt.Columns.Add(StringTable.GetText(15784))
        dt.Columns.Add(StringTable.GetText(15807))
        dt.Columns.Add(StringTable.GetText(15834))
        dt.Columns.Add(StringTable.GetText(15861))
        dt.Columns.Add(StringTable.GetText(15906))
        dt.Columns.Add(StringTable.GetText(15933))
        dt.Columns.Add(StringTable.GetText(15960))
        dt.Columns.Add(StringTable.GetText(15989))
        dt.Columns.Add(StringTable.GetText(16020))
        dt.Columns.Add(StringTable.GetText(16041))
        dt.Columns.Add(StringTable.GetText(16064))
        dt.Columns.Add(StringTable.GetText(16085))
        dt.Columns.Add(StringTable.GetText(16102))
        dt.Columns.Add(StringTable.GetText(16125))
        ' This column receives a numeric status code only for the three statuses handled at the
        ' end of the loop; other rows leave it DBNull.
        dt.Columns.Add(StringTable.GetText(16152))
        ' Each record gives exactly one row, in the order of Data; an empty list gives a table
        ' with all columns and no rows.
        For Each item As PermitList_VM In respObj.Data
            Dim nr = dt.NewRow()
            ' Everything from here through the receiver address is outside any Try. Every record
            ' therefore needs TerminalInfo with SalonInfo, DriverInfo, VehicleInfo, and OrderInfo
            ' with SenderAddress and ReceiverAddress. A Nothing in any of them ends the whole call
            ' with a NullReferenceException, and no table is returned.
            nr(StringTable.GetText(8370)) = item.QueueNr
            nr(StringTable.GetText(8418)) = item.LicenseNr
            nr(StringTable.GetText(9616)) = item.TerminalInfo.Id
            nr(StringTable.GetText(9647)) = item.TerminalInfo.Code
            nr(StringTable.GetText(9700)) = item.TerminalInfo.Name
            nr(StringTable.GetText(9753)) = item.TerminalInfo.SalonInfo.Code
            nr(StringTable.GetText(9808)) = item.TerminalInfo.SalonInfo.Name
            ' These two columns receive the same terminal Code and Name as the pair written just
            ' above.
            nr(StringTable.GetText(9863)) = item.TerminalInfo.Code
            nr(StringTable.GetText(9898)) = item.TerminalInfo.Name
            nr(StringTable.GetText(9933)) = item.TerminalInfo.CityCode
            nr(StringTable.GetText(9976)) = item.TerminalInfo.CityName
            nr(StringTable.GetText(10019)) = item.DriverInfo.SmartCard
            nr(StringTable.GetText(8450)) = item.DriverInfo.NationalCode
            nr(StringTable.GetText(8497)) = item.DriverInfo.FirstName
            nr(StringTable.GetText(8538)) = item.DriverInfo.LastName
            nr(StringTable.GetText(8577)) = item.DriverInfo.FullName
            nr(StringTable.GetText(8616)) = item.DriverInfo.MobileNr
            nr(StringTable.GetText(10060)) = item.DriverInfo.ExFullName
            nr(StringTable.GetText(10103)) = item.DriverInfo.ExNationalCode
            nr(StringTable.GetText(8655)) = item.VehicleInfo.SmartCard
            nr(StringTable.GetText(8698)) = item.VehicleInfo.LicensePlateNr
            nr(StringTable.GetText(10154)) = item.VehicleInfo.LicensePlateSerial
            nr(StringTable.GetText(10215)) = item.VehicleInfo.LicensePlateCityCode
            nr(StringTable.GetText(8751)) = item.VehicleInfo.LicensePlateCityName
            nr(StringTable.GetText(10280)) = item.VehicleInfo.LoaderTypeGroup
            nr(StringTable.GetText(8816)) = item.VehicleInfo.LoaderTypeCode
            nr(StringTable.GetText(8869)) = item.VehicleInfo.LoaderTypeName
            nr(StringTable.GetText(10335)) = item.VehicleInfo.VehicleName
            nr(StringTable.GetText(10382)) = item.VehicleInfo.PropertyStatus
            nr(StringTable.GetText(10435)) = item.OrderInfo.Id
            nr(StringTable.GetText(10460)) = item.OrderInfo.OrderId
            nr(StringTable.GetText(10495)) = item.OrderInfo.OrderCode
            nr(StringTable.GetText(10534)) = item.OrderInfo.CompanyCode
            ' Twelve columns are set to empty strings rather than left DBNull, so they read as
            ' blank text in every row.
            nr(StringTable.GetText(10577)) = ""
            nr(StringTable.GetText(10624)) = ""
            nr(StringTable.GetText(10677)) = ""
            nr(StringTable.GetText(10728)) = ""
            nr(StringTable.GetText(10787)) = ""
            nr(StringTable.GetText(10846)) = ""
            nr(StringTable.GetText(10913)) = ""
            nr(StringTable.GetText(10964)) = ""
            nr(StringTable.GetText(11021)) = ""
            nr(StringTable.GetText(11076)) = ""
            nr(StringTable.GetText(11139)) = ""
            nr(StringTable.GetText(11202)) = ""
            nr(StringTable.GetText(8922)) = item.OrderInfo.SenderAddress.CityCode
            nr(StringTable.GetText(8987)) = item.OrderInfo.SenderAddress.CityName
            nr(StringTable.GetText(11273)) = item.OrderInfo.SenderAddress.ProvinceCode
            nr(StringTable.GetText(11346)) = item.OrderInfo.SenderAddress.ProvinceName
            nr(StringTable.GetText(11419)) = item.OrderInfo.SenderAddress.Tel
            nr(StringTable.GetText(11474)) = item.OrderInfo.SenderAddress.Fax
            nr(StringTable.GetText(11529)) = item.OrderInfo.SenderAddress.Mobile
            nr(StringTable.GetText(11590)) = item.OrderInfo.SenderAddress.PostalCode
            nr(StringTable.GetText(9052)) = item.OrderInfo.ReceiverAddress.CityCode
            nr(StringTable.GetText(9121)) = item.OrderInfo.ReceiverAddress.CityName
            nr(StringTable.GetText(11659)) = item.OrderInfo.ReceiverAddress.ProvinceCode
            nr(StringTable.GetText(11736)) = item.OrderInfo.ReceiverAddress.ProvinceName
            nr(StringTable.GetText(11813)) = item.OrderInfo.ReceiverAddress.Tel
            nr(StringTable.GetText(11872)) = item.OrderInfo.ReceiverAddress.Fax
            nr(StringTable.GetText(11931)) = item.OrderInfo.ReceiverAddress.Mobile
            nr(StringTable.GetText(11996)) = item.OrderInfo.ReceiverAddress.PostalCode
            ' From here on, each Try group covers one optional part. If a part is Nothing, the
            ' exception stops the group at its first dereference. Assignments already made in that
            ' group remain, later ones are skipped, and the row is still added with those columns
            ' DBNull.
            Try
                nr(StringTable.GetText(12069)) = item.OrderInfo.NewReceiverAddress.CityCode
                nr(StringTable.GetText(12144)) = item.OrderInfo.NewReceiverAddress.CityName
                nr(StringTable.GetText(12219)) = item.OrderInfo.NewReceiverAddress.ProvinceCode
                nr(StringTable.GetText(12302)) = item.OrderInfo.NewReceiverAddress.ProvinceName
                nr(StringTable.GetText(12385)) = item.OrderInfo.NewReceiverAddress.Tel
                nr(StringTable.GetText(12450)) = item.OrderInfo.NewReceiverAddress.Fax
                nr(StringTable.GetText(12515)) = item.OrderInfo.NewReceiverAddress.Mobile
                nr(StringTable.GetText(12586)) = item.OrderInfo.NewReceiverAddress.PostalCode
            Catch ex As Exception
            End Try


            Try

                nr(StringTable.GetText(9190)) = item.OrderInfo.GoodsInfo.Code
                nr(StringTable.GetText(9239)) = item.OrderInfo.GoodsInfo.Name
            Catch ex As Exception
            End Try

            ' Logistic fields are read in their own group, so a failure here does not affect the
            ' goods code and name set just before.
            Try

                nr(StringTable.GetText(9288)) = item.OrderInfo.GoodsInfo.LogesticCode
                nr(StringTable.GetText(9353)) = item.OrderInfo.GoodsInfo.LogesticDesc
            Catch ex As Exception
            End Try
            Try

                ' TruckCount is read directly from OrderInfo and assigned before
                ' GoodsDescriptionInfo is touched, so a record without a goods description still
                ' keeps its truck count.
                nr(StringTable.GetText(9418)) = item.OrderInfo.TruckCount
                nr(StringTable.GetText(12665)) = item.OrderInfo.GoodsDescriptionInfo.Id
                nr(StringTable.GetText(12732)) = item.OrderInfo.GoodsDescriptionInfo.Description
            Catch ex As Exception
            End Try

            Try

                ' Order matters in this group. If PackageTypeInfo is Nothing, GoodsCost is kept,
                ' but the fare amounts, salon type, description and the eight empty strings below
                ' are all skipped. Those columns are then DBNull rather than blank.
                nr(StringTable.GetText(9459)) = item.OrderInfo.GoodsCost
                nr(StringTable.GetText(9498)) = item.OrderInfo.PackageTypeInfo.Id
                nr(StringTable.GetText(9555)) = item.OrderInfo.PackageTypeInfo.Name
                nr(StringTable.GetText(12817)) = item.OrderInfo.FareAmountPerKg
                nr(StringTable.GetText(12868)) = item.OrderInfo.FareAmountPerVehicle
                nr(StringTable.GetText(12929)) = item.OrderInfo.OrderSalonType
                nr(StringTable.GetText(12978)) = item.OrderInfo.Description
                nr(StringTable.GetText(13021)) = ""
                nr(StringTable.GetText(13062)) = ""
                nr(StringTable.GetText(13111)) = ""
                nr(StringTable.GetText(13170)) = ""
                nr(StringTable.GetText(13233)) = ""
                nr(StringTable.GetText(13308)) = ""
                nr(StringTable.GetText(13369)) = ""
                nr(StringTable.GetText(13452)) = ""
            Catch ex As Exception
            End Try
            Try

                nr(StringTable.GetText(13519)) = item.NobatDate
                nr(StringTable.GetText(8385)) = item.LicenseIssueDate
            Catch ex As Exception
            End Try
            Try
                ' Every group that reads item.Dol fails on its first line when a record has no
                ' Dol, so such a record leaves all of these columns DBNull. When Dol exists but
                ' SenderInfo does not, the five top-level Dol values are still kept.
                nr(StringTable.GetText(13538)) = item.Dol.Tc
                nr(StringTable.GetText(13551)) = item.Dol.DraftCode
                nr(StringTable.GetText(13578)) = item.Dol.DraftDate
                nr(StringTable.GetText(13605)) = item.Dol.NetWeight
                nr(StringTable.GetText(13632)) = item.Dol.TotalCount
                nr(StringTable.GetText(13661)) = item.Dol.SenderInfo.Id
                nr(StringTable.GetText(13696)) = item.Dol.SenderInfo.Title
                nr(StringTable.GetText(13737)) = item.Dol.SenderInfo.Name
                nr(StringTable.GetText(13776)) = item.Dol.SenderInfo.FullName
                nr(StringTable.GetText(13823)) = item.Dol.SenderInfo.NationID
                nr(StringTable.GetText(13870)) = item.Dol.SenderInfo.EconomicCode
            Catch ex As Exception
            End Try

            Try
                nr(StringTable.GetText(13925)) = item.Dol.SenderAddress.CityCode
                nr(StringTable.GetText(13978)) = item.Dol.SenderAddress.CityName
                nr(StringTable.GetText(14031)) = item.Dol.SenderAddress.ProvinceCode
                nr(StringTable.GetText(14092)) = item.Dol.SenderAddress.ProvinceName
                nr(StringTable.GetText(14153)) = item.Dol.SenderAddress.Tel
                nr(StringTable.GetText(14196)) = item.Dol.SenderAddress.Fax
                nr(StringTable.GetText(14239)) = item.Dol.SenderAddress.Mobile
                nr(StringTable.GetText(14288)) = item.Dol.SenderAddress.PostalCode
            Catch ex As Exception
            End Try
            ' Receiver info and receiver address are separate groups, so a Dol that has one but
            ' not the other still fills the part it has.
            Try
                nr(StringTable.GetText(14345)) = item.Dol.ReceiverInfo.Id
                nr(StringTable.GetText(14384)) = item.Dol.ReceiverInfo.Title
                nr(StringTable.GetText(14429)) = item.Dol.ReceiverInfo.Name
                nr(StringTable.GetText(14472)) = item.Dol.ReceiverInfo.FullName
                nr(StringTable.GetText(14523)) = item.Dol.ReceiverInfo.NationID
                nr(StringTable.GetText(14574)) = item.Dol.ReceiverInfo.EconomicCode
            Catch ex As Exception
            End Try

            Try
                nr(StringTable.GetText(14633)) = item.Dol.ReceiverAddress.CityCode
                nr(StringTable.GetText(14690)) = item.Dol.ReceiverAddress.CityName
                nr(StringTable.GetText(14747)) = item.Dol.ReceiverAddress.ProvinceCode
                nr(StringTable.GetText(14812)) = item.Dol.ReceiverAddress.ProvinceName
                nr(StringTable.GetText(14877)) = item.Dol.ReceiverAddress.Tel
                nr(StringTable.GetText(14924)) = item.Dol.ReceiverAddress.Fax
                nr(StringTable.GetText(14971)) = item.Dol.ReceiverAddress.Mobile
                nr(StringTable.GetText(15024)) = item.Dol.ReceiverAddress.PostalCode
            Catch ex As Exception
            End Try
            Try
                nr(StringTable.GetText(15085)) = item.Dol.GoodsInfo.Code
                nr(StringTable.GetText(15122)) = item.Dol.GoodsInfo.Name
            Catch ex As Exception
            End Try
            Try
                nr(StringTable.GetText(15159)) = item.Dol.LoadingNetWeight
                nr(StringTable.GetText(15200)) = item.Dol.LoadingBasculeEmptyWeight
                nr(StringTable.GetText(15259)) = item.Dol.LoadingBasculeFullWeight
            Catch ex As Exception
            End Try
            Try
                nr(StringTable.GetText(15316)) = item.Dol.LadingInfo.LadingDate
                nr(StringTable.GetText(15367)) = item.Dol.LadingInfo.StorageType
                nr(StringTable.GetText(15420)) = item.Dol.LadingInfo.StorageCode
                nr(StringTable.GetText(15473)) = item.Dol.LadingInfo.StorageName
                nr(StringTable.GetText(15526)) = item.Dol.LadingInfo.Address
                nr(StringTable.GetText(15571)) = item.Dol.LadingInfo.CityCode
                nr(StringTable.GetText(15618)) = item.Dol.LadingInfo.CityName
            Catch ex As Exception
            End Try
            Try
                ' TraceCode and IsCanceled sit directly on Dol and are grouped apart from
                ' LadingInfo, so they are kept even when the lading part is missing.
                nr(StringTable.GetText(15665)) = item.Dol.TraceCode
                nr(StringTable.GetText(15692)) = item.Dol.IsCanceled
            Catch ex As Exception
            End Try
            Try
                ' A record without Bol leaves all ten Bol columns DBNull; when Bol is present
                ' every value here is read directly from it, so all ten are filled.
                nr(StringTable.GetText(15721)) = item.Bol.Tc
                nr(StringTable.GetText(15734)) = item.Bol.BolNr
                nr(StringTable.GetText(15753)) = item.Bol.BolSerialNr
                nr(StringTable.GetText(15784)) = item.Bol.BolDate
                nr(StringTable.GetText(15807)) = item.Bol.GoodsCost
                nr(StringTable.GetText(15834)) = item.Bol.NetWeight
                nr(StringTable.GetText(15861)) = item.Bol.BasculeEmptyWeight
                nr(StringTable.GetText(15906)) = item.Bol.BolStatus
                nr(StringTable.GetText(15933)) = item.Bol.TraceCode
                nr(StringTable.GetText(15960)) = item.Bol.IsCanceled
            Catch ex As Exception
            End Try
            Try
                ' The three status checks are independent Ifs, and the cancel check runs last and
                ' overrides the others: a Returned record whose Bol is canceled ends with label
                ' and code 7, not 3. A status other than these three, with no canceled Bol, leaves
                ' both status columns DBNull.
                If item.Status = NobatStatus.Returned Then
                    nr(StringTable.GetText(8437)) = StringTable.GetText(16165)
                    nr(StringTable.GetText(16152)) = 3
                End If
                If item.Status = NobatStatus.Panding Then
                    nr(StringTable.GetText(8437)) = StringTable.GetText(16198)
                    nr(StringTable.GetText(16152)) = 5
                End If
                ' item.Bol is read only when it is present, so a permit without a Bol still gets
                ' its status, cancel, date and description columns.
                If item.Status = NobatStatus.Canceled OrElse (item.Bol IsNot Nothing AndAlso item.Bol.IsCanceled) Then
                    nr(StringTable.GetText(8437)) = StringTable.GetText(16221)
                    nr(StringTable.GetText(16152)) = 7
                End If

                ' These assignments share the Try with the status checks, so they run only if the
                ' status part completes; they do not depend on which status matched.
                nr(StringTable.GetText(15989)) = item.IsConfirmCancel
                nr(StringTable.GetText(16020)) = item.CancelDesc
                nr(StringTable.GetText(16041)) = item.LoadingDate
                nr(StringTable.GetText(16064)) = item.GetBolDate
                nr(StringTable.GetText(16085)) = item.ExitDate
                nr(StringTable.GetText(16102)) = item.Description
                nr(StringTable.GetText(16125)) = ""
            Catch ex As Exception
            End Try
            ' The row is added whatever happened in the guarded groups, so partly filled rows are
            ' normal output.
            dt.Rows.Add(nr)
        Next

        ' The table is built fresh on each call and handed to the caller; no reference to it is
        ' kept here.
        Return dt
    End Function
End Class
