Imports System.Data.Entity
Imports System.Net.NetworkInformation
Imports MhClassLib
Imports NobatClient.PresentationLayer.Repositories
Imports System.Net
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports Microsoft.Web.WebView2.Core
Imports Stimulsoft.Base.Serializing

Partial Public Class elambar
    Inherits System.Windows.Window

    Public Function getOneAllocationForCompany(username As String, token As String, User As String, Password As String, AllocationID As String) As Task(Of return_naver)
        ' Posts five form fields to the getOneAllocationForCompany endpoint and resolves to a
        ' return_naver, or to Nothing when the call or parsing fails or the body yields no JSON
        ' value. Task.Run unwraps the async lambda, so callers await a Task(Of return_naver)
        ' directly.
        Return Task(Of return_naver).Run(Async Function()
                                             ' Sets the process-wide protocol flags on every call,
                                             ' so they affect all ServicePointManager-based
                                             ' connections in the process, not just this request.
                                             System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
                                             Try
                                                 Using hcl As New HttpClient()
                                                 ' A Dictionary is used here, while the other two
                                                 ' methods build an ordered list. Every credential
                                                 ' comes from the caller's arguments rather than
                                                 ' being fixed in code.
                                                 Dim dataSigin = New Dictionary(Of String, String)() From {
            {"username", username},
            {"token", token},
            {"User", User},
            {"Password", Password},
            {"AllocationID", AllocationID}
        }
                                                 Dim requestMessage As New HttpRequestMessage(HttpMethod.[Post], "http://api.freight.example/getOneAllocationForCompany") With {
                .Content = New FormUrlEncodedContent(dataSigin)
            }
                                                 ' .Result waits synchronously on this pool thread
                                                 ' for the response. No EnsureSuccessStatusCode
                                                 ' follows, so bodies sent with HTTP error codes are
                                                 ' still parsed and their Status read.
                                                 Using response = hcl.SendAsync(requestMessage).Result
                                                 Dim ResultString = Await response.Content.ReadAsStringAsync
                                                 ' Untyped deserialization gives a JToken, and the
                                                 ' late-bound obj("...") lookups below rely on that.
                                                 ' An empty body deserializes to Nothing and falls
                                                 ' through to the final Return Nothing.
                                                 Dim obj = JsonConvert.DeserializeObject(ResultString)
                                                 Dim ret = New return_naver()
                                                 If Not IsNothing(obj) Then
                                                     Try
                                                         ' A missing or non-numeric Status throws here and is
                                                         ' caught below, so the whole call resolves to
                                                         ' Nothing.
                                                         ret.Status = CInt(obj("Status").ToString())
                                                         Try
                                                             If ret.Status = 200 Then
                                                                 Dim v = obj("Response")
                                                                 ' Only status 200 gets a typed payload. The Replace
                                                                 ' calls turn arrays that were sent as quoted strings
                                                                 ' back into real arrays before deserializing, for
                                                                 ' example {"List":"[1,2]"} becomes {"List":[1,2]}.
                                                                 ret.Response2 = Newtonsoft.Json.JsonConvert.DeserializeObject(Of return_naver_response2)(v.ToString.Replace("""[", "[").Replace("]""", "]"))
                                                             Else
                                                                 ' For any non-200 status the raw Response token is
                                                                 ' stored as is and Response2 stays unset. Callers
                                                                 ' must therefore check Status to know which field is
                                                                 ' filled.
                                                                 ret.Response = obj("Response")
                                                             End If
                                                         Catch ex As Exception
                                                             ' A payload that fails typed deserialization
                                                             ' discards the already-read Status and yields
                                                             ' Nothing.
                                                             Return Nothing
                                                         End Try
                                                         Return ret
                                                     Catch ex As Exception
                                                         Return Nothing
                                                     End Try
                                                 End If
                                                 End Using
                                                 End Using
                                             Catch ex As Exception
                                                 Return Nothing
                                             End Try
                                             ' Reached only when obj is Nothing, that is, when the
                                             ' body yields no JSON value.
                                             Return Nothing
                                         End Function)
    End Function

    'setBarnamehInfoForAllocation
    Public Function setBarnamehInfoForAllocation(AllocationID As Integer, BarnamehNumber As Integer, BarnamehSeries As Integer, BarnamehDate As String, BarnamehTime As String) As Task(Of return_naver)
        ' Sends the bill-of-lading fields for one allocation. Unlike getOneAllocationForCompany,
        ' the four credential fields are fixed in code and only the allocation and Barnameh values
        ' come from parameters.
        Return Task(Of return_naver).Run(Async Function()
                                             System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
                                             Try
                                                 Dim obj
                                                 Dim dataSigin As List(Of KeyValuePair(Of String, String))
                                                 dataSigin = New List(Of KeyValuePair(Of String, String))()
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("username", "USERNAME_PLACEHOLDER"))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("token", "TOKEN_PLACEHOLDER"))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("User", "USER_PLACEHOLDER"))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("Password", "PASSWORD_PLACEHOLDER"))
                                                 ' The integers are sent as their plain ToString
                                                 ' text, for example 12345 becomes "12345". Date and
                                                 ' time strings pass through unchanged, so their
                                                 ' format is whatever the caller supplies.
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("AllocationID", AllocationID.ToString))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("BarnamehNumber", BarnamehNumber.ToString))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("BarnamehSeries", BarnamehSeries.ToString))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("BarnamehDate", BarnamehDate))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("BarnamehTime", BarnamehTime))
                                                 Using hcl As New HttpClient()
                                                 Dim requestMessage As New HttpRequestMessage(HttpMethod.[Post], "http://api.freight.example/setBarnamehInfoForAllocation")
                                                 ' This adds a header literally named ContentType.
                                                 ' The body's actual Content-Type header comes from
                                                 ' FormUrlEncodedContent on the next lines.
                                                 requestMessage.Headers.Add("ContentType", "application/x-www-form-urlencoded") 'application/x-www-form-urlencoded - multipart/form-data
                                                 Dim content = New FormUrlEncodedContent(dataSigin)
                                                 requestMessage.Content = content
                                                 Using response = Await hcl.SendAsync(requestMessage)
                                                 ' Any non-2xx status throws here and is caught
                                                 ' below, so server error bodies are never parsed by
                                                 ' this method.
                                                 response.EnsureSuccessStatusCode()
                                                 Dim ResultString = Await response.Content.ReadAsStringAsync
                                                 obj = JsonConvert.DeserializeObject(ResultString)
                                                 Dim ret = New return_naver()
                                                 If Not IsNothing(obj) Then
                                                     ' Unlike the 200 branch of
                                                     ' getOneAllocationForCompany, Response is always
                                                     ' kept as the raw token whatever the Status. A
                                                     ' missing Status throws and becomes Nothing.
                                                     ret.Status = CInt(obj("Status").ToString())
                                                     ret.Response = obj("Response")
                                                     Return ret
                                                 End If
                                                 End Using
                                                 End Using
                                             Catch ex As Exception
                                                 Return Nothing
                                             End Try
                                             ' Reached only when the body yields no JSON value.
                                             Return Nothing
                                         End Function)
    End Function

    'checkDispatchExemptionsForCompany
    Public Function checkDispatchExemptionsForCompany(Service As Integer, Wagon As String, Country As String) As Task(Of return_naver)
        ' Queries exemptions for a service, wagon and country using the same fixed credential
        ' fields as setBarnamehInfoForAllocation. Results follow the same EnsureSuccessStatusCode
        ' rule: non-2xx replies resolve to Nothing.
        Return Task(Of return_naver).Run(Async Function()
                                             System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
                                             Try
                                                 Dim dataSigin As List(Of KeyValuePair(Of String, String))
                                                 dataSigin = New List(Of KeyValuePair(Of String, String))()
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("username", "USERNAME_PLACEHOLDER"))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("token", "TOKEN_PLACEHOLDER"))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("User", "USER_PLACEHOLDER"))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("Password", "PASSWORD_PLACEHOLDER"))
                                                 ' The Service integer is sent as its ToString text.
                                                 ' Wagon and Country go through unchanged, and a
                                                 ' Nothing value among them is left to
                                                 ' FormUrlEncodedContent.
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("Service", Service.ToString))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("Wagon", Wagon))
                                                 dataSigin.Add(New KeyValuePair(Of String, String)("Country", Country))
                                                 Using hcl As New HttpClient()
                                                 Dim requestMessage As New HttpRequestMessage(HttpMethod.[Post], "http://api.freight.example/checkDispatchExemptionsForCompany")
                                                 requestMessage.Headers.Add("ContentType", "application/x-www-form-urlencoded") 'application/x-www-form-urlencoded - multipart/form-data
                                                 Dim content = New FormUrlEncodedContent(dataSigin)
                                                 requestMessage.Content = content
                                                 Using response = Await hcl.SendAsync(requestMessage)
                                                 response.EnsureSuccessStatusCode()
                                                 Dim ResultString = Await response.Content.ReadAsStringAsync
                                                 Dim obj = JsonConvert.DeserializeObject(ResultString)
                                                 Dim ret = New return_naver()
                                                 If Not IsNothing(obj) Then
                                                     ' A missing or non-numeric Status throws, and the
                                                     ' catch turns the whole result into Nothing.
                                                     ret.Status = CInt(obj("Status").ToString())
                                                     ret.Response = obj("Response")

                                                 End If
                                                 ' Unlike the other two methods, this returns ret
                                                 ' even when obj is Nothing. An empty body therefore
                                                 ' gives a return_naver with default Status and
                                                 ' Response rather than Nothing, and callers cannot
                                                 ' treat Nothing as the only sign of an unusable
                                                 ' reply.
                                                 Return ret
                                                 End Using
                                                 End Using
                                             Catch ex As Exception
                                                 ' Covers network failures, non-2xx statuses and
                                                 ' malformed Status values alike. Callers cannot tell
                                                 ' these cases apart.
                                                 Return Nothing
                                             End Try
                                         End Function)


    End Function
End Class
