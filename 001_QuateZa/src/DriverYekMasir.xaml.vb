Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' One-way driver report: the bills of a date-and-time range that Sp_DriverToWay returns for a
''' destination city code and loader code.
''' </summary>
Public Class DriverYekMasir
    ''' <summary>
    ''' One context for the window's life; each filter click calls the stored procedure through it.
    ''' </summary>
    Dim db As New QuateZaEntities

    Private Sub DriverYekMasir_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the button is no longer pressed, so the failure is ignored.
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

    Private Sub DriverYekMasir_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The defaults cover the last thirty days, from 00:00 thirty days ago to 23:59 today,
        ' written as Persian date text.
        Dim PersianDateNow As New Arash.PersianDate(Now)
        txtTarikhAz.Text = PersianDateNow.AddDays(-30).ToString()
        txtTarikhTa.Text = PersianDateNow.ToString()
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Dates, times, city code and loader code go to the procedure exactly as typed. Any
            ' error it raises lands in the catch and is shown in a message box.
            datagrid.ItemsSource = db.Sp_DriverToWay(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, txtCityCode.Text, txtBargirCode.Text).ToList
            ' The count is read from the grid after binding, so it equals the number of rows the
            ' procedure returned.
            lbl1.Content = "تعداد: " + datagrid.Items.Count.ToString
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub
End Class
