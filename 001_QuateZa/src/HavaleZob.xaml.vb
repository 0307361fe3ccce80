Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' The factory transfers of a range of dates (Sp_BarnameKhodkar): each transfer's goods line with
''' its released weight and the dates it is released for.
''' </summary>
Public Class HavaleZob
    ''' <summary>
    ''' A single context serves the window, so every filter call goes through it.
    ''' </summary>
    Dim db As New QuateZaEntities

    Private Sub HavaleZob_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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

    Private Sub HavaleZob_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim PersianDateNow As New Arash.PersianDate(Now)
        ' The range opens as the last 30 days up to today, in Persian date text.
        txtTarikhAz.Text = PersianDateNow.AddDays(-30).ToString()
        txtTarikhTa.Text = PersianDateNow.ToString()
        ' Runs the filter once on load, so the grid starts filled.
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        ' The box text goes to the stored procedure unparsed; ToList materializes the result, so
        ' the grid binds to a fixed list and the count below matches it.
        datagrid.ItemsSource = db.Sp_BarnameKhodkar(txtTarikhAz.Text, txtTarikhTa.Text).ToList
        ' Shows the number of rows now in the grid.
        lbl1.Content = "تعداد: " + datagrid.Items.Count.ToString
    End Sub
End Class
