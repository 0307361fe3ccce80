Imports System.IO
Imports System.Net
Imports System.Text

Partial Public Class elambar
    Inherits System.Windows.Window

    Public Shared Async Function SendSignedRequestAsync(BaseUrl As String, UserName As String, Key As String, Value1 As String, Value2 As String, Secret As String) As Task(Of String)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3

        Log("")

        Try
            Dim myuri As Uri = New Uri(BaseUrl.ToLower())
            Dim myWebRequest As WebRequest = WebRequest.Create(myuri)
            myWebRequest.Method = ""
            myWebRequest.ContentType = ""

            Dim hashSource As String = Secret.Replace("", "").ToString() & Key.ToString() & Value1.ToString() & Value2.ToString()
            Dim postData As String = "" & UserName.ToString() & "" & Hash_a_String(hashSource) & "" & Value1.ToString() & "" & Value2.ToString() & ""

            Dim postBuffer As Byte() = Encoding.UTF8.GetBytes(postData)
            myWebRequest.ContentLength = postBuffer.Length
            Dim reqst As Stream = myWebRequest.GetRequestStream()
            reqst.Write(postBuffer, 0, postBuffer.Length)
            reqst.Close()

            Dim myWebResponse As WebResponse
            Try
                myWebResponse = myWebRequest.GetResponse()
            Catch ex1 As WebException
                Dim resp As String = New StreamReader(ex1.Response.GetResponseStream()).ReadToEnd().ToString()
                Return "" & resp
            End Try

            reqst = myWebResponse.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(reqst)
            Dim responseFromServer As String = reader.ReadToEnd()
            Return responseFromServer
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Async Function SendSignedRequestExtraAsync(BaseUrl As String, UserName As String, Key As String, Value1 As String, Value2 As String, Secret As String, Value3 As String) As Task(Of String)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls Or SecurityProtocolType.Ssl3

        Try
            Dim myuri As Uri = New Uri(BaseUrl.ToLower())
            Dim myWebRequest As WebRequest = WebRequest.Create(myuri)
            myWebRequest.Method = ""
            myWebRequest.ContentType = ""

            Dim hashSource As String = Secret & Key.ToString() & Value1.ToString() & Value2.ToString() & Value3.ToString()
            Dim postBuffer As Byte() = Encoding.UTF8.GetBytes("" & UserName.ToString() & "" & Hash_a_String(hashSource) & "" & Value1.ToString() & "" & Value2.ToString() & "" & Value3.ToString() & "")

            myWebRequest.ContentLength = postBuffer.Length
            Dim reqst As Stream = myWebRequest.GetRequestStream()
            reqst.Write(postBuffer, 0, postBuffer.Length)
            reqst.Close()

            Dim myWebResponse As WebResponse
            Try
                myWebResponse = myWebRequest.GetResponse()
            Catch ex1 As WebException
                Dim resp As String = New StreamReader(ex1.Response.GetResponseStream()).ReadToEnd().ToString()
                Return "" & resp
            End Try

            reqst = myWebResponse.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(reqst)
            Dim responseFromServer As String = reader.ReadToEnd()
            Return responseFromServer
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
