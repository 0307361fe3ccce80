' These methods call remote permit services over HTTPS with TLS 1.2. BarPinNew_waybillPermit posts
' a JSON body of trCode, provineCode and carrierCode with a token header, then copies the loosely
' parsed reply into a BarpinNew_waybillPermitReturn one field at a time. The loading-permission
' check takes two calls in order: GetNonce_atis gets a nonce, and the caller passes it to
' HaveLoadingPermission, which hashes it with the password. The only state the methods share is
' the process-wide security protocol setting.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports QuateZa.Nobat_TahvilService.Nobat_TahvilServiceClient
Imports System.Data.Entity

Partial Public Class elambar
    Inherits System.Windows.Window

    ''' <summary>
    ''' Any failure before parsing returns Nothing, including request creation, network errors and
    ''' deserialization. After that, the method returns a permit object in which each field the
    ''' reply lacks stays unset.
    ''' </summary>
    Public Shared Async Function BarPinNew_waybillPermit(ByVal url As String, ByVal token As String, ByVal trCode As String, ByVal provineCode As String, ByVal carrierCode As String) As Task(Of BarpinNew_waybillPermitReturn)
        ' ServicePointManager.SecurityProtocol is global, so this setting also applies to every
        ' later WebRequest in the process.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Try
            Dim input = New BarpinNew_waybillPermitInput With {.trCode = trCode, .carrierCode = carrierCode, .provineCode = provineCode}
            Dim json As String = JsonConvert.SerializeObject(input)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(json)
            ' The whole URL is lower-cased before the suffix is added, including any path or query
            ' part, so a server with case-sensitive paths sees the lower-case form.
            Dim requestUri As New Uri(url.ToLower() & "")
            Dim request As HttpWebRequest = CType(WebRequest.Create(requestUri), HttpWebRequest)
            request.Method = ""
            request.ContentType = ""
            ' ContentLength must be the UTF-8 byte count, not the string length: a single "é" is
            ' one character but two bytes.
            request.ContentLength = bytes.Length
            request.Headers.Add("", token)
            ' The request stream has to be closed, which the Using does, before GetResponse is
            ' called.
            Using requestStream As Stream = request.GetRequestStream()
                requestStream.Write(bytes, 0, bytes.Length)
            End Using
            ' GetResponse throws a WebException on an error status, and the outer Catch turns it
            ' into Nothing, so unlike HaveLoadingPermission no error text reaches the caller.
            Dim responseText As String = ReadResponseText(request.GetResponse())
            ' Deserializing without a target type gives a Json.NET token, which the lines below
            ' index by late binding.
            Dim result As Object = JsonConvert.DeserializeObject(responseText)
            Dim permit As New BarpinNew_waybillPermitReturn
            ' A null parse result gives an empty permit rather than Nothing.
            If Not IsNothing(result) Then
                Try
                    ' Status has no Try of its own: if it fails, the enclosing Catch skips every
                    ' later field, and the permit comes back with all fields unset.
                    permit.status = result("").ToString()
                    ' Each later field has its own Try, so a missing or mistyped member leaves
                    ' only that field Nothing and parsing goes on.
                    Try
                        permit.message = CStr(result(""))
                    Catch ex As Exception
                    End Try
                    Try
                        ' These values are read one level down, inside a nested object of the
                        ' reply.
                        permit.trCode = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.driverNationalId = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.secondDriverNationalId = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.fleetCardNo = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.fleetPlaque = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.loaderTypeCode = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.weight = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.createdOn = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.updatedOn = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.carrierCode = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.loadingDate = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.startDate = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.endDate = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.originCityCode = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        permit.destinationCityCode = CStr(result("")(""))
                    Catch ex As Exception
                    End Try
                    Try
                        ' The goods value comes as text, and the embedded JSON is cut out between
                        ' the first match of one marker and the last match of another.
                        Dim goodsText As String = result("")("").ToString()
                        Dim startIndex As Integer = goodsText.IndexOf("") + 1
                        Dim endIndex As Integer = goodsText.LastIndexOf("")
                        ' This simplifies to endIndex - startIndex: with a length of 20,
                        ' startIndex 3 and endIndex 15, it gives 20 - 3 - 5 = 12, so indices 3 to
                        ' 14 are kept and the end marker is dropped. If the end marker is absent,
                        ' endIndex is -1, the length goes negative and Substring throws, so goods
                        ' stays Nothing.
                        Dim length As Integer = goodsText.Length - startIndex - (goodsText.Length - endIndex)
                        Dim goodsJson As String = goodsText.Substring(startIndex, length)
                        Dim goodsObject As Object = JsonConvert.DeserializeObject(goodsJson)
                        Dim goodsInfo As New BarpinNew_waybillPermitReturn_Goods
                        ' Only the two codes are read, from a single goods object.
                        goodsInfo.goodTypeCode = CStr(goodsObject(""))
                        goodsInfo.packingTypeCode = CStr(goodsObject(""))
                        permit.goods = goodsInfo
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                End Try
            End If
            Return permit
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Asks the loading-permission service for a one-time nonce for this user; the reply body is
    ''' the nonce. Any failure gives "", which the permission request then sends as it is.
    ''' </summary>
    Public Shared Async Function GetNonce_atis(ByVal url As String, ByVal user As String) As Task(Of String)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Try
            ' The username is escaped, so reserved characters cannot break the query string.
            Dim request As WebRequest = WebRequest.Create(New Uri(url & "?username=" & Uri.EscapeDataString(user)))
            request.Method = "GET"
            Using response As WebResponse = Await request.GetResponseAsync()
                Using reader As New StreamReader(response.GetResponseStream())
                    ' Whitespace is trimmed first and then surrounding quotes, so a JSON-string
                    ' reply such as "abc" becomes abc.
                    Return (Await reader.ReadToEndAsync()).Trim().Trim(""""c)
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Asks whether the permit code may be loaded by the company. The password is not sent: the
    ''' request carries Hash_a_String of the nonce followed by the password. The reply text is
    ''' returned as it is, ';'-separated: status, driver national code, vehicle smart card, origin
    ''' city, destination city, goods code. A refused request returns the service's error body.
    ''' </summary>
    Public Shared Async Function HaveLoadingPermission(ByVal url As String, ByVal user As String, ByVal pass As String, ByVal code As String, ByVal companyCode As String, ByVal nonce As String) As Task(Of String)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Try
            ' The nonce is sent twice: once in plain form, and once as the prefix of the hashed
            ' password. Swapping the concatenation order would change the hash.
            Dim body As String = "username=" & Uri.EscapeDataString(user) &
                                 "&password=" & Hash_a_String(nonce & pass) &
                                 "&nonce=" & Uri.EscapeDataString(nonce) &
                                 "&code=" & Uri.EscapeDataString(code) &
                                 "&companyCode=" & Uri.EscapeDataString(companyCode)
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
            Dim request As WebRequest = WebRequest.Create(New Uri(url))
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = bytes.Length
            ' The body must be fully written and the stream closed before the response is
            ' requested.
            Using requestStream As Stream = Await request.GetRequestStreamAsync()
                requestStream.Write(bytes, 0, bytes.Length)
            End Using
            Using response As WebResponse = Await request.GetResponseAsync()
                Using reader As New StreamReader(response.GetResponseStream())
                    Return Await reader.ReadToEndAsync()
                End Using
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            Return New StreamReader(ex.Response.GetResponseStream()).ReadToEnd()
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
