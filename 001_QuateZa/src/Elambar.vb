Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json

Partial Public Class elambar
    Inherits System.Windows.Window

    ''' <summary>
    ''' The whole text of a service's reply, read before the reply is closed.
    ''' </summary>
    Private Shared Function ReadResponseText(response As WebResponse) As String
        ' Both the normal reply and the error reply carried by a WebException are read through
        ' here. The response is disposed when the function returns, so callers get only the text
        ' and must not use the response object afterwards.
        Using response
            Using reader As New StreamReader(response.GetResponseStream())
                Return reader.ReadToEnd()
            End Using
        End Using
    End Function

#Region "getToken"

    ''' <summary>
    ''' Posts a waste-waybill request built from the three identifiers and returns the reply's
    ''' responseDesc text. It returns "" when anything throws, including an error HTTP status, or
    ''' when the reply deserializes to Nothing.
    ''' </summary>
    Public Shared Function BarPinNew_wasteWaybill(adress As String, apikey As String, waybillNumber As String, waybillSerial As String, trackingNumber As String) As String
        ' This sets the process-wide ServicePointManager protocol to TLS 1.2. It therefore affects
        ' every connection made after it, not only this request.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Try

            Dim wasteWaybillInput = New BarpinNew_wasteWaybillInput()

            wasteWaybillInput.waybillNumber = waybillNumber
            wasteWaybillInput.waybillSerial = waybillSerial
            wasteWaybillInput.trackingNumber = trackingNumber

            Dim json = JsonConvert.SerializeObject(wasteWaybillInput)

            Dim newString As Byte() = System.Text.Encoding.UTF8.GetBytes(json)
            Dim httpRequest As HttpWebRequest = HttpWebRequest.Create(New Uri(adress.ToLower() & "/carriage-api/v2/wastewaybill/create"))
            httpRequest.Method = "POST"
            httpRequest.ContentType = "application/json"
            ' ContentLength is the UTF-8 byte count of the JSON, not its character count, so
            ' non-ASCII field values still give a length that matches what is written to the
            ' stream.
            httpRequest.ContentLength = newString.Length

            httpRequest.Headers.Add("X-SOFTWARE-TOKEN", apikey)

            Using requestStream = httpRequest.GetRequestStream()
                requestStream.Write(newString, 0, newString.Length)
            End Using

            ' GetResponse throws a WebException for error status codes, and the outer Catch turns
            ' that into "".
            Dim httpResponse As HttpWebResponse = DirectCast(httpRequest.GetResponse(), HttpWebResponse)

            Dim result As String

            Using streamReader As New System.IO.StreamReader(httpResponse.GetResponseStream())


                Dim __result As String = streamReader.ReadToEnd()

                ' data is late-bound, so data("responseDesc") is resolved at run time against the
                ' parsed JSON. If that lookup throws, the inner Catch leaves messege as "".
                Dim data As Object = JsonConvert.DeserializeObject(__result)
                Dim messege As String = ""

                If IsNothing(data) = False Then
                    Try
                        ' Both branches end with messege holding the responseDesc text, so a reply
                        ' of "0" is returned as "0".
                        If data("responseDesc") = "0" Then
                            messege = "0"
                        Else
                            messege = data("responseDesc")
                        End If

                    Catch ex As Exception

                    End Try
                End If

                result = messege
            End Using

            Return result
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sends a draft waybill to the barnameh draft endpoint and maps the reply to a dreaft_return.
    ''' It first reads the service address, username and token from ConnectionString_Naver, then
    ''' signs the payload, posts it, and reads value.ResCode to decide the outcome.
    ''' </summary>
    Public Shared Function draft(dreaft_result As dreaft_result) As dreaft_return
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Dim db As New QuateZaEntities()
        Dim companyInfo = (From q In db.CompanyInf).FirstOrDefault()

        Dim RequestData As String()
        ' Only indices 1 to 3 are read, so the returned array needs at least four entries.
        RequestData = ConnectionString_Naver()

        Dim ServiceAddress, WebServiceUsername, WebServicePassword As String

        ServiceAddress = RequestData(1)
        WebServiceUsername = RequestData(2)
        WebServicePassword = RequestData(3)


        Dim uri As New Uri(ServiceAddress & "/barnameh-api/v2/barnameh/draft")
        Dim request As WebRequest = WebRequest.Create(uri)
        request.Method = "POST"
        request.ContentType = "application/json"

        Dim Sign As String = ""
        Try
            ' The signature is the lower-case hex MD5 of six values joined without separators, in
            ' this order: CarrierId, ProductId, SourceId, DriverSmartNo, VehicleSmartNo, username.
            ' For example, 12, 3, 7, 900, 55 and user "u1" hash the string "123790055u1". If any
            ' field is Nothing, ToString throws and the method returns issuccess False.
            Dim signstr As String = String.Concat(dreaft_result.CarrierId.ToString(), dreaft_result.ProductId.ToString(), dreaft_result.SourceId.ToString(), dreaft_result.DriverSmartNo.ToString(), dreaft_result.VehicleSmartNo.ToString(), WebServiceUsername.ToString())
            Using provider As MD5 = MD5.Create()
                Dim hasher As Byte() = provider.ComputeHash(Encoding.UTF8.GetBytes(signstr))
                Sign = BytesToHexString(hasher).ToLower()
            End Using
        Catch ex As Exception
            Dim ReturnJsonObj As New dreaft_return()
            ReturnJsonObj.issuccess = False
            Return ReturnJsonObj
        End Try

        ' Sign is written onto the caller's object before serialization, so it goes into the JSON
        ' body and the caller's instance keeps it.
        dreaft_result.Sign = Sign

        Dim json = JsonConvert.SerializeObject(dreaft_result)


        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(json)
        request.ContentLength = data.Length
        ' The third setting is sent as the X-SOFTWARE-TOKEN header rather than in the body.
        request.Headers("X-SOFTWARE-TOKEN") = WebServicePassword

        Using dataStream = request.GetRequestStream()
            dataStream.Write(data, 0, data.Length)

        End Using

        Dim response As WebResponse

        Try
            ' A WebException, whether from an error status or a failed connection, produces
            ' issuccess False with no Message.
            response = request.GetResponse()
        Catch ex As WebException
            Dim error_Details As String
            If ex.Response IsNot Nothing Then
                error_Details = ReadResponseText(ex.Response)
            Else
                error_Details = ex.Message
            End If
            If error_Details.Contains("Access is denied") Or error_Details.Contains("Authorize Failure") Then
            End If

            Dim ReturnJsonObj As New dreaft_return()
            ReturnJsonObj.issuccess = False
            Return ReturnJsonObj
        End Try

        Dim Res As String = ReadResponseText(response)

        Dim AddeEmployee As Object = JsonConvert.DeserializeObject(Res)

        Dim rst = New dreaft_return()
        ' isSuccess comes from the top level of the reply. It is kept only when the ResCode checks
        ' below do not return.
        rst.issuccess = (AddeEmployee("isSuccess"))
        Try
            ' value.ResCode decides the result. Zero means failure with a "Fail:" message; a
            ' positive value means success with a "Correct:" message and the code. A negative,
            ' missing or unparseable code falls through to the top-level Message.
            If (Convert.ToInt32(AddeEmployee("value")("ResCode"))) = 0 Then
                Dim rst3 = New dreaft_return
                rst3.issuccess = False
                rst3.ResCode = 0
                rst3.Message = "Fail:" + AddeEmployee("value")("responseDesc")
                Return rst3

            ElseIf (Convert.ToInt32(AddeEmployee("value")("ResCode"))) > 0 Then
                Dim rst2 = New dreaft_return
                rst2.issuccess = True
                rst2.Message = "Correct:" + AddeEmployee("value")("responseDesc")
                rst2.ResCode = AddeEmployee("value")("ResCode").ToString()
                Return rst2

            End If
        Catch ex As Exception

        End Try

        ' Reached when ResCode is negative or when a late-bound lookup in the Try threw.
        rst.Message = AddeEmployee("Message")
        Return rst

    End Function

    ''' <summary>
    ''' Works like draft, but for the issue endpoint. The signature covers InquiryId, BarnamehCode
    ''' and username, and a WebException's text is returned behind an "Error:" prefix.
    ''' </summary>
    Public Shared Function issue(issue_result As issue_result) As issue_return
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        Dim db As New QuateZaEntities()
        Dim companyInfo = (From q In db.CompanyInf).FirstOrDefault()

        Dim RequestData As String()
        RequestData = ConnectionString_Naver()

        Dim ServiceAddress, WebServiceUsername, WebServicePassword As String

        ServiceAddress = RequestData(1)
        WebServiceUsername = RequestData(2)
        WebServicePassword = RequestData(3)


        Dim uri As New Uri(ServiceAddress & "/barnameh-api/v2/barnameh/issue")
        Dim request As WebRequest = WebRequest.Create(uri)
        request.Method = "POST"
        request.ContentType = "application/json"

        Dim Sign As String = ""
        Try
            ' For example, InquiryId 41, BarnamehCode "B9" and user "u1" hash the string "41B9u1".
            ' The field order must match what the service signs.
            Dim signstr As String = String.Concat(issue_result.InquiryId.ToString(), issue_result.BarnamehCode.ToString(), WebServiceUsername.ToString())
            Using provider As MD5 = MD5.Create()
                Dim hasher As Byte() = provider.ComputeHash(Encoding.UTF8.GetBytes(signstr))
                Sign = BytesToHexString(hasher).ToLower()
            End Using
        Catch ex As Exception
            Dim returnJsonObj As New issue_return()
            returnJsonObj.IsSuccess = False
            ' Reached when InquiryId or BarnamehCode is Nothing and its ToString throws.
            returnJsonObj.Message = "requestData in Not Correct! validate and try again"
            Return returnJsonObj
        End Try

        issue_result.Sign = Sign

        Dim json = JsonConvert.SerializeObject(issue_result)


        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(json)
        request.ContentLength = data.Length
        request.Headers("X-SOFTWARE-TOKEN") = WebServicePassword

        Using dataStream = request.GetRequestStream()
            dataStream.Write(data, 0, data.Length)

        End Using

        Dim response As WebResponse

        Try
            response = request.GetResponse()
        Catch ex As WebException
            Dim error_Details As String
            If ex.Response IsNot Nothing Then
                error_Details = ReadResponseText(ex.Response)
            Else
                error_Details = ex.Message
            End If
            If error_Details.Contains("Access is denied") Or error_Details.Contains("Authorize Failure") Then
            End If

            Dim ReturnJsonObj As New issue_return()
            ReturnJsonObj.IsSuccess = False
            ' error_Details is the server's reply body when one came back, otherwise the exception
            ' message.
            ReturnJsonObj.Message = "Error:" + error_Details.ToString()
            Return ReturnJsonObj
        End Try

        Dim Res As String = ReadResponseText(response)

        Dim AddeEmployee As Object = JsonConvert.DeserializeObject(Res)


        Dim issueReturn = New issue_return()
        ' The top-level isSuccess drives the three outcomes below: a dedicated 1047 message,
        ' failure, or success.
        issueReturn.IsSuccess = (AddeEmployee("isSuccess"))
        Try
            If IsNothing(issueReturn.IsSuccess) Then
                Dim rst = New issue_return
                rst.IsSuccess = False
                rst.Message = "1047-#issue one of product Sender or Reciver information is entered incorrectly"
                Return rst
            Else
                If Not issueReturn.IsSuccess Then
                    Dim rst2 = New issue_return
                    rst2.IsSuccess = False

                    ' Unlike draft, this reads responseDesc from the top level of the reply, not
                    ' from under value.
                    rst2.Message = "Fail:" & AddeEmployee("responseDesc") & " - " & "responseDesc"

                    Return rst2
                Else
                    Dim rst3 = New issue_return
                    rst3.IsSuccess = True
                    ' The success result carries only the "Correct:" prefix and no text from the
                    ' reply.
                    rst3.Message = "Correct:"
                    Return rst3
                End If
            End If
        Catch ex As Exception

        End Try

        ' Reached only when a late-bound lookup inside the Try threw, in which case the top-level
        ' Message becomes the result text.
        issueReturn.Message = AddeEmployee("Message")
        Return issueReturn
    End Function


#End Region


End Class
