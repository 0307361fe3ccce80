' Registers receipts with a remote SOAP service through a WCF client and deletes them by id. Both
' methods follow the same sequence: build a client from the shared binding and address, set the
' decrypted user name and password, open it, make one call, then close it. No exception escapes
' either method. Each caught error's text is appended to a message string, and a tuple of result
' and message is returned, so callers must check the message as well as the result.
Imports System.ServiceModel
Imports QuateZa.SazmanService

Partial Public Class Sazman

    Public Shared Async Function Addfish(ByVal receipt As Receipt) As Task(Of Tuple(Of String, String))
        Dim msg = ""
        Dim Result = ""
        Dim soap As TRNServiceClient = Nothing
        Try
            Console.WriteLine($"----------------start of SavePayAsync-----------------")
            soap = New TRNServiceClient(binding, adress)
            ' Credentials must be set before Open, because WCF client credentials cannot be
            ' changed once the channel is opened.
            soap.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            soap.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            soap.Open()
            ' The service's returned id is turned into a string here; if any step throws, Result
            ' stays the empty string.
            Dim receiptId As String = Convert.ToString(Await soap.RegisterReceiptAsync(receipt))
            soap.Close()
            Result = receiptId.ToString()
        Catch ex As FaultException(Of ValidationFault)
            ''validation fault 
            Dim validationFault = ex
            ' The typed fault catches must stay ahead of the plain FaultException and Exception
            ' catches, or those broader handlers would take the typed faults first.
            For Each validitem As ValidaitonFaultItem In validationFault.Detail.ValidaitonFaultItems
                ' Code and description are joined with no separator, and in Visual Basic "\n" is
                ' two literal characters, not a line break.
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
            ' This runs on success and failure alike, and soap is still Nothing if the constructor
            ' threw.
            AbortUnlessClosed(soap)
        End Try

        Return New Tuple(Of String, String)(Result, msg)
    End Function
    Public Shared Async Function deletefish(ByVal receiptId As Long) As Task(Of Tuple(Of Boolean, String))
        Dim msg = ""
        Dim Result = False
        Dim soap As TRNServiceClient = Nothing
        Try
            Console.WriteLine($"----------------start of DeletePayAsync-----------------")
            soap = New TRNServiceClient(binding, adress)
            soap.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            soap.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            soap.Open()
            ' A failure leaves Result False, the same value as a service-side refusal, so only a
            ' non-empty msg tells the two apart.
            Result = Await soap.DeleteReceiptByIDAsync(receiptId)
            soap.Close()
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
        Return New Tuple(Of Boolean, String)(Result, msg)
    End Function
End Class
