' Shows every Package record from the entity context in a grid, filters it as the user types, and
' hands one chosen value back to the caller through shared fields. The caller sets Tag to "Id" or
' "Name" before showing the window. A double-click or Enter then stores the text of the first
' selected cell in IdM or NameM and closes the window. Escape and the close image clear IdM, so a
' caller reading IdM after close sees Nothing when no choice was made.
Imports System.Data.Entity
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Partial Public Class Package_form
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Shared, so the values outlive the window and stay set until the next selection or reset.
    ''' </summary>
    Public Shared NameM As String
    Public Shared IdM As String
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws unless the left button is down, and the error is ignored.
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        IdM = Nothing
        Close()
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
        Close()
    End Sub

    Private Sub Package_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' All rows load first and row 0 is selected, but keyboard focus ends on the search box.
        DataGrid.ItemsSource = db.Package.Select(Function(x) x).ToList
        DataGrid.Focus()
        DataGrid.SelectedIndex = 0
        txtKarbar1.Focus()
    End Sub

    Private Sub Package_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
            IdM = Nothing
        End If
    End Sub

    Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged
        If txtKarbar1.Text = "" Then
            DataGrid.ItemsSource = db.Package.Select(Function(x) x).ToList
        Else
            ' A row matches when either Code or name contains the text, for example "ab" matches
            ' the code "CAB1" only if case is ignored by the store.
            DataGrid.ItemsSource = db.Package.Where(Function(x) x.Code.Contains(txtKarbar1.Text) Or x.name.Contains(txtKarbar1.Text)).ToList
        End If
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        Dim Item As Object = DataGrid.SelectedItem
        ' Any other Tag stores nothing and leaves the window open.
        If Tag = "Id" Then
            Try
                ' If the cell is not a TextBlock, TryCast yields Nothing, the call throws, and the
                ' window stays open.
                IdM = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(Item), TextBlock).Text.ToString
                Close()
            Catch ex As Exception

            End Try

        End If
        If Tag = "Name" Then
            Try
                NameM = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(Item), TextBlock).Text.ToString
                Close()
            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txtKarbar1.Text = ""
    End Sub

    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Enter takes the same path as a double-click, which never reads its event argument.
            DataGrid_MouseDoubleClick(sender, Nothing)
        End If
    End Sub
End Class
