' Another version of the server-time call, kept out of the build: it calls
' an operation (StartNowAsync) that the service proxy does not have and a Date.ToFa that exists
' nowhere. ZamanServer (Sazman.ZamanServer.vb) is built.
Imports System.ServiceModel
Imports QuateZa.SazmanService

Partial Public Class Sazman
    ''' <summary>
    ''' Same credential and error handling as the receipt calls. The result stays "" when the call
    ''' fails.
    ''' </summary>
    Public Shared Async Function StartNowAsync() As Task(Of Tuple(Of String, String))
        Dim msg = ""
        Dim Result = ""
        Dim soap As TRNServiceClient = Nothing
        Try
            Console.WriteLine($"----------------start of StartNowAsync-----------------")
            soap = New TRNServiceClient(binding, adress)
            soap.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            soap.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            soap.Open()
            Dim serverTime = Await soap.StartNowAsync()
            soap.Close()
            Result = serverTime.ToFa
        Catch ex As FaultException(Of ValidationFault)
            ''validation fault 
            Dim validationFault = ex
            For Each validitem As ValidaitonFaultItem In validationFault.Detail.ValidaitonFaultItems
                msg &= validitem.ErrorCode & "" & validitem.ErrorDescription.ToString & "  \n"
            Next

        Catch ex As FaultException(Of AccessControlFault)
            ''AccessControl issues by IP or failed login attemps 
            Dim acessControlFault = ex
            msg &= acessControlFault.Message + " "
        Catch ex As FaultException(Of ServiceInternalFault)
            ''internal service issue
            Dim serviceInternalFault = ex
            msg &= serviceInternalFault.Message + " "
        Catch soapEx As FaultException
            ''Untyped Fault
            Dim exceptionDetails = soapEx
            msg &= exceptionDetails.Message + " "

        Catch ex As Exception
            Dim e = ex
            msg &= e.Message + " "
        Finally
            AbortUnlessClosed(soap)
        End Try
        Return New Tuple(Of String, String)(Result, msg)
    End Function
End Class
