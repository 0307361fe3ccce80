Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports MhclassLib
Imports System.Threading
Imports System.Data.SqlClient
Imports nPKTB.libs
Imports NobatClient.service
Imports System.Data.Entity

''' <summary>
''' Window that lists havale records from the Sp_el_havale procedure, narrows them in memory with
''' the text boxes, shows the selected record's details, and sends cancel, bijak and current-state
''' requests through SazmanHavale, writing some results back to El_Havale.
''' </summary>
Public Class Havale_list
    ''' <summary>
    ''' One context is shared by the filter, the detail lookup, the cancel and state updates and the
    ''' removal, so rows loaded here stay tracked and a later SaveChanges on this same context
    ''' persists edits made to them.
    ''' </summary>
    Dim entites As New QuateZaEntities
    ''' <summary>
    ''' Holds the last materialized procedure result that searchField filters; being Shared, every
    ''' open instance of this window reads and replaces the same list.
    ''' </summary>
    Public Shared aa As IEnumerable(Of Object)

    ''' <summary>
    ''' Escape closes the window from anywhere in it, since PreviewKeyDown reaches the window before
    ''' child controls.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets the default range from ten days before today to today in Persian dates, clears the
    ''' detail labels and loads the grid. It is also called after a successful cancel or state
    ''' query, so those flows reset the date range to this default before reloading.
    ''' </summary>
    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtHooshmandVasile.Focus()
        Dim model As New QuateZaEntities
        Dim NowDate As New Arash.PersianDate(Now)
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        ' The date pickers are filled through Text, so the from date is the Persian date string of
        ' today minus ten days.
        txtTarikhAz.Text = NowDate.AddDays(-10).ToString()
        txtTarikhTa.Text = NowDate.ToString()

        EmtyLabel()
        ' Calls the filter handler directly, passing along the Loaded event's sender and
        ' arguments.
        BtnFilter_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Picks the procedure mode from the check boxes; the ElseIf order makes Ch_NotOnline win if
    ''' several are checked, and "havaletedadkol" is used when none is.
    ''' </summary>
    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)

        Dim comvalue As String = "havaletedadkol"
        If Ch_NotOnline.IsChecked Then
            comvalue = "havalenaqs"
        ElseIf Ch_Online.IsChecked Then
            comvalue = "havale"
        ElseIf Ch_All.IsChecked Then
            comvalue = "havaletedadkol"
        End If
        ' Dates go in as picker text with empty strings for the other two arguments; ToList
        ' materializes the rows so the grid and searchField work on an in-memory list.
        aa = entites.Sp_el_havale(txtTarikhAz.Text, "", txtTarikhTa.Text, "", comvalue).ToList()
        datagrid.ItemsSource = aa
        ' Counter shows how many rows the grid now holds.
        Counter.Content = datagrid.Items.Count
    End Sub
    ''' <summary>
    ''' Shows the loading image and wait cursor, then runs searchField in a continuation after a
    ''' short sleep on a background thread; the continuation is scheduled on the captured UI context
    ''' because searchField and the indicator reset touch WPF controls.
    ''' </summary>
    Protected Sub search()
        IMGlOADING.Visibility = Windows.Visibility.Visible
        Mouse.OverrideCursor = Input.Cursors.Wait
        Dim taskstart = Task.Factory.StartNew(Sub() Thread.Sleep(15)). _
            ContinueWith(Sub()
                             searchField()
                             IMGlOADING.Visibility = Windows.Visibility.Hidden
                             Mouse.OverrideCursor = Nothing
                         End Sub, TaskScheduler.FromCurrentSynchronizationContext())
    End Sub

    ''' <summary>
    ''' Filters aa with late-bound member access, since its items are typed as Object. A row stays
    ''' only if every field contains its box's text; String.Contains is ordinal and case-sensitive,
    ''' and an empty box matches every row. For example, txtDriverName "Ali" keeps rows whose
    ''' NameRanande contains "Ali" but not "ali".
    ''' </summary>
    Protected Sub searchField()

        datagrid.ItemsSource = aa.Where(Function(c) _
        c.TarikheSanad.Contains(txtTarikhSanad.Text) And
        c.Saat.Contains(txtSaatSanad.Text) And
        c.ShomareSanad.Contains(txtShomareSanad.Text) And
        c.NameRanande.Contains(txtDriverName.Text) And
        c.FamilyRanande.Contains(txtDriverFamily.Text) And
        c.KarteHooshmandRanandeh.Contains(txtDriverHooshmand.Text) And
        c.NameVasile.Contains(txtVasileName.Text) And
        c.NameBargir.Contains(txtBargirName.Text) And
        Convert.ToString(c.BargirPlateSerial).Contains(txtShomarePelak.Text) And
        c.KartHooshmandNavgan.Contains(txtHooshmandVasile.Text) And
        c.FieldCodeRahgiriHavale.Contains(txtCodeRahgiriHavale.Text) And
        c.FieldVaziatJari.Contains(txtVaziatJariHavale.Text) And
        c.CodePostiFerestandeh.Contains(txtSend.Text) And
        c.CodePostiMaghsad.Contains(txtGirande.Text)).ToList()
        Counter.Content = datagrid.Items.Count

    End Sub

    ''' <summary>
    ''' On each selection change the labels are cleared first, then the ID is read from the first
    ''' selected cell. If that read or conversion throws, for example with no selection or a
    ''' non-numeric cell, the method exits and the placeholders stay.
    ''' </summary>
    Private Sub DataGrid_SelectedCellsChanged(sender As Object, e As SelectedCellsChangedEventArgs) Handles datagrid.SelectedCellsChanged
        EmtyLabel()
        Dim iD As Integer
        Dim item = datagrid.SelectedItem
        Try
            ' Assumes the first column shows the record ID as a TextBlock.
            iD = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)
        Catch ex As Exception
            Exit Sub
        End Try

        ' Re-reads the full El_Havale row by ID through the shared context, so the labels can show
        ' columns that the procedure result may not include.
        Dim LfirstDesrowmade As El_Havale = entites.El_Havale.Where(Function(c) c.ID = iD).Select(Function(c) c).FirstOrDefault()
        F1.Text = LfirstDesrowmade.NameFerestandeh
        F2.Text = LfirstDesrowmade.FamileFerestandeh
        F3.Text = LfirstDesrowmade.CityFerestandeh
        F4.Text = LfirstDesrowmade.ShomareMelliFerestandeh
        F5.Text = LfirstDesrowmade.CodePostiFerestandeh
        F6.Text = LfirstDesrowmade.AnbCode
        F7.Text = LfirstDesrowmade.addressmabda

        G1.Text = LfirstDesrowmade.NameGirandeh
        G2.Text = LfirstDesrowmade.FamileGirandeh
        G3.Text = LfirstDesrowmade.CityGirandeh
        G4.Text = LfirstDesrowmade.ShomareMelliGirandeh
        G5.Text = LfirstDesrowmade.CodePostiMaghsad
        G6.Text = LfirstDesrowmade.CodeAnbarGirandeh

        D1.Text = LfirstDesrowmade.NameRanande
        D2.Text = LfirstDesrowmade.FamilyRanande
        D3.Text = LfirstDesrowmade.MobileRanande
        D4.Text = LfirstDesrowmade.KarteHooshmandRanandeh
        D5.Text = LfirstDesrowmade.govahinameDriver
        D6.Text = LfirstDesrowmade.DriverPassword

        V1.Text = LfirstDesrowmade.BargirPlateNo
        ' BargirPlateSerial is not assigned directly like the other fields; it goes through
        ' ToString.
        V2.Text = LfirstDesrowmade.BargirPlateSerial.ToString
        V3.Text = LfirstDesrowmade.CityNavgan
        V4.Text = LfirstDesrowmade.KartHooshmandNavgan
        V5.Text = LfirstDesrowmade.NameVasile
        V6.Text = LfirstDesrowmade.NameBargir
        V7.Text = LfirstDesrowmade.NavganPassword

        O1.Text = LfirstDesrowmade.FieldCodeRahgiriHavale

    End Sub
    ''' <summary>
    ''' Resets every detail label to the dotted placeholder so values from an earlier selection do
    ''' not remain when the next lookup exits early.
    ''' </summary>
    Sub EmtyLabel()
        F1.Text = "........"
        F2.Text = "........"
        F3.Text = "........"
        F4.Text = "........"
        F5.Text = "........"
        F6.Text = "........"
        F7.Text = "........"
        G1.Text = "........"
        G2.Text = "........"
        G3.Text = "........"
        G4.Text = "........"
        G5.Text = "........"
        G6.Text = "........"

        D1.Text = "........"
        D2.Text = "........"
        D3.Text = "........"
        D4.Text = "........"
        D5.Text = "........"
        D6.Text = "........"

        V1.Text = "........"
        V2.Text = "........"
        V3.Text = "........"
        V4.Text = "........"
        V5.Text = "........"
        V6.Text = "........"
        V7.Text = "........"

        O1.Text = "........"


    End Sub

    ''' <summary>
    ''' Also closes the window on Escape.
    ''' </summary>
    Private Sub SelectKala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads the code from the sixth column and the ID from the first; any error while reading
    ''' shows a message and stops. After a Yes, the code is sent to SazmanHavale.EbtalHavale. A
    ''' non-empty Item2 is treated as an error and aborts; a non-empty Item1 marks the local row's
    ''' EbtalSazman True, saves, and reloads the list.
    ''' </summary>
    Private Async Sub EbtalHavale_Click(sender As Object, e As RoutedEventArgs)
        Dim p1 As String
        Dim Id As Integer
        Try
            Dim item = datagrid.SelectedItem
            p1 = TryCast(datagrid.SelectedCells(5).Column.GetCellContent(item), TextBlock).Text
            Id = CInt(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)
            If p1 = "" Then
                PersianMessageBox_Mhclass.Show("بارنامه انتخاب نشده است ", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            Dim MM As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطادر انتخابOBJECT" & vbCrLf & "ReportForm36", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End Try

        Dim M1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا باطل اعلام شود؟ " & vbCrLf & p1.ToString() & vbCrLf, "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
        If (M1 = MessageBoxResult.Yes) Then
            busyIndicator.IsBusy = True
            ' The awaited result is a pair: Item1 holds the service's message, Item2 holds an
            ' error text.
            Dim ss = Await SazmanHavale.EbtalHavale(p1)
            busyIndicator.IsBusy = False
            If Not ss.Item2 = "" Then
                PersianMessageBox_Mhclass.Show("خطا: " & ss.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End If
            If Not ss.Item1 = "" Then
                Dim ha As El_Havale = entites.El_Havale.Where(Function(c) c.ID = Id).Select(Function(c) c).FirstOrDefault()
                ha.EbtalSazman = True
                entites.SaveChanges()
                Dim M2 As MessageBoxResult = PersianMessageBox_Mhclass.Show(ss.Item1.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                ' Reloading through the Loaded handler resets the dates to the default range;
                ' search then reapplies the text box filters to the new list.
                Barnameh_list_Loaded(sender, e)
                search()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected row locally only when its code in the sixth column has at most four
    ''' characters. For example, "12345" has length 5 and shows the message instead, while "" or
    ''' "123" is removed. An empty code already fails the length test, so the empty check adds no
    ''' extra case.
    ''' </summary>
    Private Sub RemoveHavale_Click(sender As Object, e As RoutedEventArgs)
        If datagrid.SelectedCells.Count = 0 Then Exit Sub
        Dim item = datagrid.SelectedItem
        Dim p3 = TryCast(datagrid.SelectedCells(5).Column.GetCellContent(item), TextBlock).Text
        Dim Id As Integer
        Id = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)

        If Not p3 = "" And Len(p3) > 4 Then
            Dim M1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("حواله قبلاً در سازمان ثبت گردیده است ، از طریق پشتیبانی  اقدام کنید ", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Else
            Dim LfirstDesrowmade As El_Havale = entites.El_Havale.Where(Function(c) c.ID = Id).Select(Function(c) c).FirstOrDefault()
            entites.El_Havale.Remove(LfirstDesrowmade)
            entites.SaveChanges()
            PersianMessageBox_Mhclass.Show("حواله با موفقیت حذف شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            ' Refreshes with the dates currently in the pickers, unlike the cancel flow, which
            ' resets them.
            BtnFilter_Click(sender, e)
            search()
        End If
    End Sub

    ''' <summary>
    ''' Cancels the pending SazmanHavale request and hides the busy indicator so the window is
    ''' usable again.
    ''' </summary>
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        SazmanHavale.Abort()
        busyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Same selection and confirmation pattern as cancel, but it calls HavaleBijak and only shows
    ''' the returned text; no database row is changed.
    ''' </summary>
    Private Async Sub Bijak_Click(sender As Object, e As RoutedEventArgs)
        Dim p1 As String
        Try
            Dim item = datagrid.SelectedItem
            p1 = TryCast(datagrid.SelectedCells(5).Column.GetCellContent(item), TextBlock).Text
            If p1 = "" Then
                PersianMessageBox_Mhclass.Show("بارنامه انتخاب نشده است ", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطادر انتخابOBJECT" & vbCrLf & "ReportForm36", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End Try
        Dim M1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا مشاهده اعلام شود؟ " & vbCrLf + p1.ToString() + vbCrLf, "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
        If (M1 = MessageBoxResult.Yes) Then
            busyIndicator.IsBusy = True
            Dim ss = Await SazmanHavale.HavaleBijak(p1)
            busyIndicator.IsBusy = False
            If Not ss.Item2 = "" Then
                Dim M2 As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطا: " + ss.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End If
            If Not ss.Item1 = "" Then
                PersianMessageBox_Mhclass.Show(ss.Item1, "ReportForm36", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            End If
        End If

        Me.UpdateLayout()
    End Sub

    ''' <summary>
    ''' Passes the ID from the first column to PrintChap.HavaleEl, converted to Integer and then
    ''' stored as a String; only the print call sits inside the Try, and its errors are discarded.
    ''' </summary>
    Private Sub PrintHavale_Click(sender As Object, e As RoutedEventArgs)
        Dim item = datagrid.SelectedItem
        Dim ID As String = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)
        Try
            PrintChap.HavaleEl(ID)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' DragMove throws InvalidOperationException when the left button is not pressed, so the
    ''' exception is swallowed here and in the other drag handlers.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Queries the current state of the selected code, shows it, and then stores the returned text
    ''' in FieldVaziatJari before reloading and refiltering the list.
    ''' </summary>
    Private Async Sub btnVaziat_Click(sender As Object, e As RoutedEventArgs)
        Dim p1 As String
        Dim p2 As String
        Try
            Dim item = datagrid.SelectedItem
            p1 = TryCast(datagrid.SelectedCells(5).Column.GetCellContent(item), TextBlock).Text
            If p1 = "" Then
                Dim M1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("بارنامه انتخاب نشده است ", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطادر انتخابOBJECT" & vbCrLf & "ReportForm36", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End Try
        Dim M2 As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا وضعیت جاری اعلام شود؟ " & vbCrLf & p1.ToString() & vbCrLf, "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
        If (M2 = MessageBoxResult.Yes) Then

            busyIndicator.IsBusy = True
            Dim ss = Await SazmanHavale.HavaleCurrentState(p1)
            busyIndicator.IsBusy = False
            ' When Item2 holds an error, the method aborts the request and returns before any
            ' database update.
            p2 = ""
            If Not ss.Item2 = "" Then
                Dim M1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطا: " & ss.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            Else
                PersianMessageBox_Mhclass.Show(ss.Item1.ToString(), "وضعیت", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            End If
            Try
                ' The record is matched by trimmed tracking code, not by ID, and the first match
                ' is updated; any failure in the lookup or save is ignored, and the reload still
                ' runs.
                Dim LfirstDesrowmade As El_Havale = entites.El_Havale.Select(Function(c) c).Where(Function(c) c.FieldCodeRahgiriHavale = Trim(p1)).FirstOrDefault()
                LfirstDesrowmade.FieldVaziatJari = ss.Item1.ToString
                Dim Res = entites.SaveChanges()
            Catch ex As Exception

            End Try

            Barnameh_list_Loaded(sender, e)
            search()

            Me.UpdateLayout()
        End If

    End Sub
    ''' <summary>
    ''' Right-click copies the label's content to the clipboard and turns its background green as a
    ''' sign that it was copied; the sender must be a Label or DirectCast throws.
    ''' </summary>
    Private Sub O1_MouseRightButtonDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        Dim tempLabel As Label = DirectCast(sender, Label)
        Clipboard.SetText(tempLabel.Content.ToString())
        tempLabel.Background = Brushes.Green
    End Sub

    ''' <summary>
    ''' Tab or Enter in a filter box runs search; marking the event handled keeps the key from also
    ''' doing its default action.
    ''' </summary>
    Private Sub txtRadif_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Tab Or e.Key = Key.Enter Then
            e.Handled = True
            search()
        End If
    End Sub
End Class
