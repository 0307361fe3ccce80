' Shows a DataTable handed in through the window's Tag as a grid, and lets the user pick a row by
' double-clicking it. The pick stores the text of the third selected cell in the shared shobe
' field and closes the window, so callers set Tag before showing the window and read shobe after
' it closes. Escape and the close button shut down the whole application, not just this window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Class DbWeb
 Dim db As New QuateZaEntities
 ''' <summary>
 ''' Shared, so the picked value stays readable after the window closes; it keeps the last pick
 ''' until another one overwrites it.
 ''' </summary>
 Public Shared shobe As String = ""
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Application.Current.Shutdown()
        End If
    End Sub
    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
        End If
    End Sub
    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        Dim Dt As New DataTable
        ' Tag must already hold a DataTable when Loaded fires; the grid binds to the table's
        ' default view rather than the table itself.
        Dt = Me.Tag
        Dim dv As DataView = Dt.DefaultView
        DataGrid_Copy.ItemsSource = dv
    End Sub
    ''' <summary>
    ''' Both PreviewKeyDown handlers run on Escape, and each one ends the application.
    ''' </summary>
    Private Sub kala_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Application.Current.Shutdown()
        End If
    End Sub
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)

        Sazman.Abort()
        ' Clears the busy overlay once the abort call returns.
        busyIndicator.IsBusy = False
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws when the left mouse button is not down, so the empty Catch keeps
            ' other clicks from crashing the window.
            DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
    End Sub
    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Application.Current.Shutdown()
    End Sub

    Private Sub DataGrid_Copy_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid_Copy.MouseDoubleClick
        Dim currentcell As Object = DataGrid_Copy.SelectedItem
        ' SelectedCells(2) is the third cell in the current selection; with fewer than three
        ' selected cells the index throws, and if that cell is not shown as a TextBlock, TryCast
        ' returns Nothing.
        Dim name As String = Convert.ToString(TryCast(Me.DataGrid_Copy.SelectedCells(2).Column.GetCellContent(currentcell), TextBlock).Text)
        shobe = name
        Close()


    End Sub

End Class
