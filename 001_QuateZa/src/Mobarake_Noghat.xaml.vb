' A window for the GarveraNB records (PointB and PointBC). It lists them in a grid, newest ID
' first, filters them as the user types in txt1 and txt2, and adds, edits or deletes rows through
' the griddarj entry panel. The panel's button caption decides whether saving inserts a new row or
' updates the selected one. A double-click can instead pick a row and hand it back through the
' shared fields IdM and NameM, with closestate telling the opener how the window ended. All reads
' and writes go through one context held for the window's lifetime. Edit and delete read the ID
' from the first selected cell and the names from the second and third, so the grid's column order
' matters.
Imports System.Data
Imports System.Data.Entity
Imports System.Text
Imports QuateZa.Security
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Xceed.Wpf.Toolkit

Public Class Mobarake_Noghat
    ''' <summary>
    ''' One context serves every handler, so the rows edited or removed are the ones it tracks, and
    ''' each reload of the grid reads from it.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Shared so the opener can read it after this window closes. A double-click pick sets it
    ''' False; the close button, the image and Escape set it True.
    ''' </summary>
    Public Shared closestate As Boolean = False

    Public Shared NameM As String
    ''' <summary>
    ''' After a pick this ends up holding the picked row's PointB text, not its ID.
    ''' </summary>
    Public Shared IdM As String
    Private Sub Rectangle_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            ' DragMove throws unless the left mouse button is down, and that exception is
            ' swallowed here.
            DragMove()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Image_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        closestate = True
        Me.Close()


    End Sub

    Private Sub Label_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        closestate = True
        Me.Close()
    End Sub

    Private Sub Fishvarizi_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Loads every row into memory before sorting, so IDs 1, 2, 3 show as 3, 2, 1, and
        ' SelectedIndex 0 then selects the newest row.
        DataGrid.ItemsSource = db.GarveraNB.ToList().OrderByDescending(Function(a) a.ID).ToList
        txt1.Focus()
        DataGrid.SelectedIndex = 0
        griddarj.Visibility = Visibility.Hidden
    End Sub
    Private Sub Ostanha_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Escape Then
            closestate = True
            Me.Close()
        End If

    End Sub
    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs) Handles btnbstan.Click
        griddarj.Visibility = Visibility.Hidden
    End Sub

    Protected Sub search()

        ' Runs in the database on each keystroke in either filter box, and a row must match both
        ' boxes. The result is not re-sorted, so filtering drops the newest-first order.
        DataGrid.ItemsSource = db.GarveraNB.Where(Function(a) a.PointB.Contains(txt1.Text) And a.PointBC.Contains(txt2.Text)).ToList()


    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        txtPointB.Tag = txtPointB.Text
        If txtPointB.Text = "" Then
            Call MhclassLib.PersianMessageBox_Mhclass.Show("نام نقطه را وارد کنید", "", MsgMhButton.Ok, MsgMhIcon.Warning_Red)
        Else
            ' Exact, case-sensitive comparison done in memory over all rows, so "a1" is not
            ' counted as a duplicate of "A1".
            Dim x As Integer = db.GarveraNB.ToList().Where(Function(a) a.PointB = txtPointB.Text).Count


            ' The caption is set by Button_Click_1 (insert) or Button_Click_2 (edit), and this
            ' comparison selects the matching branch.
            If btn.Content = "ذخیره" Then
                If x > 0 Then
                    Call MhclassLib.PersianMessageBox_Mhclass.Show("نام جدید تکراری است", "", MsgMhButton.Ok, MsgMhIcon.Warning_Red)
                Else
                    Dim i As New GarveraNB
                    i.PointB = txtPointB.Text
                    i.PointBC = txtPointBC.Text

                    db.GarveraNB.Add(i)
                    db.SaveChanges()
                    MhclassLib.PersianMessageBox_Mhclass.Show("نام مرحله با موفقیت ذخیره شد", "", MsgMhButton.Ok, MsgMhIcon.Done)
                End If
            ElseIf btn.Content = "ویرایش" Then

                Dim selectedID As Integer
                Try
                    Dim item As Object = DataGrid.SelectedItem
                    ' The first cell's text is converted implicitly to Integer. With no selection,
                    ' SelectedCells(0) throws, the user is told no row is selected, and nothing is
                    ' saved.
                    selectedID = TryCast(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(item), TextBlock), TextBlock).Text
                Catch ex As Exception

                    Dim ans1 As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("سطری انتخاب نشده است", "", MsgMhButton.Ok, MsgMhIcon.Error)

                    Exit Sub
                End Try

                Dim m = db.GarveraNB.Where(Function(a) a.ID = selectedID).[Select](Function(a) a).FirstOrDefault

                m.PointB = txtPointB.Text
                m.PointBC = txtPointBC.Text
                db.SaveChanges()

                Dim ans As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("سطر مورد نظر با موفقیت ویرایش شد", "", MsgMhButton.Ok, MsgMhIcon.Done)

            End If

            ' Runs after every branch, including a rejected duplicate, so the panel closes and the
            ' inputs are cleared even when nothing was saved.
            DataGrid.ItemsSource = db.GarveraNB.ToList().OrderByDescending(Function(a) a.ID).ToList
            griddarj.Visibility = Visibility.Hidden
            txtPointB.Text = ""
            txtPointBC.Text = ""


        End If
    End Sub

    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub

    Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim tb = CType(sender, TextBox)
        ' Reformats numbers with the current culture's group separators, for example "1234" to
        ' "1,234". Setting Text moves the caret to the start, so the next line puts it back at the
        ' end.
        If Not tb.Text = String.Empty And IsNumeric(tb.Text) Then
            tb.Text = Double.Parse(tb.Text.Replace(",", "")).ToString("n0")
            tb.Select(tb.Text.Length, 0)
        End If
    End Sub
    Protected Sub typeNumber(sender As Object, e As TextCompositionEventArgs)
        ' Only the last character of the composed text is checked: "a" is rejected and "7" is
        ' accepted.
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True

        End If
    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txt1.Text = ""
    End Sub

    Private Sub btnEmpty2_Click(sender As Object, e As RoutedEventArgs)
        txt2.Text = ""
    End Sub

    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        ' Opens the entry panel empty, in insert mode.
        griddarj.Visibility = Visibility.Visible
        txtPointB.Text = ""
        txtPointBC.Text = ""
        btn.Content = "ذخیره"
    End Sub

    Private Sub Button_Click_2(sender As Object, e As RoutedEventArgs)
        Try
            Dim item As Object = DataGrid.SelectedItem
            ' The caption and the panel are changed before the cells are read, so a failed read
            ' still leaves the panel open in edit mode.
            btn.Content = "ویرایش"
            griddarj.Visibility = Visibility.Visible

            txtPointB.Text = TryCast(TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(item), TextBlock), TextBlock).Text
            txtPointBC.Text = TryCast(TryCast(DataGrid.SelectedCells(2).Column.GetCellContent(item), TextBlock), TextBlock).Text

        Catch ex As Exception
            Dim ans As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("سطری انتخاب نشده است", "", MsgMhButton.Ok, MsgMhIcon.Error)
        End Try


    End Sub

    Private Sub Button_Click_3(sender As Object, e As RoutedEventArgs)

        Try
            Dim item As Object = DataGrid.SelectedItem
            ' The name from the second cell is used only in the confirmation prompt. The ID from
            ' the first cell picks the row to remove.
            Dim mm As String = TryCast(TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(item), TextBlock), TextBlock).Text
            Dim selectedID As Integer = TryCast(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(item), TextBlock), TextBlock).Text

            ' Nothing is removed unless the user answers Yes. Any exception along the way, not
            ' only a missing selection, shows the no-row message.
            Dim ans As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("آیا از حذف  " & mm & "اطمینان دارید؟", "", MsgMhButton.Yes_No, MsgMhIcon.Warning_Yellow)
            If ans = MessageBoxResult.Yes Then
                Dim m = db.GarveraNB.Where(Function(a) a.ID = selectedID).[Select](Function(a) a).FirstOrDefault
                db.GarveraNB.Remove(m)
                db.SaveChanges()

                Dim ans1 As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("سطر مورد نظر با موفقیت پاک شد", "", MsgMhButton.Ok, MsgMhIcon.Done)

                DataGrid.ItemsSource = db.GarveraNB.ToList().OrderByDescending(Function(a) a.ID).ToList

            Else
                Exit Sub
            End If
        Catch ex As Exception
            Dim ans As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("سطری انتخاب نشده است", "", MsgMhButton.Ok, MsgMhIcon.Error)
        End Try

    End Sub

    Private Sub btn_Click_1(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs)
        search()
    End Sub

    Private Sub txt2_TextChanged(sender As Object, e As TextChangedEventArgs)
        search()
    End Sub

    Private Sub txtPointB_PreviewTextInput(sender As Object, e As TextCompositionEventArgs)
        Dim tb = CType(sender, TextBox)

        ' Matches when the input ends in one or more characters other than digits and commas. So
        ' "x" is blocked, while "5" and "," pass through.
        e.Handled = System.Text.RegularExpressions.Regex.IsMatch(e.Text, "[^0-9,]+$")
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        Try

            Dim item As Object = DataGrid.SelectedItem
            ' Picking only happens when the opener set Tag to "Barandaz", as FileFooladKarkhane_Add
            ' does. Otherwise a double-click does nothing.
            If Me.Tag = "Barandaz" Then
                ' The ID text is used only to look up the row. IdM is then overwritten with PointB
                ' and NameM set to PointBC, and these are what the opener reads.
                IdM = TryCast(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(item), TextBlock), TextBlock).Text.ToString
                Dim pickedID As Integer = CInt(IdM)
                Dim m = db.GarveraNB.Where(Function(a) a.ID = pickedID).[Select](Function(a) a).FirstOrDefault
                IdM = m.PointB
                NameM = m.PointBC
                closestate = False
                Me.Close()
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
