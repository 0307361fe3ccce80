' Checks a national ID, a company national identifier and a postal code against a remote WCF
' service, and registers receipts with it. Each method builds its own TRNServiceClient from
' binding and adress, sets decrypted user-name credentials, opens it, awaits exactly one
' operation, then closes it and turns the reply into a readable message. Faults and other
' exceptions are caught by type and added to a separate error string instead of being rethrown, so
' callers must check that string as well as the message. Every path ends by passing the client to
' AbortUnlessClosed in the Finally block.
#Region "Imports"

Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Web
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.ServiceModel.Channels
Imports System.Net.Security
Imports System.IO.Compression

#End Region
Partial Public Class Sazman

#Region "Functions"

    ''' <summary>
    ''' Returns (message, errors, success). Item3 is True only when the service reports
    ''' IsSuccessful. If the call throws, the message stays "" and the flag stays False. For
    ''' example, a validation fault with two items gives Item1 = "" and Item2 = "c1 :  d1 , c2 :  d2
    ''' , ".
    ''' </summary>
    Public Shared Async Function EstelamCodeMelli(pCodeMeli As String) As Task(Of Tuple(Of String, String, Boolean))

        Dim err As String = ""
        Dim exm As String = ""
        ' Starts False so that every exception path returns False without setting it again.
        Dim isS As Boolean = False

        Dim res As SazmanService.InquiryResultCnt

        Dim com As SazmanService.TRNServiceClient = Nothing
        Try
            ' A new client is built for each call, so no channel state is shared between
            ' concurrent inquiries.
            com = New SazmanService.TRNServiceClient(binding, adress)
            ' Credentials must be assigned before Open, because WCF makes ClientCredentials
            ' read-only once the channel is opened.
            com.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            com.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            com.Open()
            Dim tempres As New SazmanService.InquiryResultCnt

            ' The client stays open across this await; a failed call leaves it to the Finally below.
            res = Await com.Inquiry_RealPersonAsync(pCodeMeli)

            tempres = res
            ' Close runs only after the await completes normally. When the call faults, control
            ' jumps past this line and the client is left for the Finally block.
            com.Close()

            If tempres.IsSuccessful Then
                isS = True

                exm = exm & "کد ملی از نظر سازمان صحیح است" + vbNewLine

            Else
                isS = False
                exm = exm & "کد ملی از نظر سازمان صحیح نیست" + vbNewLine

            End If
            exm = exm & "توضیحات :" + vbNewLine
            ' In VB a Nothing string compares equal to "", so the <> "" test already skips both
            ' null and empty fields. That is why the WarningDesc and ErrorDesc lines below work
            ' without an IsNothing check.
            If tempres.Name <> "" AndAlso Not IsNothing(tempres.Name) Then exm = exm & "نام : " & tempres.Name & vbNewLine
            If tempres.LastName <> "" AndAlso Not IsNothing(tempres.LastName) Then exm = exm & "نام خانوادگی : " & tempres.LastName & vbNewLine
            If tempres.FullAddress <> "" AndAlso Not IsNothing(tempres.FullAddress) Then exm = exm & tempres.FullAddress & vbNewLine
            If tempres.WarningDesc <> "" Then exm = exm & tempres.WarningDesc & vbNewLine
            If tempres.ErrorDesc <> "" Then exm = exm & tempres.ErrorDesc & vbNewLine

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            ' Each fault item becomes "code :  description , ", so the error string always ends
            ' with a dangling separator.
            Dim faults As SazmanService.ValidaitonFaultItem() = ex.Detail.ValidaitonFaultItems
            For Each item As SazmanService.ValidaitonFaultItem In faults
                err = err & item.ErrorCode & " :  " & item.ErrorDescription.ToString() & " , "
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            err = err & ex.Message & vbNewLine
        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            ' The cast reads the base FaultException.Message, which carries the fault reason text
            ' rather than the detail object.
            err = err & (DirectCast(ex, FaultException)).Message & vbNewLine
        Catch ex As FaultException
            err = err & ex.Message & vbNewLine
        Catch ex As Exception
            err = err & ex.Message & vbNewLine
        Finally
            AbortUnlessClosed(com)
        End Try
        ' Item1 and Item2 can both be non-empty only if an exception follows the message building,
        ' because the message is fully built before the Try ends.
        Return New Tuple(Of String, String, Boolean)(exm, err, isS)

    End Function
    ''' <summary>
    ''' Same result shape and error handling as EstelamCodeMelli, but for a company registration
    ''' number.
    ''' </summary>
    Public Shared Async Function EstelamShenaseMelli(pShenaseMelli As String) As Task(Of Tuple(Of String, String, Boolean))

        Dim err As String = ""
        Dim exm As String = ""
        Dim isS As Boolean = False

        Dim res As SazmanService.InquiryResultCnt

        Dim com As SazmanService.TRNServiceClient = Nothing
        Try
            com = New SazmanService.TRNServiceClient(binding, adress)
            com.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            com.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            com.Open()
            ' Here the reply is used directly with no placeholder instance. Name and LastName are
            ' later shown as company name and company type.
            Dim tempres As SazmanService.InquiryResultCnt

            ' The service's legal-person inquiry is used, so its fields are labelled differently
            ' from the real-person version above.
            res = Await com.Inquiry_LegalPersonAsync(pShenaseMelli)

            tempres = res
            com.Close()

            If tempres.IsSuccessful Then
                isS = True

                exm = exm & "شناسه ملی از نظر سازمان صحیح است" + vbNewLine

            Else
                isS = False
                exm = exm & "شناسه ملی از نظر سازمان صحیح نیست" + vbNewLine

            End If
            exm = exm & "توضیحات :" + vbNewLine
            If tempres.Name <> "" AndAlso Not IsNothing(tempres.Name) Then exm = exm & "نام شرکت : " & tempres.Name & vbNewLine
            If tempres.LastName <> "" AndAlso Not IsNothing(tempres.LastName) Then exm = exm & "نوع شرکت : " & tempres.LastName & vbNewLine
            If tempres.FullAddress <> "" AndAlso Not IsNothing(tempres.FullAddress) Then exm = exm & tempres.FullAddress & vbNewLine
            If tempres.WarningDesc <> "" Then exm = exm & tempres.WarningDesc & vbNewLine
            If tempres.ErrorDesc <> "" Then exm = exm & tempres.ErrorDesc & vbNewLine
        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim faults As SazmanService.ValidaitonFaultItem() = ex.Detail.ValidaitonFaultItems
            For Each item As SazmanService.ValidaitonFaultItem In faults
                err = err & item.ErrorCode & " :  " & item.ErrorDescription.ToString() & " , "
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            err = err & ex.Message & vbNewLine

        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            err = err & (DirectCast(ex, FaultException)).Message & vbNewLine
        Catch ex As FaultException
            err = err & ex.Message & vbNewLine
        Catch ex As Exception
            err = err & ex.Message & vbNewLine
        Finally
            AbortUnlessClosed(com)
        End Try
        Return New Tuple(Of String, String, Boolean)(exm, err, isS)

    End Function

    ''' <summary>
    ''' Unlike the two inquiries above, this one lists the service's descriptions before the name
    ''' and address. It also appends SuccessfulDesc, and the final text has no trailing newline.
    ''' </summary>
    Public Shared Async Function EstelamCodePosti(pPostCode As String, Optional pShenaseMelli As String = Nothing) As Task(Of Tuple(Of String, String, Boolean))

        Dim err As String = ""
        Dim exm As String = ""
        Dim isS As Boolean = False

        Dim res As SazmanService.InquiryResultCnt

        Dim com As SazmanService.TRNServiceClient = Nothing
        Try
            com = New SazmanService.TRNServiceClient(binding, adress)
            com.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            com.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            com.Open()
            Dim tempres As SazmanService.InquiryResultCnt

            res = Await com.Inquiry_PostalCodeAsync(pPostCode)

            tempres = res
            com.Close()

            If tempres.IsSuccessful Then
                isS = True

                exm = exm & "کدپستی از نظر سازمان صحیح است" + vbNewLine
            Else
                isS = False
                exm = exm & "کدپستی از نظر سازمان صحیح نیست" + vbNewLine

            End If
            exm = exm & "توضیحات :" + vbNewLine
            ' SuccessfulDesc is turned into text with ToString and guarded only by a null check,
            ' so an empty value still adds a blank line.
            If Not IsNothing(tempres.SuccessfulDesc) Then exm = exm & tempres.SuccessfulDesc.ToString() & vbNewLine
            If tempres.WarningDesc <> "" Then exm = exm & tempres.WarningDesc & vbNewLine
            If tempres.ErrorDesc <> "" Then exm = exm & tempres.ErrorDesc & vbNewLine
            ' Name and LastName are joined on one line. For example, Name "A", LastName "B" and
            ' FullAddress "X" append "A B", then a newline, then "X". If only LastName is present,
            ' the line starts with a space.
            If tempres.Name <> "" AndAlso Not IsNothing(tempres.Name) Then exm = exm & tempres.Name
            If tempres.LastName <> "" AndAlso Not IsNothing(tempres.LastName) Then exm = exm & " " & tempres.LastName
            If tempres.FullAddress <> "" AndAlso Not IsNothing(tempres.FullAddress) Then exm = exm & vbNewLine & tempres.FullAddress

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim faults As SazmanService.ValidaitonFaultItem() = ex.Detail.ValidaitonFaultItems
            For Each item As SazmanService.ValidaitonFaultItem In faults
                err = err & item.ErrorCode & " :  " & item.ErrorDescription.ToString() & " , "
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            err = err & ex.Message & vbNewLine

        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            err = err & (DirectCast(ex, FaultException)).Message & vbNewLine
        Catch ex As FaultException
            err = err & ex.Message & vbNewLine
        Catch ex As Exception
            err = err & ex.Message & vbNewLine
        Finally
            AbortUnlessClosed(com)
        End Try
        Return New Tuple(Of String, String, Boolean)(exm, err, isS)

    End Function

    ''' <summary>
    ''' Returns (message, errors) without a success flag. A caller can tell success only by Item2
    ''' being "". pReceipts is passed to RegisterReceiptAsync unchanged, so its type is checked only
    ''' at run time.
    ''' </summary>
    Public Shared Async Function RegisterReceipt(pReceipts As Object) As Task(Of Tuple(Of String, String))

        Dim err As String = ""
        Dim exm As String = ""

        Dim com As SazmanService.TRNServiceClient = Nothing
        Try
            com = New SazmanService.TRNServiceClient(binding, adress)
            com.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            com.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            com.Open()
            ' The service answers with a Long, which becomes Item1 as decimal text. For example,
            ' 4521 becomes "4521".
            Dim res As Long = Await com.RegisterReceiptAsync(pReceipts)
            Dim tempres As String = Convert.ToString(res)
            com.Close()
            exm = tempres.ToString()
        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim faults As SazmanService.ValidaitonFaultItem() = ex.Detail.ValidaitonFaultItems
            For Each item As SazmanService.ValidaitonFaultItem In faults
                err = err & item.ErrorCode & " :  " & item.ErrorDescription.ToString() & " , "
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            err = err & ex.Message & vbNewLine

        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            err = err & (DirectCast(ex, FaultException)).Message & vbNewLine
        Catch ex As FaultException
            err = err & ex.Message & vbNewLine
        Catch ex As Exception
            err = err & ex.Message & vbNewLine
        Finally
            ' This runs after both success and failure, so the client is always handed on even
            ' when the Catch blocks swallowed the error.
            AbortUnlessClosed(com)
        End Try
        Return New Tuple(Of String, String)(exm, err)
    End Function
#End Region

End Class
