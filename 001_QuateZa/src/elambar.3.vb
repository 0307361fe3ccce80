Imports System.IO
Imports System.Net
Imports System.Text

Partial Public Class elambar
    Inherits System.Windows.Window

    Public Shared Async Function SendSignedRequestAsync(BaseUrl As String, UserName As String, Key As String, Value1 As String, Value2 As String, Secret As String) As Task(Of String)
        ' This sets a process-wide ServicePointManager value, so it affects every later request in
        ' the process, not only this one.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11

        Log("")

        Try
            Dim myuri As Uri = New Uri(BaseUrl)
            Dim myWebRequest As WebRequest = WebRequest.Create(myuri)
            myWebRequest.Method = ""
            myWebRequest.ContentType = ""

            ' The fields are concatenated in the order Secret, Key, Value1, Value2, and changing
            ' that order changes the hash. Secret and Key reach the body only through this hash.
            Dim hashSource As String = Secret.Replace("", "").ToString() & Key.ToString() & Value1.ToString() & Value2.ToString()
            Dim postData As String = "" & UserName.ToString() & "" & Hash_a_String(hashSource) & "" & Value1.ToString() & "" & Value2.ToString() & ""

            Dim postBuffer As Byte() = Encoding.UTF8.GetBytes(postData)
            ' ContentLength must be the UTF-8 byte count rather than the string length, because
            ' non-ASCII characters take several bytes. It has to be set before the request stream
            ' is opened.
            myWebRequest.ContentLength = postBuffer.Length
            Dim reqst As Stream = Await myWebRequest.GetRequestStreamAsync()
            Await reqst.WriteAsync(postBuffer, 0, postBuffer.Length)
            ' Closing the stream completes the body, and the response can only be requested after
            ' that.
            reqst.Close()

            Dim myWebResponse As WebResponse
            Try
                ' GetResponseAsync throws WebException for non-success HTTP statuses, so those are
                ' handled by the Catch below.
                myWebResponse = Await myWebRequest.GetResponseAsync()
            Catch ex1 As WebException
                Using errResponse As WebResponse = ex1.Response
                    Using errReader As StreamReader = New StreamReader(errResponse.GetResponseStream())
                        Dim resp As String = errReader.ReadToEnd().ToString()
                        Return "" & resp
                    End Using
                End Using
            End Try

            Using myWebResponse
                reqst = myWebResponse.GetResponseStream()
                Using reader As StreamReader = New StreamReader(reqst)
                    Dim responseFromServer As String = Await reader.ReadToEndAsync()
                    Return responseFromServer
                End Using
            End Using
        Catch ex As Exception
            ' This also catches a malformed BaseUrl and Nothing arguments, since ToString fails on
            ' those. Callers cannot tell these cases apart.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as SendSignedRequestAsync, with Value3 appended last to both the hash
    ''' input and the body. Unlike that method, it does not call Log, and it uses Secret without
    ''' Replace.
    ''' </summary>
    Public Shared Async Function SendSignedRequestExtraAsync(BaseUrl As String, UserName As String, Key As String, Value1 As String, Value2 As String, Secret As String, Value3 As String) As Task(Of String)
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11

        Try
            Dim myuri As Uri = New Uri(BaseUrl)
            Dim myWebRequest As WebRequest = WebRequest.Create(myuri)
            myWebRequest.Method = ""
            myWebRequest.ContentType = ""

            Dim hashSource As String = Secret & Key.ToString() & Value1.ToString() & Value2.ToString() & Value3.ToString()
            Dim postBuffer As Byte() = Encoding.UTF8.GetBytes("" & UserName.ToString() & "" & Hash_a_String(hashSource) & "" & Value1.ToString() & "" & Value2.ToString() & "" & Value3.ToString() & "")

            myWebRequest.ContentLength = postBuffer.Length
            Dim reqst As Stream = Await myWebRequest.GetRequestStreamAsync()
            Await reqst.WriteAsync(postBuffer, 0, postBuffer.Length)
            reqst.Close()

            Dim myWebResponse As WebResponse
            Try
                myWebResponse = Await myWebRequest.GetResponseAsync()
            Catch ex1 As WebException
                Using errResponse As WebResponse = ex1.Response
                    Using errReader As StreamReader = New StreamReader(errResponse.GetResponseStream())
                        Dim resp As String = errReader.ReadToEnd().ToString()
                        Return "" & resp
                    End Using
                End Using
            End Try

            Using myWebResponse
                reqst = myWebResponse.GetResponseStream()
                Using reader As StreamReader = New StreamReader(reqst)
                    Dim responseFromServer As String = Await reader.ReadToEndAsync()
                    Return responseFromServer
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
