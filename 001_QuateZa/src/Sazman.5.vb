' Fetches today's bills of lading for a freighter card number from the remote TRN service and
' flattens each returned record into a five-column DataTable. The function does not throw to its
' caller. It returns the table, which may be empty or only partly filled, together with an error
' string that is empty on success. Service faults are caught from most specific to most general
' and added as text lines, and the Finally block closes or aborts the client.
Imports System.ServiceModel
Imports QuateZa.SazmanService

Partial Public Class Sazman

    ''' <summary>
    ''' دریافت اطلاعات بارنامه های امروز برای محموله های گمرک
    ''' </summary>
    ''' <param name="freihgterCardNumber"></param>
    ''' <returns></returns>
    Public Shared Async Function GetBillOfLadingByFreighterCardNumberInTodayOld(freihgterCardNumber As String) As Task(Of Tuple(Of DataTable, String))
        ' This stays empty unless a Catch block appends to it, so callers can test it for empty to
        ' detect success.
        Dim strError As String = ""
        Dim tblBarname As DataTable
        tblBarname = New DataTable()
        ' The columns have no explicit type, so they default to String. Their names match the
        ' record members read in the loop below.
        Dim colNumberOfFreightersCard As DataColumn = New DataColumn("NumberOfFreightersCard")
        Dim colStatus As DataColumn = New DataColumn("Status")
        Dim colCancelTime As DataColumn = New DataColumn("CancelTime")
        Dim colCancelDescription As DataColumn = New DataColumn("CancelDescription")
        Dim colCancelReason As DataColumn = New DataColumn("CancelReason")
        tblBarname.Columns.Add(colNumberOfFreightersCard)
        tblBarname.Columns.Add(colStatus)
        tblBarname.Columns.Add(colCancelTime)
        tblBarname.Columns.Add(colCancelDescription)
        tblBarname.Columns.Add(colCancelReason)


        Dim client As TRNServiceClient = Nothing
        Try
            LogHelper.WriteLog("GetBillOfLadingByFreighterCardNumberInToday")
            client = New TRNServiceClient(Sazman.binding, Sazman.adress)
            ' Credentials must be set before Open, because WCF makes ClientCredentials read-only
            ' once the channel is open.
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(Sazman.co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(Sazman.co.BarnameOnlinePass, True)
            client.Open()
            ' Declaring this as Array makes each BRinfo an Object, so member access below is
            ' late-bound and a missing member fails at run time.
            Dim BargiriRequest As Array
            BargiriRequest = Await client.GetBillOfLadingByFreighterCardNumberInTodayAsync(freihgterCardNumber)
            Dim RID As Integer = 1
            For Each BRinfo In BargiriRequest
                Dim dtoRow As DataRow = tblBarname.NewRow()
                ' Each field has its own Try, so one failing field gets the placeholder text while
                ' the other fields are still filled.
                Try
                    dtoRow("NumberOfFreightersCard") = Convert.ToString(BRinfo.NumberOfFreightersCard)
                Catch ex As Exception
                    dtoRow("NumberOfFreightersCard") = "ندارد"
                End Try
                Try
                    dtoRow("Status") = Convert.ToString(BRinfo.Status)
                Catch ex As Exception
                    dtoRow("Status") = "ندارد"
                End Try
                Try
                    ' Convert.ToString returns an empty string for Nothing, so a null value gives
                    ' an empty cell, not the placeholder.
                    dtoRow("CancelTime") = Convert.ToString(BRinfo.CancelTime)
                Catch ex As Exception
                    dtoRow("CancelTime") = "ندارد"
                End Try
                Try
                    dtoRow("CancelDescription") = Convert.ToString(BRinfo.CancelDescription)
                Catch ex As Exception
                    dtoRow("CancelDescription") = "ندارد"
                End Try
                Try
                    dtoRow("CancelReason") = Convert.ToString(BRinfo.CancelReason)
                Catch ex As Exception
                    dtoRow("CancelReason") = "ندارد"
                End Try

                RID += 1
                ' A row is added only after all five fields are set.
                tblBarname.Rows.Add(dtoRow)
            Next
        Catch ex1 As FaultException(Of ValidationFault)
            ' Each validation item becomes its own line, formatted as "code : description".
            For Each exc In ex1.Detail.ValidaitonFaultItems
                strError = strError & exc.ErrorCode & " : " & exc.ErrorDescription.ToString & vbCrLf
            Next
        Catch ex2 As FaultException(Of AccessControlFault)
            strError = strError & ex2.Message & vbCrLf
        Catch ex3 As FaultException(Of ServiceInternalFault)
            strError = strError & ex3.Message & vbCrLf
        Catch ex4 As FaultException
            strError = strError & ex4.Message & vbCrLf
        Catch ex As Exception
            ' If an exception stops the loop midway, the rows added so far are still returned
            ' along with the error text.
            strError = strError & ex.Message & vbCrLf
        Finally
            If client IsNot Nothing Then
                Try
                    ' Close throws if the channel is faulted. Abort then tears it down without
                    ' throwing.
                    client.Close()
                Catch
                    client.Abort()
                End Try
            End If
        End Try
        Return Tuple.Create(tblBarname, strError)
    End Function

End Class
