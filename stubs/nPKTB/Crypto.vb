' Stand-in for PKTB.Crypto of the nPKTB token library (not served by any registry): CMS (PKCS #7)
' signing done with the framework's System.Security.Cryptography.Pkcs.
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates

Namespace PKTB
    Public Class Crypto
        ''' <summary>The text's UTF-16 (Unicode) bytes in Base64.</summary>
        Public Function UnicodeToBase64(text As String) As String
            Return Convert.ToBase64String(System.Text.Encoding.Unicode.GetBytes(text))
        End Function

        ''' <summary>Signs the data given in Base64 with the certificate's private key and returns the
        ''' encoded CMS signed message in Base64; a detached message leaves the data out.</summary>
        Public Function CmsSign(dataBase64 As String, certificate As X509Certificate2, detached As Boolean) As String
            Dim signedCms As New SignedCms(New ContentInfo(Convert.FromBase64String(dataBase64)), detached)
            signedCms.ComputeSignature(New CmsSigner(certificate))
            Return Convert.ToBase64String(signedCms.Encode())
        End Function
    End Class
End Namespace
