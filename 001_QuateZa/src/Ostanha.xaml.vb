Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class Ostanha
    ''' <summary>
    ''' Shared fields: every instance reads and writes the same values, so the last selection stays
    ''' readable after this window closes.
    ''' </summary>
    Private M As Moshakhasat
    Public Shared NameM As String
    Public Shared IdM As String

    Private db As New QuateZaEntities
    ''' <summary>
    ''' Set to True by the close image and the Escape key, and to False only after a successful
    ''' selection in sendValue.
    ''' </summary>
    Public Shared StatusClose As Boolean = False 'true ---> موقعیکه با دکمه Esc بسته شده است

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)

        ' DragMove throws unless the left mouse button is down, so failures are ignored and the
        ' window simply does not move.
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        StatusClose = True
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

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick

        sendValue()
    End Sub

    ''' <summary>
    ''' Runs only when Tag is set; otherwise the window stays open. The code is the text of the
    ''' second selected cell (index 1), and the name is then looked up in Ostan by that code.
    ''' </summary>
    Public Sub sendValue()
        If Tag IsNot Nothing Then
            Dim ID As String

            Dim currentRowIndex As Object = DataGrid.SelectedItem
            ' Requires a selected row and at least two selected cells, or the cell at index 1
            ' could not be read.
            If currentRowIndex Is Nothing OrElse DataGrid.SelectedCells.Count < 2 Then Exit Sub
            ID = TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(currentRowIndex), TextBlock).Text

            NameM = db.Ostan.Where(Function(a) a.Code = ID).FirstOrDefault.Name
            IdM = ID.ToString

            StatusClose = False
            Close()
        End If

    End Sub

    Public ReadOnly Property TextValue
        Get
            Return NameM
        End Get
    End Property

    Public ReadOnly Property AdadValue
        Get
            Return IdM
        End Get
    End Property

    Private Sub Ostanha_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' Loads all rows and selects the first, so Enter works without clicking.
        DataGrid.ItemsSource = db.Ostan.ToList
        Dim d = txtKarbar1.Focus()
        DataGrid.SelectedIndex = 0
    End Sub

    Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged
        ' An empty box restores the full list. Otherwise rows whose name or code contains the
        ' typed text are kept.
        If txtKarbar1.Text = "" Then
            DataGrid.ItemsSource = db.Ostan.ToList
        Else
            DataGrid.ItemsSource = db.Ostan.Where(Function(x) x.Name.Contains(Me.txtKarbar1.Text) Or x.Code.Contains(Me.txtKarbar1.Text)).ToList
        End If

    End Sub

    Private Sub Ostanha_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Escape Then
            StatusClose = True
            Close()
        End If

    End Sub

    Private Sub txtKarbar1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtKarbar1.PreviewKeyDown
        If e.Key = Key.Down Then

            Try
                ' The container is Nothing when no row has been generated, for example with an
                ' empty list. Any exception is swallowed and focus stays in the text box.
                Dim row = DirectCast(DataGrid.ItemContainerGenerator.ContainerFromIndex(0), DataGridRow)
                System.Windows.Input.FocusManager.SetIsFocusScope(row, True)
                System.Windows.Input.FocusManager.SetFocusedElement(row, row)
            Catch ex As Exception
            End Try

        End If
    End Sub

    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown

        ' Enter in the grid picks the row just like a double-click.
        If e.Key = Key.Enter Then
            sendValue()
        End If


    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)

        txtKarbar1.Text = ""
    End Sub
End Class
