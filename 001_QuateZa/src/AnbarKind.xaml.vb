' Lists every AnbarKind row from the QuateZaEntities context in a DataGrid when the window loads.
' The rectangles and label let the user drag the window, and the image, the button and Escape
' close it.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Public Class AnbarKind_form

    Dim Db1 As New QuateZaEntities
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left mouse button is not down, so the empty catch ignores such
        ' presses.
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

    Private Sub VasileName_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' ToList runs the query once, so the grid shows a snapshot taken at load time, and focus
        ' plus index 0 put the keyboard on the first row.
        DataGrid.ItemsSource = Db1.AnbarKind.ToList
        DataGrid.Focus()
        DataGrid.SelectedIndex = 0
    End Sub

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
End Class
