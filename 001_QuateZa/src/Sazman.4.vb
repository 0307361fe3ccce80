' Fetches today's bills of lading for one national code from a WCF service and copies five fields
' of each returned item into a DataTable. The table is returned paired with accumulated error
' text. Faults and other exceptions become lines of that text instead of propagating, so the
' caller may get an empty or partly filled table plus messages. The client is closed in Finally,
' with Abort as the fallback.
Imports System.ServiceModel
Imports QuateZa.SazmanService
Partial Public Class Sazman

    ''' <summary>
    ''' لیست بارنامه های اماده ارسال 
    ''' </summary>
    Public Async Function BarnamehListForSendAsync(codeMelli As String) As Task(Of Tuple(Of DataTable, String))
        Dim nationalCode As String = codeMelli
        Dim ErrorList As String = ""

        ' The columns are given no type, so they default to String and every cell holds text.
        Dim Dt As New DataTable("BarnamehList")
        Dim dc As New DataColumn("ShNobatAz")
        Dim dc2 As New DataColumn("Shamare_Telfon")
        Dim dc3 As New DataColumn("NoorVasileh")
        Dim dc4 As New DataColumn("NoorKala")
        Dim dc5 As New DataColumn("ShBarnameh")
        Dt.Columns.Add(dc)
        Dt.Columns.Add(dc2)
        Dt.Columns.Add(dc3)
        Dt.Columns.Add(dc4)
        Dt.Columns.Add(dc5)
        Dim BarnameonlineClient As SazmanService.TRNServiceClient = Nothing
        Try
            Nt.H("b2/otherPages/Travel.GetBill")
            BarnameonlineClient = New SazmanService.TRNServiceClient(binding, adress)

            BarnameonlineClient.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            BarnameonlineClient.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            BarnameonlineClient.Open()
            ' The result is typed as Array and the items as Object, so the member reads below are
            ' late-bound and are resolved only at run time.
            Dim TreeItemListInfo As Array = Await BarnameonlineClient.GetBillOfLadingByDriverNationalIdInTodayAsync(nationalCode)
            Dim i As Integer = 1
            For Each item As Object In TreeItemListInfo
                Dim row As DataRow = Dt.NewRow
                ' Each field has its own Try: a missing member or a failed read stores the marker
                ' "NullVal" and the row still gets built. A field that is Nothing becomes an empty
                ' string through Convert.ToString, not "NullVal".
                Try
                    row("ShNobatAz") = Convert.ToString(item.ShNobatAz)
                Catch ex As Exception
                    row("ShNobatAz") = "NullVal"
                End Try

                Try
                    row("Shamare_Telfon") = Convert.ToString(item.Shamare_Telfon)
                Catch ex As Exception
                    row("Shamare_Telfon") = "NullVal"
                End Try
                Try
                    row("NoorVasileh") = Convert.ToString(item.NoorVasileh)
                Catch ex As Exception
                    row("NoorVasileh") = "NullVal"
                End Try
                Try
                    row("NoorKala") = Convert.ToString(item.NoorKala)
                Catch ex As Exception
                    row("NoorKala") = "NullVal"
                End Try

                Try
                    row("ShBarnameh") = Convert.ToString(item.ShBarnameh)
                Catch ex As Exception
                    row("ShBarnameh") = "NullVal"
                End Try

                i += 1
                ' Rows added before a later exception stay in the returned table.
                Dt.Rows.Add(row)
            Next
        Catch FaultContractInfo As FaultException(Of ValidationFault)
            ' Each validation item adds one line of the form "code - description".
            For Each ValidaitonFaultItem As ValidaitonFaultItem In FaultContractInfo.Detail.ValidaitonFaultItems
                ErrorList = ErrorList & ValidaitonFaultItem.ErrorCode & " - " & ValidaitonFaultItem.ErrorDescription.ToString() & vbCrLf
            Next
        Catch FaultContractInfo As FaultException(Of AccessControlFault)
            ErrorList = ErrorList + FaultContractInfo.Message & vbCrLf
        Catch FaultContractInfo As FaultException(Of ServiceInternalFault)
            ErrorList = ErrorList + FaultContractInfo.Message & vbCrLf
        Catch FaultContractInfo As FaultException
            ErrorList = ErrorList + FaultContractInfo.Message & vbCrLf
        Catch ex As Exception
            ErrorList = ErrorList + ex.Message & vbCrLf
        Finally
            ' The client is Nothing if construction threw.
            If BarnameonlineClient IsNot Nothing Then
                Try
                    ' Close throws on a faulted channel, so Abort tears it down instead.
                    BarnameonlineClient.Close()
                Catch
                    BarnameonlineClient.Abort()
                End Try
            End If
        End Try
        ' An empty error string means no exception was caught.
        Return New Tuple(Of DataTable, String)(Dt, ErrorList)
    End Function

End Class
