Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Http
Imports System.Text
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Application = System.Windows.Application
Imports Binding = System.Windows.Data.Binding
Imports Brushes = System.Windows.Media.Brushes
Imports FontFamily = System.Windows.Media.FontFamily
Imports MessageBox = System.Windows.MessageBox
Imports Path = System.IO.Path
Imports TextBox = System.Windows.Controls.TextBox
Imports Newtonsoft.Json.Linq
Imports System.Net
Imports System.Security.Cryptography
Partial Public Class elambar
    Inherits System.Windows.Window


#Region "درخواست صدور مجوز تردد"

    Shared Async Function Send_newcarriage_request(Base_Url_permit_carriage As String, username As String, code As String,
                                                   misc As String, jsonbody As String, key_encrypt As String) As Task(Of String)
        ' Setting SecurityProtocol changes the protocols for every later connection in the
        ' process, and this set leaves out TLS 1.0, unlike the inquiry below.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or
                                               SecurityProtocolType.Tls12
        Try
            Dim html As String
            Dim request As WebRequest = WebRequest.Create(New Uri(Base_Url_permit_carriage))
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            ' The hashed input is key_encrypt, code, misc and jsonbody joined in that order. A
            ' Nothing code, misc or jsonbody makes ToString throw, which the outer Catch turns
            ' into "".
            Dim api_key_input As String = key_encrypt + code.ToString() + misc.ToString() + jsonbody.ToString()
            ' The body is username, the hash, misc and jsonbody concatenated in that order, and
            ' ContentLength takes this array's UTF-8 byte count.
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes("" + username.ToString() +
                                                             "" + Hash_a_String(api_key_input) +
                                                             "" + misc.ToString() +
                                                             "" + jsonbody.ToString() + "")
            request.ContentLength = byteArray.Length
            Dim dataStream As Stream = Await request.GetRequestStreamAsync()
            Await dataStream.WriteAsync(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse
            Try
                response = Await request.GetResponseAsync()
            Catch wex As WebException
                ' A failed response gives "Error:" plus either the exception message, when no HTTP
                ' reply arrived, or the error reply's body. The caller must check that prefix to
                ' tell a failure from a normal reply.
                If wex.Response Is Nothing Then Return "Error:" + wex.Message
                html = ReadResponseText(wex.Response)
                Return "Error:" + html
            End Try
            Using response
                Using reader As New StreamReader(response.GetResponseStream())
                    Dim Card_responseFromServer As String = Await reader.ReadToEndAsync()

                    Return Card_responseFromServer
                End Using
            End Using

        Catch ex As Exception
            ' Failures while building or writing the request land here. An empty success reply
            ' also returns "", so "" alone does not show which case occurred.
            Return ""
        End Try
    End Function


    Shared Async Function permit_carriage_inquiry(Base_Url_permit_carriage As String, smart_card_no As String,
                                                        username As String, misc As String) As Task(Of permit_carriage_inquiry_result)
        ' This set also admits TLS 1.0, and it too stays in force for the whole process after the
        ' call.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or
                                               SecurityProtocolType.Tls11 Or
                                               SecurityProtocolType.Tls12

        ' The returned parts are not used. Because this call sits outside both Try blocks, an
        ' exception from it, such as when CompanyInf has no row, reaches the caller instead of a
        ' result object.
        ConnectionString_Naver()


        Dim return_result As New permit_carriage_inquiry_result
        Dim Driver_phone_hash As String = ""


        Try
            ' The MD5 input is the card number, then misc, then the card number again; e.g. card
            ' "123" and misc "x" give "123x123".
            Dim hash_input As String =
                    smart_card_no.ToString() + misc.ToString() +
                    smart_card_no.ToString()

            Using md5Hash As MD5 = MD5.Create()

                Dim hash_byte As Byte() =
                        md5Hash.ComputeHash(Encoding.UTF8.GetBytes(hash_input))
                ' If hashing throws, Driver_phone_hash keeps its initial value and the request is
                ' still sent with it as title.
                Driver_phone_hash = BytesToHexString(hash_byte).ToLower

            End Using
        Catch ex As Exception
        End Try


        Try

            ' Only the base address is lowercased; the card number and hash are appended as given.
            Dim request As WebRequest =
                    WebRequest.Create(
                        New Uri(String.Concat(Base_Url_permit_carriage.ToLower, "/inquiry/", smart_card_no.ToString(),
                                              "?title=", Driver_phone_hash.ToString())))

            request.Method = "GET"
            request.ContentType = "application/x-www-form-urlencoded"
            request.Headers.Item("X-Session-Id") = username

            Dim response As WebResponse

            Try
                response = request.GetResponse()
            Catch wex As WebException
                return_result.isSuccess = False
                return_result.Message = wex.Message
                ' Without an HTTP reply, as on a timeout, the message stays as the exception text;
                ' otherwise the error reply's body replaces it.
                If wex.Response Is Nothing Then Return return_result
                return_result.Message = ReadResponseText(wex.Response)
                Return return_result
            End Try

            Dim Card_responseFromServer As String = ReadResponseText(response)
            ' Deserializing without a target type yields a late-bound JSON token, so each field
            ' below is looked up by key at run time. An empty reply gives Nothing and so takes the
            ' not-found branch.
            Dim jsonData = JsonConvert.DeserializeObject(Card_responseFromServer)


            If Not IsNothing(jsonData) Then
                Try

                    ' Fields are read in order and any read error is swallowed. A reply without
                    ' Result therefore keeps isSuccess and Message, while every later field stays
                    ' at its default.
                    return_result.isSuccess = jsonData("isSuccess")
                    return_result.Message = jsonData("Message")
                    return_result.CarriagePermitId = jsonData("Result")("PermitId")
                    return_result.DriverNationalityId = jsonData("Result")("NationalityId")
                    return_result.DriverSmartNo = jsonData("Result")("DriverSmartNo")
                    return_result.VehicleSmartNo = jsonData("Result")("VehicleSmartNo")
                    return_result.SourceId = jsonData("Result")("SourceId")
                    return_result.SourceName = jsonData("Result")("SourceName")
                    return_result.DestinationId = jsonData("Result")("DestinationId")
                    return_result.DestinationName = jsonData("Result")("DestinationName")
                    return_result.ProductId = jsonData("Result")("ProductId")
                    return_result.ProductName = jsonData("Result")("ProductName")
                    return_result.Fee = jsonData("Result")("Fee")
                Catch ex As Exception
                End Try
            Else
                return_result.isSuccess = False
                return_result.Message = "کد صدور مجوز یافت نشد"
                Return return_result
            End If
            Return return_result
        Catch ex As Exception

            ' Any other exception, including one while reading the success reply, returns
            ' isSuccess False with a generic message.
            return_result.isSuccess = False
            return_result.Message = "خطایی رخ داده،با پشتیبانی تماس بگیرید"
            Return return_result
        End Try

    End Function


#End Region

    ''' <summary>
    ''' The one reading of CompanyInf.nobatdehi_elambar that every piece of this window uses. The
    ''' setting is split on "*" and empty parts are kept, as the bill form reads it, so each value
    ''' keeps its place: part 0 is the mode or display name, part 1 the service address and the
    ''' parts after it the login values, e.g. "DATLP_GET_OAD*https://host*token*header".
    ''' </summary>
    Public Shared Function ConnectionString_Naver() As String()
        Using db = New QuateZaEntities
            Dim company = db.CompanyInf.Select(Function(c) c).FirstOrDefault()
            ' No CompanyInf row, or a Nothing setting, throws NullReferenceException here. The
            ' Split result is a plain array, so it stays usable after the context is disposed.
            Return company.nobatdehi_elambar.Split("*"c)
        End Using
    End Function

End Class
