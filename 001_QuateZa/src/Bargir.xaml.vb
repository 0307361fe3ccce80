' A record picker window: it lists Bargir rows from the entity context in a DataGrid, filters them
' as the user types, and publishes the chosen row's name and code. Double-click or Enter calls
' sendValue, which finds the row by Code and stores name and code in the shared NameM and IdM
' before closing. The caller reads these through TextValue and AdadValue. A hidden side panel
' (grid2) edits the KhPayane value: btnUpdate2_Click fills it, and btnzir_Click saves it and
' reloads the grid.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class Bargir_form
    ''' <summary>
    ''' One context serves the window's whole lifetime, so the entity looked up in btnzir_Click is
    ''' tracked by the same context that SaveChanges writes.
    ''' </summary>
    Private db As New QuateZaEntities()



    ''' <summary>
    ''' These are Shared, so values stored by sendValue stay readable after the window closes and
    ''' persist until a later selection overwrites them.
    ''' </summary>
    Public Shared NameM, IdM As String

    ''' <summary>
    ''' Returns the shared NameM, so any instance reports the last selection made in any instance.
    ''' </summary>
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

    ''' <summary>
    ''' DragMove throws when the left button is not down, and the empty catch absorbs that.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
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

    Private Sub Bargir_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        With DataGrid
            ' Rows are loaded into memory, sorted by Code as text (so "10" precedes "2"), then the
            ' row named by the fixed placeholder text is removed.
            .ItemsSource = db.Bargir.ToList.OrderBy(Function(c) c.Code).ToList.Where(Function(p) p.name <> "انتخاب کنید").ToList
            .SelectedIndex = 0
        End With
        grid2.Visibility = Visibility.Hidden
        ' Focus starts in the search box so typing filters at once.
        Dim j As Boolean = txtKarbar1.Focus


    End Sub

    Private Sub Ostanha_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged
        If txtKarbar1.Text = "" Then
            DataGrid.ItemsSource = db.Bargir.ToList.Where(Function(p) p.name <> "انتخاب کنید").ToList
        Else
            ' The Contains filter runs in the database query, and the placeholder exclusion runs
            ' in memory after ToList; the Code ordering used at load is not applied here.
            DataGrid.ItemsSource = db.Bargir.Where(Function(c) c.name.Contains(txtKarbar1.Text) Or c.Code.Contains(txtKarbar1.Text) Or c.Mintonaj.Contains(txtKarbar1.Text) Or c.Maxtonaj.Contains(txtKarbar1.Text)).ToList.Where(Function(p) p.name <> "انتخاب کنید").ToList
        End If
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick

        Try
            sendValue()
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub sendValue()

        Dim selectedRowData = DataGrid.SelectedItem

        Dim X As String
        ' The text shown in the first entry of SelectedCells is taken as the Code, so that
        ' column's cell must display Code as a TextBlock.
        Dim ChangeTextGrid As String = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(selectedRowData), Controls.TextBlock).Text
        X = ChangeTextGrid

        Dim selectedBargir = db.Bargir.FirstOrDefault(Function(c) c.Code = X)

        Dim Bargirs = selectedBargir.name

        ' The opener's Tag decides publication: for "true" or "Navgan_form", name and code are
        ' stored and the window closes; any other Tag does nothing.
        If Me.Tag = "true" Then
            Dim New_Ostan As New Bargir()

            NameM = Bargirs.ToString
            IdM = X.ToString
            Me.Close()
        End If

        If Me.Tag = "Navgan_form" Then
            Dim Sanad_Form As New Navgan_form()

            NameM = Bargirs.ToString
            IdM = X.ToString
            Me.Close()
        End If

    End Sub


    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub txtKarbar1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtKarbar1.PreviewKeyDown

        If e.Key = Key.Down Then
            Try
                ' Down arrow moves keyboard focus from the search box onto the first row
                ' container; if that row is not generated, the failure lands in the catch.
                Dim row As DataGridRow = DataGrid.ItemContainerGenerator.ContainerFromIndex(0)
                Input.FocusManager.SetIsFocusScope(row, True)
                Input.FocusManager.SetFocusedElement(row, row)

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        ' Enter on the grid selects the current row, just as a double-click does.
        If e.Key = Key.Return Then
            'or some other key

            Try
                sendValue()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txtKarbar1.Text = ""
    End Sub

    Private Sub DataGrid_SelectedCellsChanged(sender As Object, e As SelectedCellsChangedEventArgs) Handles DataGrid.SelectedCellsChanged

    End Sub

    Private Sub btnzir_Click(sender As Object, e As RoutedEventArgs)
        Try

            Dim m As String
            ' A blank value is saved as 0.
            If txtArzesh.Text = "" Then
                txtArzesh.Text = "0"
            End If
            ' The Tag holds the Code that btnUpdate2_Click stored when it opened the panel.
            m = txtArzesh.Tag
            Dim UpdateValue = db.Bargir.FirstOrDefault(Function(c) c.Code = m)
            ' The text is converted implicitly to KhPayane's type; text that cannot be converted
            ' throws, which shows the error message instead of saving.
            UpdateValue.KhPayane = txtArzesh.Text

            Dim S = db.SaveChanges()


            Dim yessucsses = MhclassLib.PersianMessageBox_Mhclass.Show("ثبت با موفقیت انجام شد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Success)

            With DataGrid
                ' The grid reloads from the context so the saved value appears.
                .ItemsSource = db.Bargir.ToList.OrderBy(Function(c) c.Code).ToList.Where(Function(p) p.name <> "انتخاب کنید").ToList

            End With
            grid2.Visibility = Visibility.Hidden


        Catch ex As Exception
            Dim yes = MhclassLib.PersianMessageBox_Mhclass.Show("مشکلی در مرحله ثبت به وجود آمده است", "خطا", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)

        End Try
    End Sub

    Private Sub btnUpdate2_Click(sender As Object, e As RoutedEventArgs)

        Try


            Dim selectedRowData = DataGrid.SelectedItem

            Dim X As String
            Dim ChangeTextGrid As String = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(selectedRowData), Controls.TextBlock).Text
            X = ChangeTextGrid

            Dim selectedBargir = db.Bargir.FirstOrDefault(Function(c) c.Code = X)


            lblNameBargir.Content = selectedBargir.name
            ' A null KhPayane shows as an empty box, which a later save turns into 0.
            txtArzesh.Text = If(selectedBargir.KhPayane.HasValue, CStr(selectedBargir.KhPayane.Value), "")
            txtArzesh.Tag = selectedBargir.Code
            ' Shown only after the lookup succeeds, so a failed lookup leaves the panel closed.
            grid2.Visibility = Visibility.Visible
        Catch ex As Exception

        End Try


    End Sub

    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs)
        ' Hides the panel without saving; txtArzesh.Tag keeps the last Code.
        grid2.Visibility = Visibility.Hidden
    End Sub
End Class
