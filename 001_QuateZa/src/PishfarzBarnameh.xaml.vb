Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The bill defaults (Pishfarz). The bill form reads the first row, so a row can be added only
''' while the table is empty.
''' </summary>
Public Class PishfarzBarnameh
    ''' <summary>
    ''' The grid edits this context's Local collection directly, so a row added in the grid becomes
    ''' an insert on SaveChanges.
    ''' </summary>
    Dim db As New QuateZaEntities

    Private Sub PishfarzBarnameh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Load fills Local. Without it, Local would be empty and the grid would show no rows.
        db.Pishfarz.Load()
        ' A new row can be entered only while there is none, which keeps the table at a single
        ' row.
        DataGrid.CanUserAddRows = db.Pishfarz.Local.Count = 0
        DataGrid.ItemsSource = db.Pishfarz.Local
    End Sub

    Private Sub DataGrid_AutoGeneratingColumn(sender As Object, e As DataGridAutoGeneratingColumnEventArgs)
        If e.PropertyName = "ID" Then e.Column.IsReadOnly = True
    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' The row being edited is committed first, so its values are in Local before the save.
            DataGrid.CommitEdit(DataGridEditingUnit.Row, True)
            db.SaveChanges()
            ' Once the first row is saved, the grid's new-row line is removed.
            DataGrid.CanUserAddRows = db.Pishfarz.Local.Count = 0
            PersianMessageBox_Mhclass.Show("ثبت شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Catch ex As Exception
            ' When the save fails, the context keeps the pending changes, and a later Save tries
            ' them again.
            PersianMessageBox_Mhclass.Show("خطا در ثبت" & vbCrLf & ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    Private Sub PishfarzBarnameh_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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
