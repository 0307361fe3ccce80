Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' Sends the bills of a date-and-time and number range (Sp_Movadian) to the Moadian tax system
''' through Keysan, one invoice per bill (MovadianFaktor). A sent bill's movadianResult
''' holds "خطا-" and the tax serial number, the form MovadianEbtal reads back; a refused one holds
''' "خطا" and the gateway's description.
''' </summary>
Public Class Movadian
    ''' <summary>
    ''' The one entity context this window uses. It runs Sp_Movadian, reads the CompanyInf and
    ''' ConfigApp rows, and saves each bill's movadianResult.
    ''' </summary>
    Dim tarikh As New QuateZaEntities
    ''' <summary>
    ''' Row i of this table must match item i of t. BtnSend1_Click pairs them by index, so both must
    ''' be filled from the same list in the same order, as BtnShow1_Click does.
    ''' </summary>
    Dim dt As New DataTable("Items")
    ''' <summary>
    ''' The procedure's rows that are left after the ones marked EbtalSazman are dropped. The send
    ''' loop walks this list.
    ''' </summary>
    Dim t As New List(Of Sp_Movadian_Result)

    Private Sub Movadian_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The columns are added here, once. Adding them again on a later load would throw for the
    ''' duplicate names.
    ''' </summary>
    Private Sub Movadian_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        dt.Columns.Add("barnamehID", GetType(Long))
        dt.Columns.Add("ShomareBarname")
        dt.Columns.Add("tarikhsodoor")
        dt.Columns.Add("Saat")
        dt.Columns.Add("Komision", GetType(Decimal))
        dt.Columns.Add("MaliatKomision", GetType(Decimal))
        dt.Columns.Add("movadianResult")
        Dim dpcoll = New Arash.PersianDate(Now)
        ' The default range runs from 31 days before today to today, in Persian calendar dates,
        ' over the whole day from 00:00 to 23:59. The list is then shown at once.
        txtTarikhAz.Text = dpcoll.AddDays(-31).ToString()
        txtTarikhTa.Text = dpcoll.ToString
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"
        BtnShow1_Click(sender, e)
    End Sub

    Private Sub BtnShow1_Click(sender As Object, e As RoutedEventArgs)
        ' As in MovadianEbtal, "*" goes to the procedure for a number bound left empty.
        Dim A As String = If(txtazshomare.Text = "", "*", txtazshomare.Text)
        Dim B As String = If(txttashomare.Text = "", "*", txttashomare.Text)
        Try
            ' GetValueOrDefault makes a null EbtalSazman count as not revoked, so only rows where
            ' it is True are dropped.
            t = tarikh.Sp_Movadian(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, A, B).ToList.
                Where(Function(x) Not x.EbtalSazman.GetValueOrDefault).ToList
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            ' When the query fails, t, dt and the grid keep what they showed before.
            Exit Sub
        End Try
        ' Clear removes the rows but keeps the columns added in Movadian_Loaded.
        dt.Clear()
        For Each item In t
            ' A null commission or commission tax is shown as 0, the same value Faktor sends for
            ' it.
            dt.Rows.Add(item.barnamehID, item.ShomareBarname, item.tarikhsodoor, item.Saat, item.Komision.GetValueOrDefault,
                        item.MaliatKomision.GetValueOrDefault, item.movadianResult)
        Next
        datagrid.ItemsSource = dt.DefaultView
        lbl1.Content = "تعداد: " + dt.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Logs in to the gateway with the company's Moadian account; Nothing when that fails.
    ''' </summary>
    Private Async Function Login() As Task(Of Keysan.AuthenticationModel)
        ' Login takes the first CompanyInf and ConfigApp rows. Keysan's shared address, user name
        ' and password must be set before Keysan.Login is awaited.
        Dim myCompanyInf = tarikh.CompanyInf.FirstOrDefault
        Keysan.Baseurl = tarikh.ConfigApp.FirstOrDefault.keysanServiceAddress
        Keysan.userName = CodingWindows.Decrypt(myCompanyInf.idmovadian, True)
        Keysan.password = CodingWindows.Decrypt(myCompanyInf.passmovadian, True)
        Dim authModel = Await Keysan.Login()
        ' A missing model and an empty token both count as failure. The message is shown here, so
        ' the caller only has to stop.
        If authModel Is Nothing OrElse String.IsNullOrEmpty(authModel.Token) Then
            PersianMessageBox_Mhclass.Show("سرویس مودیان  اختلال دارد . !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return Nothing
        End If
        Return authModel
    End Function

    Private Async Sub BtnSend1_Click(sender As Object, e As RoutedEventArgs)
        If dt.Rows.Count = 0 Then
            PersianMessageBox_Mhclass.Show("داده ای  برای ارسال وجود ندارد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        ' The Finally below restores the cursor on every path out of the Try, including the early
        ' exit when login fails.
        Mouse.OverrideCursor = Cursors.Wait
        Dim ok As Integer = 0
        Dim cr As Integer = 0
        Try
            Dim authModel = Await Login()
            If authModel Is Nothing Then
                Exit Sub
            End If
            ' The cooperation code and the company row are read once and reused for every invoice
            ' in the loop.
            Dim cooperationCode As String = CodingWindows.Decrypt(tarikh.ConfigApp.FirstOrDefault.keysanCooperationCode, True)
            Dim myCompanyIn = tarikh.CompanyInf.FirstOrDefault
            ' Each bill is sent as its own request. A refusal or exception on one bill is
            ' recorded, and the loop goes on to the next.
            For i = 0 To t.Count - 1
                Dim item = t(i)
                Dim row = dt.Rows(i)
                ' A bill already taken by the tax system is not sent twice.
                If Convert.ToString(row("movadianResult")).Contains("خطا-") Then
                    Continue For
                End If
                Dim result As String
                Try
                    ' Each call carries a list holding one invoice, so only res(0) is read.
                    Dim res = Await Keysan.SendInvoice(authModel.Token, New List(Of Keysan.Invoice) From {Faktor(item, cooperationCode, myCompanyIn)}, "", "")
                    If res Is Nothing OrElse res.Count = 0 Then
                        result = "خطا در  دریافت داده از مودیان."
                    ElseIf Not String.IsNullOrEmpty(res(0).TaxSerialNumber) Then
                        result = "خطا-" & res(0).TaxSerialNumber
                    Else
                        result = "خطا" & res(0).Description
                    End If
                Catch ex As Exception
                    ' An exception while sending is stored like a refusal, with the plain "خطا"
                    ' prefix. The bill will be sent again on a later click.
                    result = "خطا" & ex.Message
                End Try
                Dim id As Long = item.barnamehID
                ' The result is saved once per bill, so results already written stay in the
                ' database even if a later bill fails.
                tarikh.Barnameh.Where(Function(s) s.ID = id).FirstOrDefault.movadianResult = result
                tarikh.SaveChanges()
                row("movadianResult") = result
                ' Only a result with the hyphen counts as sent. Refusals, empty answers and
                ' exceptions all count as errors.
                If result.StartsWith("خطا-") Then
                    ok += 1
                Else
                    cr += 1
                End If
            Next
        Finally
            Mouse.OverrideCursor = Nothing
        End Try
        ' The total counts every row, including those skipped because they were already sent.
        ' Example: with 10 rows, 3 sent earlier, 5 accepted and 2 refused, the message shows 10, 5
        ' and 2.
        Dim mm As String = "تعداد کل: " & dt.Rows.Count.ToString & vbCrLf
        mm = mm + "تعداد ارسال شده: " & ok.ToString & vbCrLf
        mm = mm + "تعدادفاکتور باخطا: " & cr.ToString & vbCrLf
        PersianMessageBox_Mhclass.Show(mm, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.None)
    End Sub
End Class
