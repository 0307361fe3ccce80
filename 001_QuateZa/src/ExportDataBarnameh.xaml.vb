Imports System.IO
Imports System.Text
Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' Aggregation of bills between offices. Tag "Export" writes the rows Sp_ExportDataBarname returns
''' for a date-and-time range into a file; Tag "Import" runs such a file against this database.
''' </summary>
Public Class ExportDataBarnameh
    ''' <summary>
    ''' One context for the window's life. Export reads through the procedure, and Import sends the
    ''' file's text through the same connection.
    ''' </summary>
    Dim db As New QuateZaEntities

    Private Sub ExportDataBarnameh_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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

    Private Sub ExportDataBarnameh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim PersianDateNow As New Arash.PersianDate(Now)
        ' Both dates default to today, so the default range is this day from 00:00 to 23:59.
        txtTarikhAz.Text = PersianDateNow.ToString()
        txtTarikhTa.Text = PersianDateNow.ToString()
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"
        ' Convert.ToString turns a missing Tag into "", so any Tag other than "Import" opens the
        ' export view.
        If Convert.ToString(Me.Tag) = "Import" Then
            lblTitle.Content = "ورود اطلاعات بارنامه ها"
            ' Import needs no date range, so the range panel and the export button are hidden and
            ' only the import button stays.
            panelExport.Visibility = Visibility.Collapsed
            btnExport.Visibility = Visibility.Collapsed
        Else
            lblTitle.Content = "خروجی اطلاعات بارنامه ها"
            btnImport.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub btnExport_Click(sender As Object, e As RoutedEventArgs)
        Dim dlg As New Microsoft.Win32.SaveFileDialog With {.Filter = "SQL|*.sql", .FileName = "Barnameh.sql"}
        ' A cancelled dialog returns False, which ends the click with nothing queried or written.
        If dlg.ShowDialog() <> True Then
            Exit Sub
        End If
        Try
            ' Each row the procedure returns becomes one line of the file, joined by CRLF. Import
            ' later runs that text as SQL.
            Dim rows = db.Sp_ExportDataBarname(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text).ToList
            ' With Encoding.UTF8, WriteAllText puts a byte order mark at the start. ReadAllText in
            ' Import reads with the same encoding and drops that mark before the text reaches the
            ' database.
            File.WriteAllText(dlg.FileName, String.Join(vbCrLf, rows), Encoding.UTF8)
            ' The count shown is the number of rows written, so an empty range still creates an
            ' empty file and reports 0.
            lbl1.Content = "تعداد: " + rows.Count.ToString
            PersianMessageBox_Mhclass.Show("فایل خروجی با موفقیت ساخته شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The exported rows are run as one batch inside one transaction, so a failing file changes
    ''' nothing.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As RoutedEventArgs)
        Dim dlg As New Microsoft.Win32.OpenFileDialog With {.Filter = "SQL|*.sql"}
        If dlg.ShowDialog() <> True Then
            Exit Sub
        End If
        ' A second question before the database is touched; any answer but Yes returns with
        ' nothing run.
        If PersianMessageBox_Mhclass.Show("اطلاعات این فایل به بانک اضافه شود؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question) <> MessageBoxResult.Yes Then
            Exit Sub
        End If
        Try
            ' The wait cursor is an application-wide override, so both the success path and the
            ' catch clear it before showing their message.
            Mouse.OverrideCursor = Cursors.Wait
            ' The whole file goes to the database as one command text. The affected-row count that
            ' ExecuteSqlCommand returns is not used.
            db.Database.ExecuteSqlCommand(File.ReadAllText(dlg.FileName, Encoding.UTF8))
            Mouse.OverrideCursor = Nothing
            PersianMessageBox_Mhclass.Show("ورود اطلاعات با موفقیت انجام شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Catch ex As Exception
            Mouse.OverrideCursor = Nothing
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub
End Class
