' Partial code-behind for the Barnameh_list window, handling toolbar actions over a date range and
' over the row selected in datagrid. The two range handlers check the gap between the two date
' pickers and then run their work on a background task, with SetpathxmlMessage continuing on the
' UI thread. The row handlers read the record ID from the text of the first selected cell and look
' it up through the shared db context. Printing depends on flags in the first ConfigApp row and on
' the record's SabtNahai flag.
Imports QuateZa.DatabaseModel
Imports QuateZa.WindowsHelper
Imports System.Data.Entity
Imports MD.PersianDateTime
Imports System.Drawing.Printing
Imports System.IO.Packaging
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Xps.Packaging
Imports System.Windows.Xps
Imports System.Windows.Markup
Imports nPKTB
Imports MhclassLib
Imports System.Threading.Tasks
Imports Stimulsoft.Report
Imports WpfTest1
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers

Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    Private Sub btnDasteBime_Click(sender As Object, e As RoutedEventArgs)

        ' Subtracting two nullable dates gives Nothing if either picker is empty, so the next line
        ' quits before any query runs.
        Dim tarikhmDate As TimeSpan? = Me.txtTarikhTa.SelectedDate - Me.txtTarikhAz.SelectedDate
        If Not tarikhmDate.HasValue Then Exit Sub

        ' Loads finalized records in the range, excluding those whose ShomareBarnameh is the fixed
        ' marker literal. The bounds are the pickers' Text values compared with TarikhSodoor, so
        ' the match depends on both sharing one text format.
        Dim lst = (From u In db.Barnameh Where u.TarikhSodoor >= txtTarikhAz.Text And u.TarikhSodoor <= txtTarikhTa.Text And u.SabtNahai = True And u.ShomareBarnameh <> "موقت").ToList

        ' Days counts whole days between the two picks, so choosing the 1st and the 31st of a
        ' month gives 30 and passes the check.
        If tarikhmDate.Value.Days > 31 Then
            PersianMessageBox_Mhclass.Show(".حداکثر محدوده زمانی 31 روز است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        Dim result = PersianMessageBox_Mhclass.Show(".این بازه زمانی شامل " & tarikhmDate.Value.Days.ToString & " روز و تعداد " & lst.Count.ToString & " برنامه است ، آیا مطمعن هستید ؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
        If result = MessageBoxResult.Yes Then
            Me.IMGlOADING1.Visibility = Visibility.Visible
            Mouse.OverrideCursor = Cursors.Wait
            ' CreateXmlMehvar runs off the UI thread on the list already loaded. Because the
            ' continuation is scheduled on the current synchronization context, SetpathxmlMessage
            ' runs back on the UI thread.
            Dim yy = Task.Factory.StartNew(Sub() CreateXmlMehvar(lst)).ContinueWith(Sub() SetpathxmlMessage(), TaskScheduler.FromCurrentSynchronizationContext)

        End If

    End Sub
    Private Sub btnRemoveZero_Click(sender As Object, e As RoutedEventArgs)

        Dim tarikhmDate As TimeSpan? = Me.txtTarikhTa.SelectedDate - Me.txtTarikhAz.SelectedDate
        If Not tarikhmDate.HasValue Then Exit Sub

        ' This action allows up to 60 days, not the 31 used above. It passes nothing from the
        ' pickers to RemoveZero.
        If tarikhmDate.Value.Days > 60 Then
            PersianMessageBox_Mhclass.Show(" بیشترین محدوده زمانی قابل انتخاب 60 روز است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        Me.IMGlOADING.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait
        Dim yy = Task.Factory.StartNew(Sub() RemoveZero()).ContinueWith(Sub() SetpathxmlMessage(), TaskScheduler.FromCurrentSynchronizationContext)

    End Sub
    Private Sub PrintDigital_Click(sender As Object, e As RoutedEventArgs)
        If datagrid.SelectedItem Is Nothing Then Exit Sub
        ' The first selected cell must be a TextBlock holding the numeric ID; non-numeric text
        ' makes Convert.ToInt32 throw.
        Dim id As Integer = Convert.ToInt32((TryCast(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(datagrid.SelectedItem), TextBlock), TextBlock)).Text)
        Dim cag = db.ConfigApp.FirstOrDefault
        Dim car = db.Barnameh.FirstOrDefault(Function(x) x.ID = id)
        ' Both the DigitalSignType setting and the record's SabtNahai flag must be True. Otherwise
        ' the warning below is shown.
        If cag.DigitalSignType = True And car.SabtNahai = True Then
            ' The two digital prints happen only while printoldbarnameh in the first config row is
            ' False. When it is True, nothing is printed and no message is shown.
            If db.ConfigApp.Select(Function(x) x.printoldbarnameh).FirstOrDefault = False Then
                PrintChap.Digital1(id, "")
                PrintChap.Digital2(id, "")
            End If
        Else
            PersianMessageBox_Mhclass.Show(".کارت انتخاب شده اعتبار قانونی ندارد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End If

    End Sub

    Private Sub printdigitalthermal_Click(sender As Object, e As RoutedEventArgs)
        If datagrid.SelectedItem Is Nothing Then Exit Sub
        Dim id As Integer = Convert.ToInt32((TryCast(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(datagrid.SelectedItem), TextBlock), TextBlock)).Text)
        Dim cag = db.ConfigApp.FirstOrDefault
        Dim car = db.Barnameh.FirstOrDefault(Function(x) x.ID = id)
        ' Same gate as PrintDigital_Click, but it prints the two thermal layouts.
        If cag.DigitalSignType = True And car.SabtNahai = True Then
            If db.ConfigApp.Select(Function(x) x.printoldbarnameh).FirstOrDefault = False Then
                PrintChap.Digitalthermal(id)
                PrintChap.Digitalthermal2(id)
            End If
        Else
            PersianMessageBox_Mhclass.Show(".کارت انتخاب شده اعتبار قانونی ندارد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End If

    End Sub

    Private Async Sub SabtNahaiAndEbtalBarnameh_Click(sender As Object, e As RoutedEventArgs)

        If datagrid.SelectedItem Is Nothing Then Exit Sub
        Dim id As Integer = Convert.ToInt32((TryCast(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(datagrid.SelectedItem), TextBlock), TextBlock)).Text)
        Dim r = db.Barnameh.FirstOrDefault(Function(a) a.ID = id)
        If Not r Is Nothing Then

            If r.SabtNahai = True Then

                ' A finalized record with the marker number or an empty CodeRahgiriBime gets the
                ' warning. Only other records reach the else branch.
                If r.ShomareBarnameh = "موقت" Or r.CodeRahgiriBime = "" Then
                    PersianMessageBox_Mhclass.Show(".کارت موقت قابل ابطال نیست", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)

                Else

                    PersianMessageBox_Mhclass.Show("Result")

                End If
            Else
                PersianMessageBox_Mhclass.Show(".کارت انتخاب شده ثبت نشده", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)

            End If

        End If

    End Sub

    Private Sub btntarazfoolad_Click(sender As Object, e As RoutedEventArgs)
        ' Every failure is caught here, including a missing selection, since SelectedCells(0) then
        ' throws.
        Try
            Dim oItem As Object = datagrid.SelectedItem
            Dim id As Integer = Convert.ToInt32((TryCast(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(oItem), TextBlock), TextBlock)).Text)
            PrintChap.tarazfoolad(id)
        Catch ex As Exception
            ' The catch tells the two cases apart. With a row selected, the exception text is
            ' shown; with none, a fixed no-selection warning is shown.
            If datagrid.SelectedItem IsNot Nothing Then
                PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                Exit Sub
            End If
            PersianMessageBox_Mhclass.Show("هیچ برنامه ای انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try

    End Sub

End Class
