' Lists records in a grid filtered by the form's code, date and validity boxes, and opens dialogs
' to create, edit, print, delete or run ebtalkon on the selected row. The constructor builds the
' entity context db and stores the instance in form_refresh; the Loaded event then fills the grid
' and combos through LoadingData. Each grid refresh goes through setting_grid, which calls the
' Sp_BarnameListKol procedure with the current filter texts. Search, new and delete re-query
' afterwards, and the inquiry re-queries when it succeeds. The inquiry handler keeps its running
' task in t, so a second click waits on that task instead of starting another.
Imports System.Data.Entity
Imports MhclassLib
Imports System.ServiceModel
Imports Newtonsoft.Json
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class Barnameh_list
    Inherits Window

#Region "initial"
    Dim adptr_barname As DBQuateZaDataSetTableAdapters.Sp_BarnameHKol_GetTableAdapter
    Dim datatabel_barname As DBQuateZaDataSet.Sp_BarnameHKol_GetDataTable
    ''' <summary>
    ''' Shared across every instance of the form. The inquiry task blanks it at start, and a click
    ''' that arrives while an inquiry is running fills it with the current time if it is still
    ''' blank, then shows it.
    ''' </summary>
    Public Shared test As String = ""
    ''' <summary>
    ''' These are the arguments that EbtalCountdown and EbtalAuto pass to ebtalkon, instead of
    ''' reading the grid selection.
    ''' </summary>
    Dim OCode As String, Oserial As String, Oid As Long, Oc As Boolean


#End Region

#Region "Refresh"
    ''' <summary>
    ''' The constructor sets this to the newest instance, so opening a second list window overwrites
    ''' the reference to the first.
    ''' </summary>
    Public Shared form_refresh As QuateZa.Barnameh_list = Nothing
#End Region

#Region "Form"
    ''' <summary>
    ''' The grid is not filled here but on Loaded. The Try keeps a failure in building the context,
    ''' focusing or playing the voice prompt from escaping the constructor: it is shown and logged
    ''' instead.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Try
            db = New DBQuateZaEntities(Sql.ConStrEntity)
            adptr_barname = New DBQuateZaDataSetTableAdapters.Sp_BarnameHKol_GetTableAdapter
            datatabel_barname = New DBQuateZaDataSet.Sp_BarnameHKol_GetDataTable
            form_refresh = Me
            Me.txtb_code.Focus()
            If Tanzim.chkb_usevoice.IsChecked = True Then PublicClass.Playvoice(Mymessage("LoadinG", 1))
        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub

    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        LoadingData()
    End Sub
#End Region

    ''' <summary>
    ''' setting_grid runs before setting_combo adds the three validity items, so the first query
    ''' uses whatever cmb_etebar held before they were added.
    ''' </summary>
    Private Sub LoadingData()
        Try
            setting_grid()
            setting_combo()
        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub

#Region "setting"
    ''' <summary>
    ''' The validity items are appended in this order, so index 2 starts the form on the last one.
    ''' Calling this again would append a second set.
    ''' </summary>
    Private Sub setting_combo()
        Try
            tb2_combob.ItemsSource = Stim_Dic_Haml
            tb2_combob.SelectedIndex = 0

            cmb_etebar.Items.Add("فاقد اعتبار")
            cmb_etebar.Items.Add("دارای اعتبار")
            cmb_etebar.Items.Add("همه")
            cmb_etebar.SelectedIndex = 2
        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub

#End Region

#Region "Key up"
    ''' <summary>
    ''' The sender must be a TextBox, because any other sender fails the cast and lands in the
    ''' Catch. Enter or F3 calls btn_find_Click only when the box has text, but the key is marked
    ''' handled either way. Ctrl+E and Ctrl+Escape are swallowed with no action, Ctrl+N opens a new
    ''' record, and Ctrl+F takes the show-button path.
    ''' </summary>
    Private Sub tb_KeyDown(sender As Object, e As KeyEventArgs)
        Try
            Dim tb As TextBox = CType(sender, TextBox)
            Select Case e.Key
                Case Key.Enter, Key.F3
                    If tb.Text <> "" Then btn_find_Click(Nothing, Nothing)
                    e.Handled = True

                Case Key.E, Key.Escape
                    ' The And of the modifier flags is nonzero whenever Control is among the held
                    ' keys, and VB treats nonzero as True. So Ctrl+Shift+E also matches.
                    If (Keyboard.Modifiers And ModifierKeys.Control) Then
                        e.Handled = True
                    End If
                Case Key.N
                    If (Keyboard.Modifiers And ModifierKeys.Control) Then
                        btn_newBarname_Click(Nothing, Nothing)
                        e.Handled = True
                    End If
                Case Key.F
                    If (Keyboard.Modifiers And ModifierKeys.Control) Then
                        e.Handled = True
                        btn_show_Click(sender, New RoutedEventArgs(Button.ClickEvent))
                    End If

            End Select
        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub
#End Region

#Region "grid function "
    ''' <summary>
    ''' Each date box text passes through dateSh2m2 in the order bar_ta, bar_as, vroodTa, vroodAz.
    ''' These, the code box, the combo's selected item and the record-code box go to
    ''' Sp_BarnameListKol. The grid binds directly to that result, so if the call throws,
    ''' ItemsSource is not reassigned and the previous rows stay.
    ''' </summary>
    Private Sub setting_grid()
        Try

            datagrid.ItemsSource = db.Sp_BarnameListKol(Me.txtb_code.Text, dateSh2m2(Me.txtb_bar_ta.Text), dateSh2m2(Me.txtb_bar_as.Text), dateSh2m2(Me.txtb_vroodTa.Text), dateSh2m2(Me.txtb_vroodAz.Text), cmb_etebar.SelectedItem, txtb_code_barname_txt.Text)

        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub
#End Region

#Region "search button and function"
    ''' <summary>
    ''' Ctrl+F in tb_KeyDown also reaches this handler. Focus moves to the record-code box after the
    ''' grid refreshes.
    ''' </summary>
    Private Sub btn_show_Click(sender As Object, e As RoutedEventArgs)
        search()
        txtb_code_barname_txt.Focus()
    End Sub
    ''' <summary>
    ''' Each date box is copied into its _txt companion through dateSh2m2 only when it is non-empty;
    ''' a blank box simply clears its companion. setting_grid still reads the original boxes, not
    ''' the companions.
    ''' </summary>
    Private Sub search()
        Try
            'می توانید ابتدا تاریخ را به غلط وارد کنید و سپس با کلیک بر روی دکمه جستجو تاریخ اصلاح خواهد شد

            If txtb_bar_ta.Text <> "" Then txtb_bar_ta_txt.Text = dateSh2m2(txtb_bar_ta.Text) Else txtb_bar_ta_txt.Text = ""
            If txtb_bar_as.Text <> "" Then txtb_bar_as_txt.Text = dateSh2m2(txtb_bar_as.Text) Else txtb_bar_as_txt.Text = ""
            If txtb_vroodTa.Text <> "" Then txtb_vroodTa_txt.Text = dateSh2m2(txtb_vroodTa.Text) Else txtb_vroodTa_txt.Text = ""
            If txtb_vroodAz.Text <> "" Then txtb_vroodAz_txt.Text = dateSh2m2(txtb_vroodAz.Text) Else txtb_vroodAz_txt.Text = ""

            setting_grid()

            ' Keeps the selection in view if one survived the rebind.
            If datagrid.SelectedItem IsNot Nothing Then datagrid.ScrollIntoView(datagrid.SelectedItem)
        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub
#End Region

#Region "grid"


#End Region


#Region "click on grid btn"
    ''' <summary>
    ''' sender and e are ignored, so the double-click and row-button handlers can route here with
    ''' any arguments. Only a True DialogResult puts the dialog's kol_factor back as the selection,
    ''' and the grid is not re-queried afterwards.
    ''' </summary>
    Private Sub btn_edit_Click(sender As Object, e As RoutedEventArgs)
        Try
            If datagrid.SelectedItem IsNot Nothing Then

                Dim win As New barnameh_maker(CType(Me.datagrid.SelectedItem, Sp_BarnameListKol_Result).barnamehID, Same_Factor:=CType(Me.datagrid.SelectedItem, Sp_BarnameListKol_Result))
                win.ShowActivated = True
                win.ShowDialog()
                If win.DialogResult = True Then datagrid.SelectedItem = win.kol_factor
            End If

        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub
    Private Sub BtnEditItem_Click(btn As Button, e As RoutedEventArgs)
        btn_edit_Click(btn, e)
    End Sub

    Private Sub btn_edit_dblclick(sender As Object, e As MouseButtonEventArgs)
        btn_edit_Click(Nothing, Nothing)
    End Sub
    Private Sub BtnPrintSend2PelakItem_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' The delete runs only on a Yes answer, followed by search so the removed row leaves the grid.
    ''' With no selection, the cast yields Nothing and reading barnamehID throws into the Catch.
    ''' </summary>
    Private Sub BtnStoreX_Click(sender As Object, e As RoutedEventArgs)
        Try
            If Tanzim.chkb_usevoice.IsChecked = True Then PublicClass.Playvoice("deletinG")
            Select Case PersianMessageBox.Show("آیا مدارک و اطلاعات شناسنامه  و فاکتور حذف گردد؟")
                Case MsgBoxResult.Yes

                    db.DeleteBarname_quateZa(CType(Me.datagrid.SelectedItem, Sp_BarnameListKol_Result).barnamehID)
                    search()

            End Select

        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With Rb_Auto_Send checked, the button only stops taking hits. Otherwise, for a row whose
    ''' Oserial is not blank, the icon swaps, the button disables, and lblText asks for confirmation
    ''' naming that serial. CheckInternetSpeedTaskDialogAsync then decides what happens: -2 raises
    ''' an error, 1 runs ebtalkon with the row's late-bound Ocode, Oserial, Oid and Oc, and any
    ''' other value skips it.
    ''' </summary>
    Private Async Sub btn_ebtalkon_Click(sender As Object, e As RoutedEventArgs)
        Try


            If Tanzim.Rb_Auto_Send.IsChecked = True Then
                Me.btnEbtal.IsHitTestVisible = False

            Else
                If Not String.IsNullOrWhiteSpace(Me.datagrid.SelectedItem.Oserial) Then
                    Me.imgEbtal.Source = PublicVariable.deleteicon2
                    Me.btnEbtal.IsEnabled = False

                    Me.lblText.Content = "آیا با ابطال بارنامه با شناسه  " + Me.datagrid.SelectedItem.Oserial + " موافقت دارید؟"
                    Dim Result_new = Await CheckInternetSpeedTaskDialogAsync()
                    If Result_new = -2 Then Throw New Exception("خطا در ایجاد تصویر")
                    If Result_new = 1 Then
                        Await ebtalkon(Me.datagrid.SelectedItem.Ocode, Me.datagrid.SelectedItem.Oserial, Me.datagrid.SelectedItem.Oid, Me.datagrid.SelectedItem.Oc)

                    End If
                    ' The re-enable goes through PublicVariable.form_refresh and is skipped if
                    ' anything above threw.
                    PublicVariable.form_refresh.btnEbtal.IsEnabled = True
                End If
            End If
        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub
    Dim ebtal As New Stopwatch

    ''' <summary>
    ''' Waits 200 ms and then awaits post_cancelX with the four values. An exception from
    ''' post_cancelX propagates to the caller awaiting ebtalkon.
    ''' </summary>
    Public Async Function ebtalkon(Acode As String, Aserial As String, Aid As String, Aoc As Boolean) As Task

        Await Task.Delay(200)

        'منتظر تکمیل  عملغات
        Dim result = Await post_cancelX(Acode, Aserial, Aid, Aoc)


    End Function

    ''' <summary>
    ''' Each call parses lblCounter with CInt and lowers it by one; the call that reaches "0" runs
    ''' ebtalkon. For example, starting from 3, the third call fires it and a fourth call would show
    ''' -1.
    ''' </summary>
    Private Async Sub EbtalCountdown()
        lblCounter.Content = (CInt(lblCounter.Content) - 1).ToString
        If lblCounter.Content = "0" Then
            Await ebtalkon(OCode, Oserial, Oid, Oc)
        End If
    End Sub

    Private Async Sub EbtalAuto()
        Await ebtalkon(OCode, Oserial, Oid, Oc)
    End Sub

    Private Sub BtnPrintReceiptItem_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub BtnPrintShenaseItem_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' The export uses the raw date box texts and the validity choice, not the grid selection, so
    ''' it works with no row selected.
    ''' </summary>
    Private Sub BtnPrintFactorFactorItem_Click(sender As Object, e As RoutedEventArgs)


        exp_excel_barnameList_waybill(txtb_bar_ta.Text, txtb_bar_as.Text, txtb_vroodTa.Text, txtb_vroodAz.Text, cmb_etebar.SelectedItem)

    End Sub
    ''' <summary>
    ''' Does nothing without a selection. Otherwise it shows rpt_print_factor.mrt modally for the
    ''' selected barnamehID.
    ''' </summary>
    Private Sub BtnPrintFactorItem_Click(sender As Object, e As RoutedEventArgs)
        If datagrid.SelectedItem Is Nothing Then Exit Sub
        Dim win As New ShowReport

        win.ShowDialog("report\rpt_print_factor.mrt", CType(Me.datagrid.SelectedItem, Sp_BarnameListKol_Result).barnamehID)
        win = Nothing

    End Sub

    ''' <summary>
    ''' Uses the same guard as the factor print, but btn_back is made visible before
    ''' rptPrint_all.mrt opens.
    ''' </summary>
    Private Sub BtnPrintAllItem_Click(sender As Object, e As RoutedEventArgs)
        If datagrid.SelectedItem Is Nothing Then Exit Sub

        Dim win As New ShowReport
        win.btn_back.Visibility = Visibility.Visible
        win.ShowDialogVisibility("report\rptPrint_all.mrt", CType(Me.datagrid.SelectedItem, Sp_BarnameListKol_Result).barnamehID)

        win = Nothing

    End Sub


#End Region


#Region "newbarnameh"
    ''' <summary>
    ''' search runs after the dialog closes regardless of how it was closed, so a record saved there
    ''' appears at once.
    ''' </summary>
    Private Sub btn_newBarname_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim win_barname As New barnameh_maker
            win_barname.ShowDialog()
            search()
        Catch ex As Exception
            PersianMessageBox.Show(ex.Message)
            Allcogs.Logsave(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Only takes focus and clears the grid selection; no query is sent.
    ''' </summary>
    Private Sub Refresh_Click(sender As Object, e As RoutedEventArgs)
        datagrid.Focus()
        datagrid.UnselectAllCells()
        datagrid.UnselectAll()
    End Sub

    ''' <summary>
    ''' Resets Ocolorc on the row selected at call time; the selitem argument is not used.
    ''' </summary>
    Private Sub datagrid_SelectedItemMostChanged(selitem As Object)
        CType(Me.datagrid.SelectedItem, Sp_BarnameListKol_Result).Ocolorc = 0
    End Sub


    ''' <summary>
    ''' Each GotFocus/LostFocus pair below shows and then hides one hint label while its button
    ''' holds focus. Label1's hiding is done by Btn_LostFocus.
    ''' </summary>
    Private Sub btn_edit_GotFocus(sender As Object, e As RoutedEventArgs)
        Label1.Visibility = Visibility.Visible
    End Sub

    Private Sub Btn_LostFocus(sender As Object, e As RoutedEventArgs)
        Label1.Visibility = Visibility.Hidden
    End Sub

    Private Sub Btn_print_factorLostFocus(sender As Object, e As RoutedEventArgs)
        LabelFactor.Visibility = Visibility.Hidden
    End Sub

    Private Sub Btn_print_factorGotFocus(sender As Object, e As RoutedEventArgs)
        LabelFactor.Visibility = Visibility.Visible
    End Sub

    Private Sub BtnStoreX_GotFocus(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' The confirmation flow in btn_ebtalkon_Click swaps this image to deleteicon2; focusing the
    ''' button sets it back to deleteicon.
    ''' </summary>
    Private Sub Btn_ebtalGotFocus(sender As Object, e As RoutedEventArgs)
        imgEbtal.Source = PublicVariable.deleteicon
    End Sub

    Private Sub Btn_print_Shenase_LostFocus(sender As Object, e As RoutedEventArgs)
        LabelShenase.Visibility = Visibility.Hidden
    End Sub

    Private Sub Btn_print_Shenase_GotFocus(sender As Object, e As RoutedEventArgs)
        LabelShenase.Visibility = Visibility.Visible
    End Sub

    Private Sub Btn_print_Receipt_LostFocus(sender As Object, e As RoutedEventArgs)
        LabelReceipt.Visibility = Visibility.Hidden
    End Sub

    Private Sub Btn_print_Receipt_GotFocus(sender As Object, e As RoutedEventArgs)
        LabelReceipt.Visibility = Visibility.Visible
    End Sub

    Private Sub Btn_print_All_LostFocus(sender As Object, e As RoutedEventArgs)
        LabelAll.Visibility = Visibility.Hidden
    End Sub

    Private Sub Btn_print_All_GotFocus(sender As Object, e As RoutedEventArgs)
        LabelAll.Visibility = Visibility.Visible
    End Sub
    ''' <summary>
    ''' When t is still held, this waits for that task to end, then shows test instead of running
    ''' a new inquiry.
    ''' </summary>
    Private Async Sub ReceiveInfoFromTamin(sender As Object, e As RoutedEventArgs)

        busyIndicator.IsBusy = True
        If Not t Is Nothing Then
            If String.IsNullOrWhiteSpace(test) Then test = Now.ToString
            Await t
            busyIndicator.IsBusy = False
            MHMessageBox.Show(test.ToString, Ttile:="اطلاعات از سامانه استعلام ", MsgBoxStyle.Information)

            Exit Sub
        End If
        ' Otherwise this click owns the inquiry. t is assigned before the await, so clicks that
        ' arrive meanwhile take the waiting branch. The task catches its own errors, so the await
        ' returns and the indicator is reset even on failure.
        t = ReceiveInfoFromTaminTask()
        Await t
        t = Nothing

        busyIndicator.IsBusy = False


    End Sub

    ''' <summary>
    ''' t is cleared after both saves succeed, and by the click once the inquiry has ended either
    ''' way, so a later click runs the inquiry again.
    ''' </summary>
    Private Async Function ReceiveInfoFromTaminTask() As Task
        Try
            test = ""
            ' The selection is read once, before any await, so changing the grid selection during
            ' the inquiry does not redirect the saves.
            Dim selected2 As Sp_BarnameListKol_Result = CType(Me.datagrid.SelectedItem, Sp_BarnameListKol_Result)

            Dim SengininfoSingle As Sp_BarnameListKol_Single_Result
            Try
                SengininfoSingle = db.Sp_BarnameListKol_Single(selected2.barnamehID, selected2.KalaID, selected2.GirandeID).FirstOrDefault()
            Catch ex As Exception
                ' If the single-row procedure fails, the task ends quietly with no message; the
                ' click handler still clears t and the busy indicator.
                Exit Function
            End Try

            busyIndicator.IsBusy = True
            ' The two lookups run one after the other, first with Sendercodemelli and
            ' SenderCodePosti, then with CodeMelliGirande and CodePostiGirande. Item1 to Item3 of
            ' each result feed the Name, Family and Address fields.
            Dim tuplResult = Await Sazman.EstelamReceiveSend(SengininfoSingle.Sendercodemelli, SengininfoSingle.SenderCodePosti)
            Dim SenderNameB = tuplResult.Item1.ToString
            Dim SenderFamilyB = tuplResult.Item2.ToString
            Dim SenderAddressB = tuplResult.Item3.ToString

            Dim tuplResult2 = Await Sazman.EstelamReceiveSend(SengininfoSingle.CodeMelliGirande, SengininfoSingle.CodePostiGirande)
            Dim SenderNameG = tuplResult2.Item1.ToString
            Dim SenderFamilyG = tuplResult2.Item2.ToString
            Dim SenderAddressG = tuplResult2.Item3.ToString

            Dim BarnamehSingle = (From x In db.Barnameh Where x.ID = SengininfoSingle.barnamehID).FirstOrDefault()

            BarnamehSingle.SazmanNameSend = SenderNameB
            BarnamehSingle.SazmanFamilySend = SenderFamilyB
            BarnamehSingle.SazmanAddressSend = SenderAddressB
            ' The sender values are committed before the receiver row is loaded, so a failure in
            ' the second save leaves the first one stored.
            db.SaveChanges()

            Dim girandeID = SengininfoSingle.GirandeID
            Dim BarnamehGirande_Single = (From x In db.Barnameh_Girande Where x.ID = girandeID Select x).FirstOrDefault()
            BarnamehGirande_Single.SazmanName = SenderNameG
            BarnamehGirande_Single.SazmanFamily = SenderFamilyG
            BarnamehGirande_Single.SazmanAddress = SenderAddressG
            db.SaveChanges()
            t = Nothing
            search()
            busyIndicator.IsBusy = False
        Catch ex As Exception
            ' On any failure this fixed message is shown, with no re-query and no reset of the
            ' indicator; the click handler resets the indicator when the await returns.
            PersianMessageBox_Mhclass.Show("خطایی در دریافت اطلاعات از سرور یا ذخیره سازی به وجود آمده است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Function

    Private Sub ButtonXclose_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

End Class
