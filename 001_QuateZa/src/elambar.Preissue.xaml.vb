' Builds signed JSON requests to a remote service and maps its replies, as part of the elambar
' window class, and also handles that window's keyboard, load and filter events. The service
' methods share one path. Each reads the base address, token and header value from
' ConnectionString_Naver and hashes selected request fields together with the token into a sign
' field. It then serializes the request object with Json.NET, sends it with the IMC-SECURE-TOKEN
' header and turns the reply JSON into issue_return or return_naver. The window handlers fill the
' title and a default seven-day date range on load, and run the filter query off the UI thread.
Imports System
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Microsoft.Windows
Imports Microsoft.Windows.Controls
Imports System.Security.Cryptography
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.Entity
Imports Newtonsoft
Imports Newtonsoft.Json
Imports MD.PersianDateTime
Imports System.Reflection.Emit
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class elambar
    Inherits System.Windows.Window

    ''' <summary>
    ''' Sends an issue request by POST and returns an issue_return whose IsSuccess and Message come
    ''' from the service reply, or a failure result built here when hashing or the HTTP call fails.
    ''' </summary>
    Public Shared Function preissue(ByVal issue_result As preissue_result) As issue_return
        ' ServicePointManager is process-wide, so this setting applies to every later connection
        ' in the process, not only this request. Each service method here sets the same flags
        ' before building its request.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Using db = New QuateZaEntities
            Dim Data = (From p In db.CompanyInf).FirstOrDefault
            ' The company setting, read by ConnectionString_Naver: index 0 is the display name, 1
            ' the service base address, 2 the signing token and 3 the header value. Fewer than
            ' four pieces throws here, as does a missing CompanyInf row.
            Dim res = ConnectionString_Naver()
            Dim im = res(1)
            Dim token = res(2)
            Dim barnamehCode = res(3)
            ' The base address from the setting is joined directly to the endpoint path by string
            ' concatenation.
            Dim uri As New Uri(im & "/imcfc/secure/application/cfc.asmx/goodsOwner_bar2_Service")
            Dim request = WebRequest.Create(uri)
            request.Method = "POST"
            request.ContentType = "application/json"

            Dim str = ""
            Try
                ' The signature input is InquiryId, BarnamehCode and token joined in this order
                ' with no separator. For example, InquiryId 15, BarnamehCode 7 and token "abc"
                ' give "157abc". Changing the fields or their order changes the signature.
                Dim InputForHash1 = issue_result.InquiryId.ToString() + issue_result.BarnamehCode.ToString() + token.ToString()
                Using md5Hash As MD5 = MD5.Create()
                    Dim gsh As Byte() = md5Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(InputForHash1))
                    ' MD5 yields 16 bytes, which become 32 lowercase hex characters.
                    str = BytesToHexString(gsh).ToLower()
                End Using
            Catch ex As Exception
                ' Any failure while building the hash returns a generic failure before anything is
                ' sent.
                Dim f1 = New issue_return
                f1.IsSuccess = False
                f1.Message = "لطفا باز هم سعی کنید یا با پشتیبان تماس بگیرید."
                Return f1
            End Try

            ' Sign must be set before serialization so that it travels inside the JSON body.
            issue_result.Sign = str

            Dim strJson = JsonConvert.SerializeObject(issue_result)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(strJson)
            ' ContentLength is the UTF-8 byte count, not the character count; Persian text uses
            ' two bytes per letter, so the two differ. It has to be set before GetRequestStream is
            ' called.
            request.ContentLength = byteArray.Length
            ' The header carries res(3), while the token res(2) is never sent directly, only
            ' folded into the hash.
            request.Headers("IMC-SECURE-TOKEN") = barnamehCode
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            Dim response As WebResponse
            Try
                ' GetResponse throws WebException for non-success HTTP statuses, and the handler
                ' below reads the error body the server returned.
                response = request.GetResponse()
            Catch w As WebException
                Dim strw As String = (New StreamReader(w.Response.GetResponseStream())).ReadToEnd().ToString()
                If strw.Contains("الزامی") Or strw.Contains("الأجبار") Then
                End If

                Dim f2 = New issue_return
                f2.IsSuccess = False
                ' The server's raw error body is appended to the message so the user sees the
                ' service's own text.
                f2.Message = "خطای قابل پیگیری  :" & strw.ToString()
                Return f2
            End Try
            dataStream = response.GetResponseStream()
            Dim reader As New StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            ' Deserializing without a target type yields a Json.NET JObject for an object body, so
            ' the field lookups below work by name through late binding.
            Dim responseJson = JsonConvert.DeserializeObject(responseFromServer)

            Dim result = New issue_return
            result.IsSuccess = responseJson("IsSuccess")
            Try
                ' A missing IsSuccess key makes the indexer return Nothing, and that case gets the
                ' plain contact-support message.
                If IsNothing(result.IsSuccess) Then
                    Dim f = New issue_return
                    f.IsSuccess = False
                    f.Message = "لطفا با پشتیبان تماس بگیرید"
                    Return f
                Else
                    ' A failed reply is prefixed with the support message, and a successful one
                    ' with the success message. Both append the service's ErrorMessage text.
                    If result.IsSuccess = False Then
                        Dim f = New issue_return
                        f.IsSuccess = False
                        f.Message = "لطفا با پشتیبان تماس بگیرید " & responseJson("ErrorMessage")
                        Return f
                    Else
                        Dim s = New issue_return
                        s.IsSuccess = True
                        s.Message = "عملیات موفق بود. " & responseJson("ErrorMessage")
                        Return s
                    End If
                End If
            Catch ex As Exception
            End Try
            ' This is reached only when the Try block above throws, since each branch inside it
            ' returns; the result then keeps the raw IsSuccess and ErrorMessage.
            result.Message = responseJson("ErrorMessage")
            Return result
        End Using
    End Function
    ''' <summary>
    ''' Follows the same flow as preissue, but uses PUT to the cancellation endpoint and returns the
    ''' same issue_return mapping.
    ''' </summary>
    Public Shared Function cancel1000bar(ByVal cancel_result As cancel_result) As issue_return
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Using db = New QuateZaEntities
            Dim Data = (From p In db.CompanyInf).FirstOrDefault
            Dim res = ConnectionString_Naver()
            Dim im = res(1)
            Dim token = res(2)
            Dim barnamehCode = res(3)
            Dim uri As New Uri(im & "/imcfc/secure/application/cfc.asmx/goodsOwner_unbar_new")
            Dim request = WebRequest.Create(uri)
            request.Method = "PUT"
            request.ContentType = "application/json"

            Dim str = ""
            Try
                ' The signature input is InquiryId, then the token, then InquiryId again. For
                ' example, InquiryId 15 and token "abc" give "15abc15".
                Dim InputForHash1 = cancel_result.InquiryId.ToString() + token.ToString() + cancel_result.InquiryId.ToString()
                Using md5Hash As MD5 = MD5.Create()
                    Dim gsh As Byte() = md5Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(InputForHash1))
                    str = BytesToHexString(gsh).ToLower()
                End Using
            Catch ex As Exception
                Dim f1 = New issue_return
                f1.IsSuccess = False
                f1.Message = "لطفا باز هم سعی کنید یا با پشتیبان تماس بگیرید."
                Return f1
            End Try
            cancel_result.Sign = str

            Dim strJson = JsonConvert.SerializeObject(cancel_result)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(strJson)
            request.ContentLength = byteArray.Length
            request.Headers("IMC-SECURE-TOKEN") = barnamehCode
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()

            Dim response As WebResponse
            Try
                response = request.GetResponse()
            Catch w As WebException
                Dim str1 As String = (New StreamReader(w.Response.GetResponseStream())).ReadToEnd().ToString()
                If str1.Contains("الزامی") Or str1.Contains("الأجبار") Then
                End If
                Dim f2 = New issue_return
                f2.IsSuccess = False
                f2.Message = "خطای قابل پیگیری: " & str1.ToString()
                Return f2
            End Try
            dataStream = response.GetResponseStream()
            Dim reader As New StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            Dim responseJson = JsonConvert.DeserializeObject(responseFromServer)

            Dim result = New issue_return
            result.IsSuccess = responseJson("IsSuccess")
            Try
                If IsNothing(result.IsSuccess) Then
                    Dim f = New issue_return
                    f.IsSuccess = False
                    f.Message = "لطفا با پشتیبان تماس بگیرید"
                    Return f
                Else
                    If result.IsSuccess = False Then
                        Dim f = New issue_return
                        f.IsSuccess = False
                        f.Message = "لطفا با پشتیبان تماس بگیرید " & responseJson("ErrorMessage")
                        Return f
                    Else
                        Dim s = New issue_return
                        s.IsSuccess = True
                        s.Message = "عملیات موفق بود. " & responseJson("ErrorMessage")
                        Return s
                    End If
                End If
            Catch ex As Exception
            End Try
            result.Message = responseJson("ErrorMessage")
            Return result
        End Using
    End Function
    ''' <summary>
    ''' Async variant that fetches one allocation. The sign here comes from Hash_a_String, which
    ''' uses SHA-256, not MD5, over inquiryId, the trimmed licenseNr_etebar and the token.
    ''' </summary>
    Public Shared Async Function naver_getOneAllocationForCompany(ByVal bbb As getOneAllocationForCompany) As Task(Of return_naver)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Using db = New QuateZaEntities
            Dim Data = (From p In db.CompanyInf).FirstOrDefault
            Dim res = ConnectionString_Naver()
            Dim im = res(1)
            Dim token = res(2)
            Dim barnamehCode = res(3)
            Dim uri As New Uri(im & "/imcfc/secure/application/cfc.asmx/goodsOwner_bar2_getOneAllocation")
            Dim request = WebRequest.Create(uri)
            request.Method = "POST"
            request.ContentType = "application/json"

            ' Trim removes surrounding spaces, so a padded licence number signs the same as an
            ' unpadded one.
            Dim InputForHash As String = bbb.inquiryId.ToString() + bbb.licenseNr_etebar.Trim + token.ToString
            Using md5Hash As MD5 = MD5.Create()
                bbb.sign = Hash_a_String(InputForHash)
            End Using
            Dim strJson = JsonConvert.SerializeObject(bbb)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(strJson)
            request.ContentLength = byteArray.Length
            request.Headers("IMC-SECURE-TOKEN") = barnamehCode
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse
            Try
                ' Only the response is awaited; the request body above is written synchronously.
                response = Await request.GetResponseAsync()
            Catch w As WebException
                Dim str1 As String = (New StreamReader(w.Response.GetResponseStream())).ReadToEnd().ToString()
                If str1.Contains("الزامی") Or str1.Contains("الأجبار") Then
                End If
                Dim g As New return_naver
                ' Status 0 marks a failed HTTP exchange and keeps it apart from statuses the
                ' service returns in its body, such as 200.
                g.Status = 0
                g.Response = "خطای در ارتباط با وب سرویس دولت رخ داده است. خطای برگشتی از سرور: " + str1

                Return g
            End Try
            dataStream = response.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            Dim responseJson = JsonConvert.DeserializeObject(responseFromServer)
            ' Status 200 carries the allocation in Response; any other status carries the
            ' service's message there.
            Dim t3 As New return_naver
            ' The Status field inside the reply body decides the branch, not the HTTP status code.
            t3.Status = CInt(responseJson("Status").ToString())
            If t3.Status = 200 Then
                ' Response is turned back into JSON text and deserialized into the typed
                ' return_naver_response2.
                t3.Response2 = JsonConvert.DeserializeObject(Of return_naver_response2)(responseJson("Response").ToString())
            Else
                t3.Response = responseJson("Response")
            End If
            Return t3
        End Using

    End Function
    ''' <summary>
    ''' Records waybill information for an allocation by PUT. Its hash adds BarnamehCode between
    ''' inquiryId and the trimmed licence number, and Response is copied as-is whatever the status.
    ''' </summary>
    Async Shared Function naver_setBarnamehInfoForAllocation(ByVal bbb As setBarnamehInfoForAllocation) As Task(Of return_naver)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Using db = New QuateZaEntities
            Dim Data = (From p In db.CompanyInf).FirstOrDefault
            Dim res = ConnectionString_Naver()
            Dim im = res(1)
            Dim token = res(2)
            Dim barnamehCode = res(3)
            Dim uri As New Uri(im & "/imcfc/secure/application/cfc.asmx/goodsOwner_bar2_setBarnamehInfoForAllocation")
            Dim request = WebRequest.Create(uri)
            request.Method = "PUT"
            request.ContentType = "application/json"

            Dim InputForHash As String = bbb.inquiryId.ToString() + bbb.BarnamehCode.ToString + bbb.licenseNr_etebar.Trim + token.ToString
            Using md5Hash As MD5 = MD5.Create()
                bbb.sign = Hash_a_String(InputForHash)
            End Using
            Dim strJson = JsonConvert.SerializeObject(bbb)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(strJson)
            request.ContentLength = byteArray.Length
            request.Headers("IMC-SECURE-TOKEN") = barnamehCode
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse
            Try
                response = Await request.GetResponseAsync()
            Catch w As WebException
                Dim str1 As String = (New StreamReader(w.Response.GetResponseStream())).ReadToEnd().ToString()
                If str1.Contains("الزامی") Or str1.Contains("الأجبار") Then
                End If

                Dim g As New return_naver
                g.Status = 0
                g.Response = "خطای در ارتباط با وب سرویس دولت رخ داده است. خطای برگشتی از سرور: " + str1

                Return g
            End Try
            dataStream = response.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            Dim responseJson = JsonConvert.DeserializeObject(responseFromServer)

            Dim t3 As New return_naver
            t3.Status = CInt(responseJson("Status").ToString())
            t3.Response = responseJson("Response")
            Return t3
        End Using

    End Function
    ''' <summary>
    ''' Checks dispatch exemptions by POST. It hashes InquiryId, BarnamehCode, the trimmed licence
    ''' number and the token in that order; this request type spells its members InquiryId and Sign.
    ''' </summary>
    Async Shared Function naver_checkDispatchExemptionsForCompany(ByVal bbb As checkDispatchExemptionsForCompany) As Task(Of return_naver)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Using db = New QuateZaEntities
            Dim Data = (From p In db.CompanyInf).FirstOrDefault
            Dim res = ConnectionString_Naver()
            Dim im = res(1)
            Dim token = res(2)
            Dim barnamehCode = res(3)
            Dim uri As New Uri(im & "/imcfc/secure/application/cfc.asmx/goodsOwner_bar2_checkDispatchExemptions")
            Dim request = WebRequest.Create(uri)
            request.Method = "POST"
            request.ContentType = "application/json"

            Dim InputForHash As String = bbb.InquiryId.ToString() + bbb.BarnamehCode.ToString + bbb.licenseNr_etebar.Trim + token.ToString
            Using md5Hash As MD5 = MD5.Create()
                bbb.Sign = Hash_a_String(InputForHash)
            End Using
            Dim strJson = JsonConvert.SerializeObject(bbb)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(strJson)
            request.ContentLength = byteArray.Length
            request.Headers("IMC-SECURE-TOKEN") = barnamehCode
            Dim dataStream As Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse
            Try
                response = Await request.GetResponseAsync()
            Catch w As WebException
                Dim str1 As String = (New StreamReader(w.Response.GetResponseStream())).ReadToEnd().ToString()
                If str1.Contains("الزامی") Or str1.Contains("الأجبار") Then
                End If

                Dim g As New return_naver
                g.Status = 0
                g.Response = "خطای در ارتباط با وب سرویس دولت رخ داده است. خطای برگشتی از سرور: " + str1

                Return g
            End Try
            dataStream = response.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            Dim responseJson = JsonConvert.DeserializeObject(responseFromServer)

            Dim t3 As New return_naver
            t3.Status = CInt(responseJson("Status").ToString())
            t3.Response = responseJson("Response")
            Return t3
        End Using

    End Function
    ''' <summary>
    ''' Writes each byte as two lowercase hex digits, so {0x0A, 0xFF} gives "0aff" and an empty
    ''' array gives "".
    ''' </summary>
    Public Shared Function BytesToHexString(ByVal bytes() As Byte) As String
        Dim builder As New StringBuilder
        Dim i As Integer
        For i = 0 To bytes.Length - 1
            builder.Append(bytes(i).ToString("x2"))
        Next i
        Return builder.ToString
    End Function
    ''' <summary>
    ''' Returns the 64-character lowercase hex SHA-256 of the string's ASCII bytes. ASCII encoding
    ''' turns every non-ASCII character into '?', so two Persian strings of equal length hash the
    ''' same.
    ''' </summary>
    Public Shared Function Hash_a_String(ByVal StringToHash As String) As String
        Dim SHA256 As New System.Security.Cryptography.SHA256Managed
        Dim responsival As String = ""
        Dim hashValue As Byte() =
            SHA256.ComputeHash(System.Text.Encoding.ASCII.GetBytes(StringToHash))
        For Each hycvc As Byte In hashValue
            ' Each of the 32 hash bytes adds two hex digits.
            responsival += hycvc.ToString("x2")
        Next
        Return responsival
    End Function
    ''' <summary>
    ''' Shaped like a RemoteCertificateValidationCallback, it returns True only when validation
    ''' reported no policy errors.
    ''' </summary>
    Function AcceptAllCertificates(sender As Object, certification As X509Certificate,
        chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Escape empties every selection field and status before closing, so values read after the
    ''' window closes are empty strings.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            licenseNr = ""
            driverInfo_nationalCode = ""
            vehicleInfo_smartCard = ""
            orderInfo_goodsInfo_code = ""
            orderInfo_goodsCost = ""
            orderInfo_senderAddress_cityCode = ""
            orderInfo_receiverAddress_cityCode = ""
            orderInfo_senderAddress_CityName = ""
            orderInfo_receiverAddress_CityName = ""

            status = ""
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Shadows the base ShowDialog. NoveKol is stored before the window opens, and
    ''' MyBase.ShowDialog blocks until the window closes, so the title check below runs after the
    ''' window is gone.
    ''' </summary>
    Public Shadows Function ShowDialog(ByRef nove As String) As Forms.DialogResult
        NoveKol = nove
        MyBase.ShowDialog()
        If NoveKol = "naver" Then
            lblTitle.Content = "گزارش عملیات امداد حمل و نقل"
        End If
    End Function
    ''' <summary>
    ''' Puts the display name res(0) into the title and sets both date pickers to long format. Any
    ''' exception, such as a malformed setting, leaves the window with its defaults.
    ''' </summary>
    Private Sub Barnameh_list_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Using db = New QuateZaEntities
            Try
                Dim Data = (From p In db.CompanyInf).FirstOrDefault
                Dim res = ConnectionString_Naver()
                Dim nevesande = res(0)
                lblTitle.Content = "گزارش عملیات امداد حمل و نقل " & nevesande
                txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
                txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
                Dim pd As New Arash.PersianDate(Now)
                ' The default range runs from seven days back to today in the Persian calendar;
                ' for example, if today is the 10th, the range starts on the 3rd.
                txtTarikhAz.Text = pd.AddDays(-7).ToString
                txtTarikhTa.Text = pd.ToString
            Catch ex As Exception
            End Try
        End Using
    End Sub

    Private Sub BtnFilter_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The loading image and wait cursor are shown before the background work starts.
        IMGlOADING.Visibility = Windows.Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait
        ' LoadFilterResults runs on a thread-pool task, and ShowFilterResults continues on the UI
        ' context. FromCurrentSynchronizationContext captures that context here because the click
        ' handler runs on the UI thread.
        Task.Factory.StartNew(AddressOf LoadFilterResults).ContinueWith(AddressOf ShowFilterResults, TaskScheduler.FromCurrentSynchronizationContext)
    End Sub
End Class
