Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' A small replacement of a SOAP service on 127.0.0.1 that turns every request down with a SOAP
''' fault carrying FaultText (HTTP 500). Under Mono only the fault path of a service call can run:
''' its WCF client takes a Task-returning operation for one named with "Async" that returns a Task.
''' </summary>
Public NotInheritable Class SoapReplacement
    Implements IDisposable

    Private ReadOnly listener As New HttpListener
    Public ReadOnly Address As String
    Public FaultText As String = "refused"

    Public Sub New()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Address = "http://127.0.0.1:" & port & "/"
        listener.Prefixes.Add(Address)
        listener.Start()
        listener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    Private Sub Answer(result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
            listener.BeginGetContext(AddressOf Answer, Nothing)
        Catch ex As Exception
            Return
        End Try
        Dim bytes = Encoding.UTF8.GetBytes("<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body><s:Fault>" &
            "<faultcode>s:Server</faultcode><faultstring>" & FaultText & "</faultstring></s:Fault></s:Body></s:Envelope>")
        context.Response.StatusCode = 500
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class
