' Lookup window that lists InsuranceCompany rows from an Entity Framework context, filters them as
' the user types, and hands back the chosen row's Id and Fname. A double-click or Enter on the
' grid runs sendvalue, which stores the choice in shared fields and closes the window. Callers
' read those fields afterwards through TextValue and AdadValue. Escape, the close image and the
' button close the window without choosing.
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.Entity.Validation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class InsuranceCompany_form



    ''' <summary>
    ''' One context lives as long as the window, so the load query and every filter keystroke go
    ''' through the same instance.
    ''' </summary>
    Dim db As QuateZaEntities = New QuateZaEntities()
    ''' <summary>
    ''' These are shared rather than per-instance, so the last chosen values outlive the closed
    ''' window and every instance sees them.
    ''' </summary>
    Public Shared NameM As String
    Public Shared IdM As String

    Public ReadOnly Property TextValue As Object
        Get
            Return NameM
        End Get
    End Property

    Public ReadOnly Property AdadValue As Object
        Get
            Return IdM
        End Get
    End Property

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)


        ' DragMove throws if the left mouse button is not down, so the exception is ignored and no
        ' drag starts.
        Try
            DragMove()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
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

    Private Sub InsuranceCompany_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        DataGrid.ItemsSource = db.InsuranceCompany.ToList

        DataGrid.Focus()

        ' Row 0 is selected after the grid gets focus, then focus moves to the search box so the
        ' user can type at once.
        DataGrid.SelectedIndex = 0

        txtKarbar1.Focus()
    End Sub

    Private Sub InsuranceCompany_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub

    Private Sub txtKarbar1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtKarbar1.PreviewKeyDown
        If e.Key = Key.Down Then
            Dim item As DataGridRow
            Try
                ' The Down arrow moves keyboard focus from the search box onto the first row; if
                ' that row has no generated container, the call fails and the key is ignored.
                item = DataGrid.ItemContainerGenerator.ContainerFromIndex(0)

                FocusManager.SetIsFocusScope(item, True)
                FocusManager.SetFocusedElement(item, item)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged
        ' An empty box shows all companies unsorted. Otherwise only rows whose Id or Fname
        ' contains the text are kept, sorted by Fname; for example, typing 12 keeps Id 3120.
        If txtKarbar1.Text = "" Then
            DataGrid.ItemsSource = db.InsuranceCompany.ToList

        Else
            DataGrid.ItemsSource = db.InsuranceCompany.Where(Function(c) c.Id.Contains(txtKarbar1.Text) Or c.Fname.Contains(txtKarbar1.Text)).OrderBy(Function(c) c.Fname).ToList
        End If
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        sendvalue()
    End Sub
    Protected Sub sendvalue()
        ' Any failure, such as no selected cell or an Id that is no longer stored, leaves NameM
        ' and IdM unchanged and the window open.
        Try
            Dim item = DataGrid.SelectedItem
            ' The Id is read from the text of the first selected cell's column, so that column
            ' must show the Id in a TextBlock.
            Dim CellContent = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(item), TextBlock)
            Dim Id = CellContent.Text


            Dim kala As InsuranceCompany = db.InsuranceCompany.Where(Function(c) c.Id = Id).FirstOrDefault


            ' Values are published only when Tag equals this exact text; otherwise nothing
            ' changes.
            If Me.Tag = "انتخاب شرکت بیمه" Then

                NameM = kala.Fname.ToString
                IdM = Id.ToString
                Me.Close()

            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        If e.Key = Key.Enter Then
            sendvalue()

        End If
    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing the box raises TextChanged, which reloads the full list.
        txtKarbar1.Text = ""

    End Sub
End Class
