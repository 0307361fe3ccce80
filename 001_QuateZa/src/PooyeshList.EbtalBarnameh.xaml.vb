Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Newtonsoft.Json

Partial Public Class PooyeshList
    Inherits System.Windows.Window

    ''' <summary>
    ''' Entity context used by every handler in this file. The Barnameh rows it loads stay tracked
    ''' by it, so SaveChanges on it writes whatever flags those handlers changed. Edits made from
    ''' GridkalaSelect go through the separate DBName context instead.
    ''' </summary>
    Dim QuateZaEntities As New QuateZaEntities
    ''' <summary>
    ''' Countdown timer created in EbtalBarnameh_Click with a one-second interval.
    ''' btnEbtalCancel_Click stops it and hides the counter panel.
    ''' </summary>
    Private MyTimer As System.Windows.Threading.DispatcherTimer
    ''' <summary>
    ''' tarikhsodor is filled from ShomareBarnameh and shomaresal from SerialBarnameh. Both are
    ''' joined into the confirmation text and into the value handed to ConfirmEbtal.
    ''' </summary>
    Dim tarikhsodor As String
    Dim shomaresal As String
    Dim barnamehId As Integer
    Dim shomaresalEbtal As String
    Dim tarikhsodorEbtal As String
    ''' <summary>
    ''' sal1 is read after ConfirmEbtal.ShowDialog returns, and is expected to hold parts joined by
    ''' "#". Its first part goes to shomaresalEbtal and its second part to tarikhsodorEbtal.
    ''' </summary>
    Dim sal1 As String

    Private Sub EbtalBarnameh_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Try
            Dim hitRow = datagrid.SelectedItem
            ' The ID is read from the text of the first selected cell, not from the bound item.
            ' With no selection, SelectedCells(0) throws and the outer Catch shows the
            ' select-a-row message. Any later failure in this method ends in that same message.
            Dim textCell = TryCast(datagrid.SelectedCells(0).Column.GetCellContent(hitRow), TextBlock)
            barnamehId = CInt(textCell.Text)

            ' FirstOrDefault gives Nothing for an unmatched ID, and the next line then throws into
            ' the outer Catch.
            currentBarnameh = (From a In QuateZaEntities.Barnameh
                       Where a.ID = barnamehId
                        Select a).FirstOrDefault

            ' Not True evaluates to False, so the method stops here only when SabtNahai equals
            ' False.
            If currentBarnameh.SabtNahai = Not True Then
                MhclassLib.PersianMessageBox_Mhclass.Show("از عدم تایید نهایی این برنامه اطمینان حاصل فرمایید. این عمل کبرا میباشد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
                Return
            End If
            Try
                tarikhsodor = currentBarnameh.ShomareBarnameh
                shomaresal = currentBarnameh.SerialBarnameh
                ' A ShomareBarnameh equal to the literal "300/300/300" stops the cancellation with
                ' a message.
                If tarikhsodor = "300/300/300" Then
                    Dim n1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("برای این برنامه تاریخ ثبت نشده، نمیتوانید ابطال کنید", "", MsgMhButton.OK, MsgMhIcon.Information)
                    Return

                End If
            Catch ex As Exception
                Dim n1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("برای این برنامه تاریخ ثبت نشده، نمیتوانید یک برنامه را تایید نهایی کنید ", "", MsgMhButton.OK, MsgMhIcon.Information)
                Return
            End Try
            ' Only Yes continues. No, Cancel or closing the box leaves the record and the timer
            ' untouched.
            Dim p = PersianMessageBox_Mhclass.Show("از ابطال  برنامه " + tarikhsodor.ToString + "/" + shomaresal.ToString + " اطمینان حاصل میباشد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.YesNoCancel, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If p = MessageBoxResult.Yes Then
                Dim f As New ConfirmEbtal
                ' The three values are joined with "#", so "A", "B" and "C" become "A#B#C".
                Dim barname1 As String = tarikhsodor.ToString + "#" + shomaresal.ToString + "#" + currentBarnameh.CodeRahgiriHavale.ToString
                Dim r As System.Windows.Forms.DialogResult = f.ShowDialog(barname1, sal1)
                ' In VB a Nothing string compares equal to "", so this returns both when sal1 is
                ' empty and when it is Nothing. No timer is started in either case.
                If sal1 = "" Or IsNothing(sal1) Then Return
                ' For "X#Y", s(0) is "X" and s(1) is "Y". A value without "#" has one part, so
                ' s(1) throws and the outer Catch shows the select-a-row message.
                Dim s As String() = sal1.Split("#".ToCharArray())
                shomaresalEbtal = s(0)
                tarikhsodorEbtal = s(1)
                lblCounterBarnameh.Content = "آیا از ابطال برنامه " + tarikhsodor.ToString + "/" + shomaresal.ToString + " اطمینان حاصل می باشد"
                counter.Visibility = Visibility.Visible
                ' The countdown starts at 20, and the counter panel is made visible with it.
                lblCounter.Content = 20
                ' The previous timer is stopped before a new one replaces it, so a second
                ' confirmation does not leave two timers ticking.
                If MyTimer IsNot Nothing Then MyTimer.Stop()
                MyTimer = New System.Windows.Threading.DispatcherTimer
                AddHandler MyTimer.Tick, AddressOf TimerMessage
                MyTimer.Interval = New TimeSpan(0, 0, 1)
                MyTimer.Start()
            End If

        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("لطفا ابتدا یک ردیف را انتخاب کنید", "", MsgMhButton.OK, MsgMhIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Marks c as cancelled in the system unless EbtalSazman is already True, then saves. It
    ''' contains no Await, so it completes synchronously. The save persists the change only when c
    ''' is tracked by QuateZaEntities.
    ''' </summary>
    Protected Async Function ebtalkon(ByVal code As String, ByVal serial As String, ByVal id As String, ByVal c As Barnameh) As Task
        If c.EbtalSazman = True Then Return
        If c.EbtalSystem = False Or c.EbtalSystem = Nothing Then c.EbtalSystem = Not False
        QuateZaEntities.SaveChanges()
    End Function

    Protected Async Function TimerMessage() As Task
    End Function

    Private Sub RemoveBarnameh_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        Try
            Dim id As Integer
            Dim d As Sp_BarnameListKol_Pooyesh_Result
            Dim shomare As String
            Dim tarikh As String
            Dim st As String

            ' The bound row supplies the number, the inquiry code and the IssabtNahayi text for
            ' the prompts. The ID used for deletion comes from the first cell's text, as in the
            ' other handlers.
            d = datagrid.SelectedItem
            shomare = d.ShomareBarname
            tarikh = d.tarikhsodoor
            st = d.IssabtNahayi
            Dim hitRow = datagrid.SelectedItem
            Dim textCell = TryCast(datagrid.SelectedCells(0).Column.GetCellContent(hitRow), TextBlock)
            id = Convert.ToInt32(textCell.Text)
            Dim n = PersianMessageBox_Mhclass.Show("از حذف برنامه با شماره " + shomare.ToString + " اطمینات حاصل میباشد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.YesNoCancel, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If n = MessageBoxResult.Yes Then
                ' Any text of five or more characters in txtonlinebarname blocks deletion.
                If Len(txtonlinebarname.Text) > 4 And txtonlinebarname.Text <> "" Then
                    Dim n1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("با کد معین یا کد پیشنهادی امکان توقف برنامه " + shomare.ToString + " با کد استعلام " + tarikh.ToString + " با کد پیشنهادی " + txtonlinebarname.Text.ToString + " وجود ندارد ", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)

                    Return
                End If

                ' Since the text must equal "", this blocks only rows whose IssabtNahayi is "True"
                ' while the box is empty. Text of one to four characters lets deletion go ahead.
                If st = "True" And (Len(txtonlinebarname.Text) < 3 And txtonlinebarname.Text = "") Then
                    Dim n1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("این برنامه در درگاه توسط سازمان ثبت شده است برای حذف کد سازمان را یادداشت نمایید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)

                    Return
                End If

                ' An unmatched ID makes barnamehToRemove Nothing, and DbSet.Remove then throws.
                ' Nothing is deleted, and the Catch shows the exception text.
                Dim barnamehToRemove As Barnameh = (From a In QuateZaEntities.Barnameh
                       Where a.ID = id
                       Select a).FirstOrDefault
                ' The Barnameh row, its Barnameh_Kala rows (by ParentID) and its Barnameh_Girande
                ' rows (by BarnamehID) are all marked first. The single SaveChanges below writes
                ' them together, and EF runs that save as one transaction.
                QuateZaEntities.Barnameh.Remove(barnamehToRemove)
                QuateZaEntities.Barnameh_Kala.RemoveRange(From a In QuateZaEntities.Barnameh_Kala
                    Where a.ParentID = id)
                QuateZaEntities.Barnameh_Girande.RemoveRange(From a In QuateZaEntities.Barnameh_Girande
                    Where a.BarnamehID = id)
                QuateZaEntities.SaveChanges()
                Dim n2 As MessageBoxResult = PersianMessageBox_Mhclass.Show("حذف انجام شد ", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.OK)
                t = Nothing
                search()
            End If

        Catch ex As Exception

            ' If a row is selected, the failure is shown as the base exception's message. With no
            ' selection, the select-a-row prompt is shown instead.
            If datagrid.SelectedItem IsNot Nothing Then
                PersianMessageBox_Mhclass.Show(ex.GetBaseException().Message, "", MsgMhButton.OK, MsgMhIcon.Information)
                Return
            End If
            Dim n As MessageBoxResult = PersianMessageBox_Mhclass.Show("لطفا ابتدا یک ردیف را انتخاب کنید", "", MsgMhButton.OK, MsgMhIcon.Information)
        End Try


    End Sub

    ''' <summary>
    ''' Reverses the flag that ebtalkon sets: it clears EbtalSystem unless EbtalSazman is True, then
    ''' saves and refreshes the list.
    ''' </summary>
    Private Sub ReturnBarnameh_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        Try
            Dim id As Integer
            Dim hitRow = datagrid.SelectedItem
            Dim textCell = TryCast(datagrid.SelectedCells(0).Column.GetCellContent(hitRow), TextBlock)
            id = Convert.ToInt32(textCell.Text)


            Dim checkedBarnameh As Barnameh = (From a In QuateZaEntities.Barnameh
                       Where a.ID = id
                        Select a).FirstOrDefault
            If checkedBarnameh.EbtalSazman = True Then
                Dim n As MessageBoxResult = PersianMessageBox_Mhclass.Show("این برنامه در درگارها غیر فعال شده است و امکان انتقال به پیش نویس را ندارد ", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)

                Return
            End If


            ' This second query runs on the same context, so it returns the already tracked entity
            ' that was checked above.
            Dim returnedBarnameh As Barnameh = (From a In QuateZaEntities.Barnameh
                       Where a.ID = id
                                Select a).FirstOrDefault
            returnedBarnameh.EbtalSystem = False
            QuateZaEntities.SaveChanges()
            Dim n2 As MessageBoxResult = PersianMessageBox_Mhclass.Show("انتقال با موفقیت انجام شد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.OK)
            t = Nothing
            search()
        Catch ex As Exception
            ' Every failure here, including an unmatched ID or a failed save, shows the
            ' select-a-row message.
            Dim n As MessageBoxResult = PersianMessageBox_Mhclass.Show("لطفا ابتدا یک ردیف را انتخاب کنید", "", MsgMhButton.OK, MsgMhIcon.Information)


        End Try
    End Sub

End Class
