Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The steel hall's file: FileFooladKarkhane's programmes narrowed to one hall (saloon), printed
''' through the same report with this page's name.
''' </summary>
Public Class FileFooladSalon
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Holds the last filtered result. Print uses this list, not the grid, with the date boxes'
    ''' current text as the range.
    ''' </summary>
    Dim rows As New List(Of Sp_GarveraMogeyat_Result)

    Private Sub FileFooladSalon_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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

    Private Sub FileFooladSalon_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim sal As New Arash.PersianDate(Now)
        txtTarikhAz.Text = sal.AddDays(-5).ToString()
        ' The same five-days-back to three-days-ahead default as FileFooladKarkhane, filtered on
        ' open.
        txtTarikhTa.Text = sal.AddDays(3).ToString()
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        ' The dates are compared as text, which holds only when both have the same zero-padded
        ' yyyy/mm/dd form.
        If txtTarikhAz.Text > txtTarikhTa.Text Then
            PersianMessageBox_Mhclass.Show("تاریخ شروع نمی تواند از تاریخ پایان بیشتر باشد!", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        ' The procedure filters by date; the hall filter then runs in memory on the full list. The
        ' hall is turned into text (Nothing gives "") and kept when it contains the box text, so
        ' an empty box keeps every row and "3" also keeps hall 13.
        rows = db.Sp_GarveraMogeyat(txtTarikhAz.Text.Replace("/", ""), txtTarikhTa.Text.Replace("/", "")).ToList().
            Where(Function(x) Convert.ToString(x.saloon).Contains(txtSaloon.Text)).ToList()
        datagrid.ItemsSource = rows
        lbl1.Content = "تعداد: " + rows.Count.ToString
    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        If rows.Count = 0 Then
            PersianMessageBox_Mhclass.Show("اطلاعاتی در جدول وجود ندارد !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        ' Same table builder and report as FileFooladKarkhane; only the title passed differs.
        PrintChap.FileFooladKarkhane(FileFooladKarkhane.ToTable(rows), lblTitle.Content.ToString, txtTarikhAz.Text & " - " & txtTarikhTa.Text)
    End Sub
End Class
