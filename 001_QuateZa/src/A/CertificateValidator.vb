' Registers a process-wide callback for ServicePointManager connections that accepts a server
' certificate only when no SSL policy errors were reported; Initialize creates the instance that
' installs it.
Imports QuateZa
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Namespace Global.A
Friend Class CertificateValidator
    Private Shared instance As CertificateValidator
    Private Sub New()
        ' Assigning the shared callback affects later requests across the process, and each new
        ' instance replaces the previous registration.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate
    End Sub
    Public Function ValidateServerCertificate(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean
        ' Any name, chain or availability error returns false, failing the handshake.
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function
    Public Shared Sub Initialize(host As String)
        instance = New CertificateValidator()
    End Sub
End Class
End Namespace
