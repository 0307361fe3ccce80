' Two shared async methods query a WCF service and return their results as text rather than
' throwing. Each one builds a client from the shared binding and address and sets decrypted user
' name and password credentials. It then opens the client, awaits a single call and closes it. A
' Finally block passes the client to AbortUnlessClosed. Service faults and other exceptions are
' turned into an error string that is returned next to the result, so callers must check that
' string instead of catching.
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Partial Public Class Sazman
#Region "Bime Online"
    ''' <summary>
    ''' Returns (formatted details, accumulated error text, end-date value). When the service
    ''' reports an ErrorDescription, only the error text is filled and the other two stay empty.
    ''' </summary>
    Public Shared Async Function SeSehatSanjiBime(InsuranceCompany As String, BarnameOnlineNameCode As String) As Task(Of Tuple(Of String, String, String))
        Dim msg01 As String = ""
        Dim st As String = ""
        Dim shmarandeposshperio As String = ""
        Dim doneTasefi As Boolean = False
        Dim trnServiceClient As SazmanService.TRNServiceClient = Nothing
        Try
            Log(StringTable.GetString(4452))
            ' Credentials are assigned before Open because WCF makes ClientCredentials read-only
            ' once the channel is open.
            trnServiceClient = New SazmanService.TRNServiceClient(CType(binding, Binding), adress)
            trnServiceClient.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            trnServiceClient.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            trnServiceClient.Open()
            Dim insCompany As SazmanService.InsuranceCompanyEnum
            ' VB converts the string to the enum as a number, so it must hold a member's numeric
            ' value. Other text throws and ends up in the general Catch as a message.
            insCompany = CType(InsuranceCompany, SazmanService.InsuranceCompanyEnum)

            Dim PlcIns = Await trnServiceClient.Inquiry_InsuranceAsync(insCompany, BarnameOnlineNameCode)
            ' Closing here, right after the await, leaves AbortUnlessClosed to clean up only when
            ' something failed before this point.
            trnServiceClient.Close()

            ' VB string comparison treats Nothing as equal to an empty string, so a null
            ' ErrorDescription is also taken as success.
            If PlcIns.ErrorDescription <> "" Then
                msg01 = msg01 + PlcIns.ErrorDescription
            Else

                ' Header lines go first, and each field line after them ends with the same
                ' separator string.
                st = st + StringTable.GetString(205152)
                st = st + StringTable.GetString(205217)
                st = st + StringTable.GetString(205288)
                st = st + StringTable.GetString(205152)
                ' Each field has its own Try, so an exception on one field drops only that line
                ' and keeps building the rest.
                Try
                    st = st + StringTable.GetString(205313) + PlcIns.CmpNam + StringTable.GetString(17628)
                Catch ex As Exception
                End Try
                Try
                    st = st + StringTable.GetString(196560) + PlcIns.PlcyDoc + StringTable.GetString(17628)
                Catch ex As Exception
                End Try
                Try
                    st = st + StringTable.GetString(205346) + PlcIns.SttDte + StringTable.GetString(17628)
                Catch ex As Exception
                End Try
                Try
                    st = st + StringTable.GetString(205393) + PlcIns.EndDte + StringTable.GetString(17628)
                Catch ex As Exception
                End Try
                Try
                    ' The raw EndDte is returned separately from the formatted text. If reading it
                    ' throws, a fixed table string is used instead.
                    shmarandeposshperio = PlcIns.EndDte
                Catch ex As Exception
                    shmarandeposshperio = StringTable.GetString(39537)
                End Try
                Try
                    st = st + StringTable.GetString(205442) + PlcIns.Nam + StringTable.GetString(17628)
                Catch ex As Exception
                End Try
                Try
                    st = st + StringTable.GetString(199677) + PlcIns.NtlCod + StringTable.GetString(17628)
                Catch ex As Exception
                End Try
                Try
                    st = st + StringTable.GetString(205475) + PlcIns.UnqCod + StringTable.GetString(17628)
                Catch ex As Exception
                End Try

            End If

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim faultex As FaultException(Of SazmanService.ValidationFault) = ex
            Dim item() As SazmanService.ValidaitonFaultItem = faultex.Detail.ValidaitonFaultItems
            ' Each validation item adds one entry of error code, separator, description and
            ' terminator, in array order.
            For i As Integer = 0 To item.Length - 1
                Dim perror As SazmanService.ValidaitonFaultItem = item(i)
                msg01 += perror.ErrorCode & StringTable.GetString(198342) & perror.ErrorDescription.ToString() & StringTable.GetString(199123)
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            Dim faultex As FaultException(Of SazmanService.AccessControlFault) = ex
            ' Catch clauses are tried in order, and FaultException(Of T) derives from
            ' FaultException. The typed handlers must therefore stay above the plain
            ' FaultException and Exception handlers.
            msg01 += faultex.Message & StringTable.GetString(17628)
        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            Dim faultex As FaultException(Of SazmanService.ServiceInternalFault) = ex
            msg01 += faultex.Message & StringTable.GetString(17628)
        Catch ex As FaultException
            Dim faultex As FaultException = ex
            msg01 += faultex.Message & StringTable.GetString(17628)
        Catch ex As Exception
            msg01 += ex.Message & StringTable.GetString(17628)
        Finally
            ' If the constructor failed, trnServiceClient is still Nothing when it is passed here.
            AbortUnlessClosed(trnServiceClient)
        End Try

        Return New Tuple(Of String, String, String)(st, msg01, shmarandeposshperio)
    End Function

    ''' <summary>
    ''' Returns (status text, error text). A status other than 1 or 0 leaves the status text empty
    ''' without adding any error.
    ''' </summary>
    Public Shared Async Function status_complany() As Task(Of Tuple(Of String, String))
        Dim msg01 As String = ""
        Dim shmarandeposshbody As String = ""
        Dim doneTasefi As Boolean = False
        Dim trnServiceClient As SazmanService.TRNServiceClient = Nothing
        Try
            Log(StringTable.GetString(4452))
            trnServiceClient = New SazmanService.TRNServiceClient(CType(binding, Binding), adress)
            trnServiceClient.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            trnServiceClient.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            trnServiceClient.Open()
            ' The same open, await, close sequence as the insurance inquiry, with no arguments
            ' sent.
            Dim PlcIns = Await trnServiceClient.GetCompanyStatusAsync
            ':::::::::::::::::::::::::::::::::::::::::::::::::
            trnServiceClient.Close()
            ':::::::::::::::::::::::::::::::::::::::::::::::::
            If PlcIns = 1 Then
                shmarandeposshbody = StringTable.GetString(205544)
            End If
            If PlcIns = 0 Then
                shmarandeposshbody = StringTable.GetString(205607)
            End If

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim faultex As FaultException(Of SazmanService.ValidationFault) = ex
            Dim item() As SazmanService.ValidaitonFaultItem = faultex.Detail.ValidaitonFaultItems
            For i As Integer = 0 To item.Length - 1
                Dim perror As SazmanService.ValidaitonFaultItem = item(i)
                msg01 += perror.ErrorCode & StringTable.GetString(198342) & perror.ErrorDescription.ToString() & StringTable.GetString(199123)
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            Dim faultex As FaultException(Of SazmanService.AccessControlFault) = ex
            msg01 += faultex.Message & StringTable.GetString(17628)
        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            Dim faultex As FaultException(Of SazmanService.ServiceInternalFault) = ex
            msg01 += faultex.Message & StringTable.GetString(17628)
        Catch ex As FaultException
            Dim faultex As FaultException = ex
            msg01 += faultex.Message & StringTable.GetString(17628)
        Catch ex As Exception

            ' The inner exception's message is preferred when present, and it gets a different
            ' suffix from the outer message.
            If ex.InnerException IsNot Nothing AndAlso Not IsNothing(ex.InnerException.Message) Then
                msg01 += ex.InnerException.Message & StringTable.GetString(205676)
            Else
                msg01 += ex.Message & StringTable.GetString(17628)
            End If
        Finally
            AbortUnlessClosed(trnServiceClient)
        End Try
        Return New Tuple(Of String, String)(shmarandeposshbody, msg01)
    End Function

#End Region

End Class
