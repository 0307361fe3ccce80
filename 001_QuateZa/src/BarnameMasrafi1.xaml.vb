Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' Batches of bill forms received (BarnameMasrafi): first and last number, serial, date and
''' whether the batch is the active one that the bill form takes its serial from.
''' </summary>
Public Class BarnameMasrafi1
    Dim db As New QuateZaEntities

    ''' <summary>
    ''' Counts the bills of this serial whose number lies in batch Id's range Shomare1..Shomare2.
    ''' Once every number of the range is used, the batch is closed (Vaziat False), so the bill
    ''' form no longer takes it as the active batch.
    ''' </summary>
    Public Shared Sub mohasebe(Id As Long, Serial As String)
        Dim db As New QuateZaEntities
        Dim batch = db.BarnameMasrafi.Where(Function(x) x.Id = Id).FirstOrDefault
        Dim az, ta As Long
        If batch Is Nothing OrElse Not Long.TryParse(batch.Shomare1, az) OrElse Not Long.TryParse(batch.Shomare2, ta) Then Exit Sub
        Dim shomareha = db.Barnameh.Where(Function(b) b.SerialBarnameh = Serial).Select(Function(b) b.ShomareBarnameh).ToList
        Dim used = shomareha.Where(Function(s) Val(s) >= az And Val(s) <= ta).Distinct.Count
        If used > ta - az Then
            batch.Vaziat = False
            db.SaveChanges()
        End If
    End Sub

    Private Sub BarnameMasrafi1_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        db.BarnameMasrafi.Load()
        DataGrid.ItemsSource = db.BarnameMasrafi.Local
    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs)
        Try
            DataGrid.CommitEdit(DataGridEditingUnit.Row, True)
            db.SaveChanges()
            PersianMessageBox_Mhclass.Show("ثبت شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطا در ثبت" & vbCrLf & ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    Private Sub BarnameMasrafi1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Close()
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub
End Class
