' Sends a company's vehicle, location and goods codes as a form-encoded POST and turns the JSON
' reply into a return_naver with a status and a response text. One async method does it all: it
' fills the parameter list, sends the request, checks the status code, parses the body and returns
' the result, and any exception gives Nothing.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports MD
Imports Stimulsoft.Report
Imports Microsoft.VisualBasic.FileIO
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Base.Serializing
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web
Imports Xceed.Wpf.Toolkit


Partial Public Class elambar
    Inherits System.Windows.Window

#Region "VahedProgramming"

    Private Async Function CheckDispatchExemptionsAsync(company As checkDispatchExemptionsForCompany) As Task(Of return_naver)
        ' This setting is process-wide, so it also changes the protocols allowed for every other
        ' connection the process makes after this point.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Try
            Dim parameters As New List(Of KeyValuePair(Of String, String))
            parameters.Add(New KeyValuePair(Of String, String)("", ""))
            parameters.Add(New KeyValuePair(Of String, String)("", ""))
            parameters.Add(New KeyValuePair(Of String, String)("", ""))
            parameters.Add(New KeyValuePair(Of String, String)("", ""))
            ' Values are sent in the order they are added to the list, and each is passed through
            ' ToString.
            parameters.Add(New KeyValuePair(Of String, String)("", company.VehicleTypeCode.ToString()))
            parameters.Add(New KeyValuePair(Of String, String)("", company.StateCode.ToString()))
            parameters.Add(New KeyValuePair(Of String, String)("", company.CityCode.ToString()))
            parameters.Add(New KeyValuePair(Of String, String)("", "".ToString()))
            parameters.Add(New KeyValuePair(Of String, String)("", "".ToString()))
            parameters.Add(New KeyValuePair(Of String, String)("", company.VehicleSmartNumber.ToString()))
            parameters.Add(New KeyValuePair(Of String, String)("", company.GoodsTypeId.ToString()))
            Using client As New HttpClient(), request As New HttpRequestMessage(HttpMethod.Post, "")
            request.Headers.Add("", "")
            Dim content As New FormUrlEncodedContent(parameters)
            request.Content = content
            Using response As HttpResponseMessage = Await client.SendAsync(request)
            ' A status code outside the success range throws here, so the caller gets Nothing from
            ' the catch block.
            response.EnsureSuccessStatusCode()
            Dim responseBody As String = Await response.Content.ReadAsStringAsync()
            ' The untyped result is indexed late-bound below.
            Dim json As Object = JsonConvert.DeserializeObject(responseBody)
            Dim result As New return_naver()
            If Not IsNothing(json) Then
                ' If the status field is not numeric, CInt throws, and the call also returns
                ' Nothing.
                result.Status = CInt(json("").ToString())
                result.Response = CStr(json(""))
                Return result
            End If
            End Using
            End Using
        Catch ex As Exception
            Dim errorMessage As String = ex.Message.ToString()
            ' A null parse result also reaches the end of the function, so callers must treat
            ' Nothing as failure.
            Return Nothing
        End Try
    End Function

#End Region

End Class
