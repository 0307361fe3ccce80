Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' Industrial units (GarveraCity): rows are edited in the grid and written by Save. A caller that
''' wants a pick sets Tag; the grid is then read-only and a double-click or Enter returns the row.
''' </summary>
Public Class Mobarake_City
    Dim db As New QuateZaEntities

    Public Shared NameM As String
    Public Shared IdM As String
    ''' <summary>
    ''' False only when the last opening ended with a pick.
    ''' </summary>
    Public Shared closestate As Boolean = True

    Private Sub Mobarake_City_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        closestate = True
        db.GarveraCity.Load()
        DataGrid.ItemsSource = db.GarveraCity.Local
        DataGrid.IsReadOnly = Tag IsNot Nothing
        btnSave.IsEnabled = Tag Is Nothing
        DataGrid.SelectedIndex = 0
        txt1.Focus()
    End Sub

    Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt1.TextChanged
        ' The view refuses a new filter while a row is being edited.
        DataGrid.CommitEdit(DataGridEditingUnit.Row, True)
        CollectionViewSource.GetDefaultView(DataGrid.ItemsSource).Filter =
            Function(o) (CType(o, GarveraCity).mobcitycode & " " & CType(o, GarveraCity).mobcityname).Contains(txt1.Text)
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

    Private Sub sendValue()
        Dim row = TryCast(DataGrid.SelectedItem, GarveraCity)
        If Tag Is Nothing OrElse row Is Nothing Then Exit Sub
        IdM = row.mobcitycode
        NameM = row.mobcityname
        closestate = False
        Close()
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        sendValue()
    End Sub

    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        If e.Key = Key.Enter AndAlso Tag IsNot Nothing Then
            e.Handled = True
            sendValue()
        End If
    End Sub

    Private Sub Mobarake_City_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txt1.Text = ""
    End Sub
End Class
