' Provides shared helpers on the elambar window that call outside services and update a SQL table.
' inqueryLicense, SetDOLBOL and CancelBol share one pattern: read the base address and
' queue-service login from ConnectionString_Naver, POST one JSON object to an endpoint under that
' address, then deserialize the JSON reply. They handle errors differently: the inquiry returns
' Nothing on any WebException, while the other two rethrow with the service's error body as the
' message. updateEbar1 writes a status, and optionally driver and plate values, to Pmsys_bijak.
' BarPinNew_storeWaybill posts a waybill to a second service that takes an API key header.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Http
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Windows.Threading
Imports Microsoft.Web.WebView2.Core
Imports NobatClient
Imports MD.PersianDateTime
Imports Newtonsoft.Json
Imports System.Windows.Markup
Imports System.Security.Policy

Partial Public Class elambar
    Inherits System.Windows.Window

    ''' <summary>
    ''' Builds a one-row DataTable from the inquiry reply. It returns Nothing when the service
    ''' answers with an error status or cannot be reached, because every WebException is caught.
    ''' Other failures propagate: a licenseNr that is not a number, or a reply without DriverInfo,
    ''' VehicleInfo or Order.
    ''' </summary>
    Public Shared Function inqueryLicense(licenseNr As String) As DataTable
        Dim db As New QuateZaEntities
        Dim d0 As ConfigApp
        d0 = (From p In db.ConfigApp
              Select p).FirstOrDefault


        Dim row As CompanyInf
        row = (From p In db.CompanyInf
               Select p).FirstOrDefault

        ' The setting, read by ConnectionString_Naver, holds: 0 the username, 1 the base address
        ' without a trailing slash, 2 and 3 the queue-service login. Fewer than four parts throws
        ' here.
        Dim nb As String() = ConnectionString_Naver()

        Dim username = nb(0)
        Dim address = nb(1)
        Dim usernamenobat = nb(2)
        Dim passwordnobat = nb(3)

        Dim requestUriString As New Uri(address & "/api/InquiryNobat")
        Dim username1 = usernamenobat
        Dim domin_user1 = New NetworkCredential(username1, passwordnobat)
        Dim checkrequestCredentialCache As New CredentialCache
        ' The credentials are registered only for this exact URI and the Basic scheme, so the
        ' request offers them only to this endpoint.
        checkrequestCredentialCache.Add(New Uri(address & "/api/InquiryNobat"), "Basic", domin_user1)
        Dim NR = WebRequest.Create(requestUriString)
        NR.Credentials = checkrequestCredentialCache
        NR.Method = "POST"
        NR.ContentType = "application/json"
        Dim json11 As String
        Dim data As Byte()
        Dim streamcheck As System.IO.Stream
        Dim streamReadercheck As System.IO.StreamReader

        Dim InquiryNobat_VMs1 As New InquiryNobat_VM
        ' CLng turns "12345" into 12345 but throws InvalidCastException for text such as "12a",
        ' before any request is sent.
        InquiryNobat_VMs1.LicenseNr = CLng(licenseNr)
        Dim InquiryNobat_VMs As New List(Of InquiryNobat_VM)
        InquiryNobat_VMs.Add(InquiryNobat_VMs1)

        ' Only the single object is serialized, so the request body is a JSON object and not an
        ' array.
        json11 = Newtonsoft.Json.JsonConvert.SerializeObject(InquiryNobat_VMs1)
        data = Encoding.UTF8.GetBytes(json11)
        ' ContentLength must be set before GetRequestStream and must equal the byte count, not the
        ' character count. Persian letters take two bytes each in UTF-8.
        NR.ContentLength = data.Length
        streamcheck = NR.GetRequestStream()
        streamcheck.Write(data, 0, data.Length)
        streamcheck.Close()

        Dim responsescheck As WebResponse
        Dim InquiryNobat_VMf As InquiryNobat_VM
        Try
            responsescheck = NR.GetResponse()
        Catch ex As WebException
            Return Nothing
        End Try
        streamcheck = responsescheck.GetResponseStream()
        streamReadercheck = New StreamReader(streamcheck)
        Dim jsonResponse As String
        jsonResponse = streamReadercheck.ReadToEnd()
        streamReadercheck.Close()
        responsescheck.Close()
        InquiryNobat_VMf = JsonConvert.DeserializeObject(Of InquiryNobat_VM)(jsonResponse)

        ' Columns added without a type are string columns, which is why the goods code is
        ' converted with ToString below.
        Dim dt As New DataTable("dt")
        dt.Columns.Add("d1")
        dt.Columns.Add("d2")

        dt.Columns.Add("cbSelCodestandard_send")
        dt.Columns.Add("cbSelCodestandard_receive")
        dt.Columns.Add("receive")
        dt.Columns.Add("addressIn")
        dt.Columns.Add("cbSelGoodsList0")
        Dim dr1 As DataRow = dt.NewRow()
        ' An empty reply deserializes to Nothing, and a missing nested part throws
        ' NullReferenceException in these assignments. Neither case is caught.
        dr1("d1") = InquiryNobat_VMf.DriverInfo.NationalCode
        dr1("d2") = InquiryNobat_VMf.VehicleInfo.SmartCard

        dr1("cbSelCodestandard_send") = InquiryNobat_VMf.Order.SenderAddress.CityCode
        dr1("cbSelCodestandard_receive") = InquiryNobat_VMf.Order.ReceiverAddress.CityCode

        dr1("receive") = InquiryNobat_VMf.Order.ReceiverAddress.CityName
        ' Both receive and addressIn take the receiver's city name. No street-level address is
        ' copied.
        dr1("addressIn") = InquiryNobat_VMf.Order.ReceiverAddress.CityName
        dr1("cbSelGoodsList0") = InquiryNobat_VMf.Order.GoodsInfo.Code.ToString

        dt.Rows.Add(dr1)


        Return dt
    End Function

    ''' <summary>
    ''' Posts the given object with LicenseNr set from licenseNr and returns the TraceCode from the
    ''' reply. An HTTP error status reaches the caller as a WebException carrying the service's
    ''' error text.
    ''' </summary>
    Public Shared Function SetDOLBOL(licenseNr As String, InquiryNobat_VMs As SetDolBol_VM) As String

        Dim db As New QuateZaEntities
        Dim d0 As ConfigApp
        d0 = (From p In db.ConfigApp
              Select p).FirstOrDefault

        Dim row As CompanyInf
        row = (From p In db.CompanyInf
               Select p).FirstOrDefault
        Dim nb As String() = ConnectionString_Naver()

        Dim username = nb(0)
        Dim address = nb(1)
        Dim usernamenobat = nb(2)
        Dim passwordnobat = nb(3)

        Dim requestUriString As New Uri(address & "/api/SetDolBol")
        Dim username1 = usernamenobat
        Dim domin_user1 = New NetworkCredential(username1, passwordnobat)
        Dim checkrequestCredentialCache As New CredentialCache
        checkrequestCredentialCache.Add(New Uri(address & "/api/SetDolBol"), "Basic", domin_user1)
        Dim NR = WebRequest.Create(requestUriString)
        NR.Credentials = checkrequestCredentialCache
        NR.Method = "POST"
        NR.ContentType = "application/json"
        Dim data As Byte()

        Dim streamcheck As System.IO.Stream
        Dim streamReadercheck As System.IO.StreamReader


        Dim SetDolBol_VMs As New SetDolBol_VM
        SetDolBol_VMs = InquiryNobat_VMs
        SetDolBol_VMs.LicenseNr = CLng(licenseNr)


        Dim json11 As String = JsonConvert.SerializeObject(InquiryNobat_VMs)
        data = Encoding.UTF8.GetBytes(json11)
        NR.ContentLength = data.Length
        streamcheck = NR.GetRequestStream()
        streamcheck.Write(data, 0, data.Length)
        streamcheck.Close()

        Dim responsescheck As WebResponse = Nothing
        Try
            responsescheck = NR.GetResponse()
        Catch ex As WebException
            ' ex.Response is Nothing when no HTTP answer arrived, such as on a timeout, and then
            ' the original exception is rethrown.
            If ex.Response Is Nothing Then Throw
            ' The error body is read in full and becomes the message of a new WebException. That
            ' exception keeps the original as its inner exception, with the same status and
            ' response, so callers can show the service's own text.
            Dim errorText = New StreamReader(ex.Response.GetResponseStream()).ReadToEnd.ToString
            If errorText.Contains("تغییر نوع خصوصی") Or errorText.Contains("< Type >") Then

            End If
            Throw New WebException(errorText, ex, ex.Status, ex.Response)
        End Try

        ' An error status is rethrown above with the service's error text, so the caller gets an
        ' exception rather than a trace code.
        streamcheck = responsescheck.GetResponseStream()
        streamReadercheck = New StreamReader(streamcheck)
        Dim jsonResponse As String = streamReadercheck.ReadToEnd()
        streamReadercheck.Close()
        responsescheck.Close()
        Dim SetBol_Resp_VMs As SetBol_Resp_VM
        SetBol_Resp_VMs = JsonConvert.DeserializeObject(Of SetBol_Resp_VM)(jsonResponse)



        ' An empty reply body deserializes to Nothing, and this line then throws
        ' NullReferenceException.
        Return SetBol_Resp_VMs.TraceCode
    End Function

    ''' <summary>
    ''' Posts only the licence number and returns the deserialized Result_VM, or Nothing if the
    ''' reply body is empty. Error statuses are rethrown with the error body as the message, the
    ''' same way SetDOLBOL does.
    ''' </summary>
    Public Shared Function CancelBol(licenseNr As String) As Result_VM
        Dim db As New QuateZaEntities
        Dim d0 As ConfigApp
        d0 = (From p In db.ConfigApp
              Select p).FirstOrDefault
        Dim row As CompanyInf


        row = (From p In db.CompanyInf
               Select p).FirstOrDefault
        Dim nb As String() = ConnectionString_Naver()

        Dim username = nb(0)
        Dim address = nb(1)
        Dim usernamenobat = nb(2)
        Dim passwordnobat = nb(3)

        Dim requestUriString As New Uri(address & "/api/CancelBol")
        Dim username1 = usernamenobat
        Dim domin_user1 = New NetworkCredential(username1, passwordnobat)
        Dim checkrequestCredentialCache As New CredentialCache
        checkrequestCredentialCache.Add(New Uri(address & "/api/CancelBol"), "Basic", domin_user1)
        Dim NR = WebRequest.Create(requestUriString)
        NR.Credentials = checkrequestCredentialCache
        NR.Method = "POST"
        NR.ContentType = "application/json"
        Dim json11 As String
        Dim data As Byte()
        Dim streamcheck As System.IO.Stream
        Dim streamReadercheck As System.IO.StreamReader
        Dim LicenseCompanyMain_VMs As New LicenseCompanyMain_VM
        LicenseCompanyMain_VMs.LicenseNr = CLng(licenseNr)
        json11 = Newtonsoft.Json.JsonConvert.SerializeObject(LicenseCompanyMain_VMs)
        data = Encoding.UTF8.GetBytes(json11)
        NR.ContentLength = data.Length
        streamcheck = NR.GetRequestStream()
        streamcheck.Write(data, 0, data.Length)
        streamcheck.Close()

        Dim responsescheck As WebResponse = Nothing
        Try
            responsescheck = NR.GetResponse()
        Catch ex As WebException
            If ex.Response Is Nothing Then Throw
            Dim errorText = New StreamReader(ex.Response.GetResponseStream()).ReadToEnd.ToString
            If errorText.Contains("تغییر نوع خصوصی") Or errorText.Contains("< Type >") Then

            End If
            Throw New WebException(errorText, ex, ex.Status, ex.Response)
        End Try
        streamcheck = responsescheck.GetResponseStream()
        streamReadercheck = New StreamReader(streamcheck)
        Dim jsonResponse As String
        jsonResponse = streamReadercheck.ReadToEnd()
        streamReadercheck.Close()
        responsescheck.Close()

        Dim resp = JsonConvert.DeserializeObject(Of Result_VM)(jsonResponse)

        Return resp
    End Function

    ''' <summary>
    ''' Returns True whenever the command runs without an exception, even if no row has shBijak
    ''' equal to sh. It returns False for any exception, such as an unreachable server or a bad
    ''' connection string.
    ''' </summary>
    Public Shared Function updateEbar1(connectionstring As String, sh As String, shomarebarname As String, vaziat As String, coderahgiri As String) As Boolean

        Dim sqlcon As SqlConnection = Nothing
        Try
            sqlcon = New SqlConnection(connectionstring)
            Dim query = ""
            ' The extra columns are written only when both values are non-empty. For example,
            ' shomarebarname "0012345678" with coderahgiri "" updates only vaziat. In VB, Nothing
            ' compares equal to "", so Nothing also counts as empty.
            If shomarebarname <> "" And coderahgiri <> "" Then
                query = "update Pmsys_bijak set vaziat=@vaziat,nationalCodeDriver=@nationalCodeDriver,NumberPlate=@NumberPlate where shBijak=@sh"
            Else
                query = "update Pmsys_bijak set vaziat=@vaziat where shBijak=@sh"
            End If

            Dim sqlcmd As New SqlCommand(query, sqlcon)
            ' Values are passed as parameters, so quotes inside vaziat or sh cannot change the SQL
            ' text.
            sqlcmd.Parameters.AddWithValue("@vaziat", vaziat)
            sqlcmd.Parameters.AddWithValue("@sh", sh)
            If shomarebarname <> "" And coderahgiri <> "" Then
                sqlcmd.Parameters.AddWithValue("@nationalCodeDriver", shomarebarname)
                sqlcmd.Parameters.AddWithValue("@NumberPlate", coderahgiri)
            End If
            sqlcon.Open()
            Dim rowaffected = sqlcmd.ExecuteScalar()

            If rowaffected = 0 Then
            End If
            sqlcon.Close()
            Return True
        Catch ex As Exception
            ' The connection is closed on the failure path too, so a failed update does not leave
            ' it open.
            If sqlcon IsNot Nothing Then sqlcon.Close()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns "True" when the reply's success value reads as True, and the text of that value
    ''' otherwise. It returns "" when the request, the reply or the deserialization fails, or when
    ''' the reply has no readable success field.
    ''' </summary>
    Public Shared Function BarPinNew_storeWaybill(adress As String, apikey As String, ddd As BarpinNew_storeWaybillReturn) As String

        ' The protocol setting is process-wide, so every later request made through
        ' ServicePointManager also uses TLS 1.2, not just this one.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Try
            Dim json As String = JsonConvert.SerializeObject(ddd)
            Dim data = Encoding.UTF8.GetBytes(json)


            ' ToLower lowercases the whole base address, including any path segments in it, before
            ' the fixed endpoint path is appended.
            Dim u = New Uri(adress.ToLower + "/api/v1/sanam/waybill/storeWaybill")
            Dim request = DirectCast(WebRequest.Create(u), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/json"
            request.ContentLength = data.Length

            ' This service authenticates with the vendor-api-key header; no Basic credentials are
            ' attached here.
            request.Headers.Add("vendor-api-key", apikey)
            Using stream As Stream = request.GetRequestStream()
                stream.Write(data, 0, data.Length)
            End Using

            ' An error status throws a WebException here, which the outer Catch turns into "".
            Dim response = DirectCast(request.GetResponse(), HttpWebResponse)
            Dim resp As String = New StreamReader(response.GetResponseStream()).ReadToEnd()
            response.Close()

            ' Without a target type the reply becomes an untyped JSON value. A body of null gives
            ' Nothing and skips the check, leaving "".
            Dim rows = JsonConvert.DeserializeObject(resp)
            Dim billOfLadingId As String = ""
            If Not IsNothing(rows) Then
                Try

                    ' If indexing by "success" fails, for example because the reply is an array,
                    ' the inner Catch swallows the error and the result stays "". A false value
                    ' comes back as its text, for example "False".
                    If rows("success") = "True" Then
                        billOfLadingId = "True"
                    Else
                        billOfLadingId = rows("success")
                    End If


                Catch ex As Exception

                End Try

            End If


            Return billOfLadingId

        Catch ex As Exception
            Return ""
        End Try
    End Function


End Class
