Imports System.Data.Entity
Imports System.Security.Policy
Imports WsEvdaRia.Gds

Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' Replaces each entry of oldNumbers with the entry of newNumbers at the same index, so the two
    ''' arrays must stay aligned and hold ten entries each. A null input throws on Replace; an empty
    ''' string comes back unchanged.
    ''' </summary>
    Public Shared Function toEnglishNumber(input As String) As String

        Dim newNumbers As String() = New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "0"}
        Dim oldNumbers As String() = New String() {"Û±", "Û²", "Û³", "Û´", "Ûµ", "Û¶", "Û·", "Û¸", "Û¹", "Û°"}
        For i As Integer = 0 To 9
            ' Replacements run one after another on the growing result; the output is made only of
            ' newNumbers digits, so a later pass never re-matches an earlier one.
            input = input.Replace(oldNumbers(i).ToString(), newNumbers(i))
        Next

        Return input
    End Function
    Private Sub txtRadif_KeyUp(sender As Object, e As Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            ' Marks Enter as handled so it does not travel on to other handlers.
            e.Handled = True
            IMGlOADING.Visibility = Visibility.Visible
            ' The busy image and wait cursor are set here on the UI thread, before the work
            ' starts, so they show for the whole load.
            Mouse.OverrideCursor = Cursors.Wait
            ' The load runs on a pool thread. The continuation is scheduled on this window's
            ' synchronization context so loadinShowCompleted can touch controls. By default it
            ' runs even if the load throws.
            Dim job As Task = Task.Factory.StartNew(AddressOf LoadFilterData).ContinueWith(AddressOf FilterDataLoaded, TaskScheduler.FromCurrentSynchronizationContext())

        End If
    End Sub


    Private Sub VaziatSafat_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim item = datagrid.SelectedItem
            Dim idsabt As Integer
            ' The id is the displayed text of the selected row in the column of the first selected
            ' cell. With no selection, a non-TextBlock cell or non-numeric text, the catch shows
            ' the error instead of opening the window.
            Dim celldtv = TryCast(datagrid.SelectedCells.Item(0).Column.GetCellContent(item), TextBlock)
            idsabt = Convert.ToInt32(celldtv.Text)

            Dim vaziatsafar_win As New VaziatSafar
            ' Tag carries the id into VaziatSafar; ShowDialog blocks until it closes.
            vaziatsafar_win.Tag = idsabt
            vaziatsafar_win.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
