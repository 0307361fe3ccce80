Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The steel factory's file: the traffic programmes (Sp_GarveraMogeyat) of a range of dates, printed
''' through PrintChap.FileFooladKarkhane with this page's name and the range.
''' </summary>
Public Class FileFooladKarkhane
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Holds the last filter result. Print sends these rows, not the grid, together with the date
    ''' boxes' current text as the range.
    ''' </summary>
    Dim rows As New List(Of Sp_GarveraMogeyat_Result)

    Private Sub FileFooladKarkhane_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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

    Private Sub FileFooladKarkhane_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim sal As New Arash.PersianDate(Now)
        ' The default window runs from five days back to three days ahead. Loaded then runs the
        ' filter, so the grid is filled on open.
        txtTarikhAz.Text = sal.AddDays(-5).ToString()
        txtTarikhTa.Text = sal.AddDays(3).ToString()
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        ' The dates are compared as text, which orders correctly only when both use the same
        ' zero-padded form, e.g. "1402/09/05" before "1402/10/01".
        If txtTarikhAz.Text > txtTarikhTa.Text Then
            PersianMessageBox_Mhclass.Show("تاریخ شروع نمی تواند از تاریخ پایان بیشتر باشد!", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        ' The procedure takes the dates as digits only, as FileFooladKarkhane_View sends them.
        rows = db.Sp_GarveraMogeyat(txtTarikhAz.Text.Replace("/", ""), txtTarikhTa.Text.Replace("/", "")).ToList()
        datagrid.ItemsSource = rows
        lbl1.Content = "تعداد: " + rows.Count.ToString
    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        ' An empty last result stops the print before any report is built.
        If rows.Count = 0 Then
            PersianMessageBox_Mhclass.Show("اطلاعاتی در جدول وجود ندارد !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        ' The report takes its heading from lblTitle, which is how FileFooladSalon reuses this
        ' report under its own name.
        PrintChap.FileFooladKarkhane(ToTable(rows), lblTitle.Content.ToString, txtTarikhAz.Text & " - " & txtTarikhTa.Text)
    End Sub

    ''' <summary>
    ''' The rows as the report's "dtSearch" table, one column per result property.
    ''' </summary>
    Public Shared Function ToTable(rows As IEnumerable(Of Sp_GarveraMogeyat_Result)) As DataTable
        Dim dt As New DataTable("dtSearch")
        ' The column order follows the order in which reflection returns the properties, and each
        ' row's values are taken in that same order.
        Dim props = GetType(Sp_GarveraMogeyat_Result).GetProperties
        For Each p In props
            ' A column added by name alone is a String column, so each value is stored as its
            ' text.
            dt.Columns.Add(p.Name)
        Next
        For Each r In rows
            ' One row is added per result, so an empty list gives a table with columns and no
            ' rows.
            dt.Rows.Add(props.Select(Function(p) p.GetValue(r)).ToArray)
        Next
        Return dt
    End Function
End Class
