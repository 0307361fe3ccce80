' Runs the toolbar actions of the Barnameh_list window on the row selected in datagrid: printing
' through PrintChap, copying a record through Barnameh_form, setting or clearing the
' IDSahamdarBarnameh and NameSahamdarBarnameh pair on a Barnameh row, and opening
' SupportListBarnameh after a time-based code check. Each action reads the selected row either as
' the first cell's text parsed to an ID or as a whole Sp_BarnameListKol_Result item. Failures are
' caught and shown in a message box. Actions that change data save through db, then clear t and
' call BtnFilter_Click to reload the grid.
Imports System.Windows
Imports System.Windows.Controls
Imports MhclassLib

Partial Public Class Barnameh_list
    Inherits Window

    ''' <summary>
    ''' Set only at the end of copysub, after the reopened list window has been closed.
    ''' </summary>
    Dim copyDone As Boolean


    Private Sub PrinthavaleZob_Click(sender As Object, e As RoutedEventArgs)

        Try
            Dim item = datagrid.SelectedItem
            ' The ID comes from the TextBlock of the first selected cell. No selection, a cell
            ' that is not a TextBlock (TryCast gives Nothing) or non-numeric text all throw, so
            ' the Catch shows the print-settings message instead of crashing.
            Dim id As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)

            PrintChap.ZobPrint(id)
        Catch ex As Exception

            PersianMessageBox_Mhclass.Show("خطایی رخ داده است .لطفا چاپ را از گزینه فایل/تنظیمات پرینت ...انجام دهید ", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Error)

        End Try
    End Sub

    Private Sub Printhavalefoolad_Click(sender As Object, e As RoutedEventArgs)

        Try
            Dim item = datagrid.SelectedItem
            Dim id As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)

            ' Uses the same ID extraction and error handling as PrinthavaleZob_Click, but prints
            ' through FooladPrint.
            PrintChap.FooladPrint(id)

        Catch ex As Exception

            PersianMessageBox_Mhclass.Show("خطایی رخ داده است .لطفا چاپ را از گزینه فایل/تنظیمات پرینت ...انجام دهید ", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Error)

        End Try
    End Sub
    Private Sub Printhavaleanbar_Click(sender As Object, e As RoutedEventArgs)

        Try
            Dim item = datagrid.SelectedItem
            Dim id As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)

            ' Uses the same ID extraction and error handling as the other print handlers, but
            ' prints through havaleBargiri.
            PrintChap.havaleBargiri(id)
        Catch ex As Exception

            Dim r As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطایی رخ داده است .لطفا چاپ را از گزینه فایل/تنظیمات پرینت ...انجام دهید ", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Error)

        End Try
    End Sub

    Private Sub copybarnameh_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim item = datagrid.SelectedItem
            Dim id As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)
            ' copysub takes a Long, so the Integer ID widens without loss.
            copysub(id)
        Catch ex As Exception

            Dim r As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطایی رخ داده است .لطفا چاپ را از گزینه فایل/تنظیمات پرینت ...انجام دهید ", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' The steps run in strict sequence because each ShowDialog blocks. The copy form is opened
    ''' first with the source ID in Tag and copystatus set. This window is closed only after that
    ''' form returns. A new list in "insert" mode is then opened, and the refresh runs only after
    ''' the new list closes.
    ''' </summary>
    Protected Sub copysub(id As Long)

        Dim ww As New Barnameh_form

        ww.Tag = id
        ww.copystatus = True
        ww.ShowDialog()
        Me.Close()

        t = Nothing
        Dim senderObj As Object, args As Object
        Dim dw As New Barnameh_list
        dw.Tag = "insert"
        dw.ShowDialog()
        copyDone = True
        t = Nothing
        ' senderObj and args are never assigned, so BtnFilter_Click receives Nothing for both.
        BtnFilter_Click(senderObj, args)
    End Sub

    Private Sub btnDarjSahamdar_Click(sender As Object, e As RoutedEventArgs)

        ' In the "normal" state the action stops before any dialog opens or any data is touched.
        If MainWindow.StateExportImport = "normal" Then
            PersianMessageBox_Mhclass.Show("اين گزينه در حالت غير مدير سيستم قابل دسترسي نمي باشد . لطفا ابتدا در ايكون برنامه،حالت مدير سيستم را انتخاب و مجددا تلاش كنيد. ", "پيغام", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If


        Dim senf As New ReceiveSend_form
        senf.Tag = "BarnamehList"
        senf.ShowDialog()

        ' The picker's result is read from shared members of ReceiveSend_form (CheckOk here,
        ' id_barnameh1 below), not from the senf instance.
        If ReceiveSend_form.CheckOk = False Then
            Exit Sub
        End If
        Dim ReceiverSend_sel As Sp_BarnameListKol_Result

        Try
            ' With no selection this gives Nothing without throwing. The failure then comes later,
            ' when barnamehID is read inside the second Try, and is reported by its MsgBox.
            ReceiverSend_sel = Me.datagrid.SelectedItem

        Catch ex As Exception
            MsgBox(ex.Message.ToString)
            Exit Sub
        End Try

        Try
            Dim R As ReceiverSend = db.ReceiverSend.Where(Function(s) s.ID = CInt(ReceiveSend_form.id_barnameh1)).Select(Function(s) s).FirstOrDefault

            ' The warning is informational only, and the assignment continues after OK.
            If R.enzebati <> "" And IsNothing(R.enzebati) = False Then
                Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("تذکر:" + R.enzebati, "توجه!", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            End If

            txtsahamdarbarname.Text = R.Name + " " + R.Family + " " + R.Hamrah
            ' The text box Tag holds the chosen ID, which is then copied to the Barnameh row, so
            ' the box and the saved row show the same value.
            txtsahamdarbarname.Tag = R.ID

            Dim dtb As Barnameh = db.Barnameh.Where(Function(s) s.ID = ReceiverSend_sel.barnamehID).FirstOrDefault

            dtb.IDSahamdarBarnameh = txtsahamdarbarname.Tag
            dtb.NameSahamdarBarnameh = txtsahamdarbarname.Text

            Dim x As Integer = db.SaveChanges
            Dim g As MessageBoxResult = PersianMessageBox_Mhclass.Show("با موفقیت ذخیره شد", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Info)

            t = Nothing
            Me.BtnFilter_Click(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try

    End Sub

    Private Sub btnDeleteSahamdar_Click(sender As Object, e As RoutedEventArgs)

        Dim ee As Sp_BarnameListKol_Result
        Try
            ee = Me.datagrid.SelectedItem

        Catch ex As Exception
            Dim gb As MsgBoxResult = MsgBox(ex.Message.ToString)
            Exit Sub
        End Try
        Try
            Dim d As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا از حذف صاحب برنامه اطمینان دارید ؟", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.YesNo, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Question)

            ' Nothing is changed or saved unless the user answers Yes.
            If d = MessageBoxResult.Yes Then

                Dim dtb As Barnameh = db.Barnameh.Where(Function(s) s.ID = ee.barnamehID).FirstOrDefault
                ' Both fields are cleared to empty strings, the same pair that
                ' btnDarjSahamdar_Click fills.
                dtb.IDSahamdarBarnameh = ""
                dtb.NameSahamdarBarnameh = ""

                db.SaveChanges()

                Dim g As MessageBoxResult = PersianMessageBox_Mhclass.Show("با موفقیت حذف شد", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Info)

                txtsahamdarbarname.Text = ""
                txtsahamdarbarname.Tag = ""

                t = Nothing
                Me.BtnFilter_Click(sender, e)

            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        End Try

    End Sub

    Private Async Sub btnUpdateKala_Click(sender As Object, e As RoutedEventArgs)


    End Sub

    Private Sub datagrid_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles datagrid.SelectionChanged


    End Sub

    Private Sub EmptyHandler()

    End Sub

    Private Sub sabtnahai_Click(sender As Object, e As RoutedEventArgs)

        Dim nn As New DialogInput
        Dim msg As String = ""

        Dim conf As ConfigApp = db.ConfigApp.FirstOrDefault


        ' The multiplier is the decrypted shbimex value from the first ConfigApp row. If it does
        ' not decrypt to an integer, Convert.ToInt32 throws, and nothing in this method catches
        ' it.
        Dim codeShbImex As Integer = Convert.ToInt32(CodingWindows.Decrypt(conf.shbimex, True))
        ' ax is today's date as an eight-digit yyyyMMdd integer, and bx is the current minute,
        ' from 0 to 59.
        Dim ax = CInt(Date.Now.ToString("yyyyMMdd"))
        Dim bx = Date.Now.Minute


        ' The expected answer is (ax + bx) times the multiplier. For example, with bx = 7 and a
        ' multiplier of 3, the user must enter (ax + 7) * 3. It is computed before the dialog
        ' opens, so the minute used is the one at the time of the click.
        Dim shbghtmafhom As Double = CLng(ax + bx) * codeShbImex

        ' The user is shown only the challenge text ax & "+" & bx, never the multiplier.
        Dim dialogResult = nn.ShowDialog(ax & "+" & bx, msg, "کدامنیتی تایید را وارد نمایید ", "", "شب تایید نشده", msg)
        ' An empty answer ends the action without any error message.
        If msg = "" Then
            Exit Sub
        End If
        Dim b As Long
        If Not Long.TryParse(msg, b) Then
            PersianMessageBox_Mhclass.Show("کدامنیتی نادرست است", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If

        ' A Long answer compared with a Double converts the answer to Double, so only an exact
        ' match passes.
        If shbghtmafhom = b Then
            Try
                Dim item = datagrid.SelectedItem
                Dim id As Integer = CInt(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)

                Dim inn = db.Barnameh.Where(Function(y) y.ID = id).Select(Function(s) s).FirstOrDefault

                Dim Ebtaltozih = ""
                Dim user = ""
                Dim movadian = ""
                Dim movadianEbtal = ""


                ' Each optional field is read in its own Try, so a Nothing value, or a missing
                ' row, becomes "" instead of aborting. Unguarded fields such as saat still throw
                ' into the outer Catch.
                Try
                    Ebtaltozih = inn.Ebtaltozih.ToString

                Catch ex As Exception
                    Ebtaltozih = ""
                End Try
                Try
                    user = inn.kharidarsoorathesab.ToString

                Catch ex As Exception
                    user = ""
                End Try
                Try
                    movadian = inn.movadianResult.ToString

                Catch ex As Exception
                    movadian = ""
                End Try
                Try
                    movadianEbtal = inn.movadianResultEbtal.ToString

                Catch ex As Exception
                    movadianEbtal = ""
                End Try

                Dim ss As New SupportListBarnameh
                ' Fifteen values are passed as one string, separated by "!" in a fixed positional
                ' order, to the support window.
                ss.Tag = inn.ShomareBarnameh.ToString & "!" & inn.TarikhSodoor.ToString & "!" & inn.saat.ToString & "!" & inn.EbtalSystem.ToString & "!" & inn.EbtalSazman.ToString & "!" & Ebtaltozih.ToString & "!" & inn.ebtaltime.ToString & "!" & inn.elambar_sh.ToString & "!" & inn.CodeRahgiriHavale.ToString & "!" & inn.CodeRahgiriBarnameh.ToString & "!" & inn.ID.ToString & "!" & user.ToString & "!" & movadian.ToString & "!" & movadianEbtal.ToString & "!" & inn.SerialBarnameh.ToString
                ss.ShowDialog()

                t = Nothing
                ' The grid is reloaded only after the support window has been closed.
                Me.BtnFilter_Click(sender, e)

            Catch ex As Exception
                MsgBox(ex.Message.ToString)
            End Try


        Else
            PersianMessageBox_Mhclass.Show("کدامنیتی نادرست است", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End If

    End Sub
    Private Async Sub btnEmalVazn_Click(sender As Object, e As RoutedEventArgs)


    End Sub

    Private Sub PrinthavalefooladNew_Click(sender As Object, e As RoutedEventArgs)

        Try
            Dim item = datagrid.SelectedItem
            Dim id As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)

            ' Uses the same ID extraction and error handling as the other print handlers, but
            ' prints through FooladPrintNew.
            PrintChap.FooladPrintNew(id)

        Catch ex As Exception

            Dim r As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطایی رخ داده است .لطفا چاپ را از گزینه فایل/تنظیمات پرینت ...انجام دهید ", ButtonEnum:=PersianMessageBox_Mhclass.MsgMhButton.OK, IconEnum:=PersianMessageBox_Mhclass.MsgMhIcon.Error)

        End Try
    End Sub

End Class
