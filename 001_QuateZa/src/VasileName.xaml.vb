' A lookup window lists VasileName records from a QuateZaEntities context in a DataGrid and
' filters them as the user types. It returns the chosen row through shared fields. On load it
' fills the grid, preselects row 0 and focuses the search box, and Down moves focus to the first
' row. Double-click or Enter runs DoubleClick, which reads the row's first two cells. Only when
' the window's Tag is "FullNaghl" does it store them in IdM and NameM and close, so callers set
' Tag before showing the window and read TextValue or AdadValu afterwards.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class VasileName_form
    Inherits Window
    ''' <summary>
    ''' A single context instance serves the load query and every search query.
    ''' </summary>
    Dim c As New QuateZaEntities

    ''' <summary>
    ''' Shared fields keep the last pick after the window closes and are common to all instances.
    ''' </summary>
    Public Shared NameM As String
    Public Shared IdM As String
    Public ReadOnly Property TextValue
        Get
            Return NameM
        End Get
    End Property
    Public ReadOnly Property AdadValu
        Get
            Return IdM

        End Get
    End Property

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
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
        DataGrid.ItemsSource = c.VasileName.ToList()
        DataGrid.Focus()
        ' Preselecting row 0 gives Enter and double-click a row before the user moves.
        DataGrid.SelectedIndex = 0

        txtKarbar1.Focus()
    End Sub

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If

    End Sub
    Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged


        ' An empty box restores the full list instead of running a Contains query.
        If txtKarbar1.Text = "" Then
            DataGrid.ItemsSource = c.VasileName.ToList()
            Exit Sub
        End If


        'ادامه کد جستجو
        DataGrid.ItemsSource = c.VasileName.Where(Function(s) s.Id.Contains(txtKarbar1.Text) Or s.name.Contains(txtKarbar1.Text)).ToList()

    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        DoubleClick()
    End Sub
    Sub DoubleClick()

        Try
            ' Cell 0 becomes IdM and cell 1 becomes NameM, so the grid must keep that column
            ' order; any missing selection or non-TextBlock cell throws and is caught.
            Dim mySelectedItem = DataGrid.SelectedItem
            'کدملی
            Dim txtNaghl = TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(mySelectedItem), TextBlock).Text
            'کدحمل
            Dim txtKodHaml = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(mySelectedItem), TextBlock).Text
            ' With any other Tag nothing is stored and the window stays open.
            If Tag = "FullNaghl" Then
                Dim win2 As New NavganAdd

                IdM = txtKodHaml.ToString
                NameM = txtNaghl.ToString

                Me.Close()
                Return
            End If


        Catch ex As Exception

        End Try
    End Sub




    Private Sub txtKarbar1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtKarbar1.PreviewKeyDown
        If e.Key = Key.Down Then

            Try
                ' This is Nothing when no row 0 exists yet, for example after an empty search, and
                ' the resulting exception is caught.
                Dim row0 As DataGridRow = DataGrid.ItemContainerGenerator.ContainerFromIndex(0)
                Input.FocusManager.SetIsFocusScope(row0, True)
                Input.FocusManager.SetFocusedElement(row0, row0)

            Catch ex As Exception

            End Try
        End If
    End Sub


    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        Try
            If e.Key = Key.Enter Then
                DoubleClick()

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txtKarbar1.Text = ""
    End Sub
End Class
