' Sends a trace-code inquiry to the SazmanService WCF service and turns every outcome into text.
' Inquiry_BarnamehTraceCode_client opens a TRNServiceClient using the shared binding and adress
' and credentials decrypted from co. It returns a tuple of the service reply and any error text.
Imports System.Net.Http
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Threading.Tasks
Imports System.Windows
Imports System.Xml.Serialization
Imports QuateZa.SazmanService
Imports Newtonsoft.Json
Imports NobatClient.Class.NobatDehi

Partial Public Class Sazman

    ''' <summary>
    ''' Item1 holds the service reply and Item2 holds the collected error text; the function never
    ''' throws to its caller.
    ''' </summary>
    Public Shared Async Function Inquiry_BarnamehTraceCode_client(ByVal Inquery1 As String, ByVal Inquery2 As String) As Task(Of Tuple(Of String, String))
        Dim Om As String = ""
        Dim OOm As String = ""
        Dim ClientService As TRNServiceClient = Nothing
        Try
            ClientService = New TRNServiceClient(binding, adress)
            ClientService.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            ClientService.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            ClientService.Open()
            Try
                ' CInt throws on non-numeric Inquery1, and the inner handler catches that, so a
                ' bad code ends up in Om rather than in the fault handlers.
                OOm = Await ClientService.Inquiry_BarnamehTraceCodeAsync(CInt(Inquery1), Inquery2)
            Catch ex As Exception
                ' This assignment replaces Om, while the outer handlers append to it with +=.
                Om = PersianDictionary.StrApp(207259) & ex.Message.ToString
            End Try
            ClientService.Close()
        Catch dd As FaultException(Of ValidationFault)
            Dim det As FaultException(Of ValidationFault) = dd
            For Each Item As ValidaitonFaultItem In det.Detail.ValidaitonFaultItems
                Om += Item.ErrorCode & " : " & Item.ErrorDescription.ToString & ""
            Next
        Catch ex As FaultException(Of AccessControlFault)
            Dim det As FaultException(Of AccessControlFault) = ex
            Om += det.Message & ""
        Catch as11 As FaultException(Of ServiceInternalFault)
            Dim det As FaultException(Of ServiceInternalFault) = as11
            Om += det.Message & ""

        Catch drt As FaultException
            Dim det As FaultException = drt
            Om += det.Message & ""

        Catch exc As Exception
            Om += exc.Message & ""
        Finally
            ' This runs on every path, including when the constructor failed and ClientService is
            ' still Nothing.
            AbortUnlessClosed(ClientService)
        End Try
        Return New Tuple(Of String, String)(OOm, Om)
    End Function
End Class
