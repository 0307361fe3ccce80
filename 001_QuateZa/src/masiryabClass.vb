' Serializes a MasiryabViewModel of credentials and two BigInteger values to JSON, sends it to the
' given address, and returns the server's reply text. If the request fails with a WebException,
' the exception message is returned instead. Otherwise the raw body is returned when it parses to
' a non-null JSON value.
Imports System.Net
Imports System.Net.Security
Imports System.Numerics
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Public Class masiryabClass
    Public Shared Function send(address As String, MasiryabViewModel As MasiryabViewModel) As String
        Dim json As String
        Dim request As WebRequest = WebRequest.Create(address)
        request.Method = ""
        request.ContentType = ""
        json = Newtonsoft.Json.JsonConvert.SerializeObject(MasiryabViewModel)
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(json)
        ' ContentLength uses the UTF-8 byte count, not the character count, and must be set before
        ' the request stream is opened.
        request.ContentLength = byteArray.Length
        Dim dataStream As System.IO.Stream = request.GetRequestStream()
        dataStream.Write(byteArray, 0, byteArray.Length)
        dataStream.Close()
        Dim response As WebResponse
        Try
            ' HTTP error statuses arrive here as a WebException.
            response = request.GetResponse()
        Catch ex As WebException
            If ex.Response IsNot Nothing Then
                Using errReader As New System.IO.StreamReader(ex.Response.GetResponseStream())
                    Dim Raeponse As String = errReader.ReadToEnd().ToString()
                End Using
                ex.Response.Close()
            End If
            Return ex.Message.ToString()
        End Try

        dataStream = response.GetResponseStream()
        Dim reader As New System.IO.StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd()
        reader.Close()
        response.Close()
        ' An unparsable body throws here, while a literal JSON null yields Nothing, so an empty
        ' string is returned.
        Dim Masiryabresult = Newtonsoft.Json.JsonConvert.DeserializeObject(responseFromServer)
        If IsNothing(Masiryabresult) = False Then
            Return responseFromServer
        Else
            Return ""
        End If
    End Function
    Public Class MasiryabViewModel
        Public Property username As String
        Public Property password As String
        Public Property MABDA As BigInteger
        Public Property MAGHSAD As BigInteger
    End Class
    Public Function AcceptAllCertificates(
sender As Object,
certification As X509Certificate,
chain As X509Chain,
sslPolicyErrors As SslPolicyErrors) As Boolean

        ' Passes only when certificate validation reported no SSL policy errors.
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function
End Class
