Imports System.Collections.Generic
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Data.Entity
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Public Class TozihatBarname_form
    ''' <summary>
    ''' One context serves every handler for the window's whole life, so the entities that update
    ''' and delete read through it are tracked, and a later SaveChanges on it writes their changes.
    ''' </summary>
    Private db As New QuateZaEntities
    ''' <summary>
    ''' Holds the Id of the row that btnUpdate_Click loaded into the editor, and btn1_Click's update
    ''' branch reads it; its default of 0 counts as nothing chosen.
    ''' </summary>
    Dim LastId As Long
    ''' <summary>
    ''' Being Shared, the value outlives the window, so code that opened the form can read the row
    ''' sendvalue picked after Close returns.
    ''' </summary>
    Public Shared IdM As String
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left mouse button is not down, and the empty Catch lets the
        ' press pass silently.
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
        Me.Close()
    End Sub

    Private Sub TozihatBarname_form_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' Every row is loaded into memory and sorted by Id from high to low, so the newest entries
        ' appear first; save and delete repeat this expression to refresh the grid.
        DataGrid.ItemsSource = db.TozihatBarname.ToList.OrderByDescending(Function(p) p.Id).ToList

        Dim FocusDatagrid = DataGrid.Focus()
        DataGrid.SelectedIndex = 0
        ' The grid's first row is selected, but keyboard focus ends in the first search box so
        ' typing filters straight away.
        txtSearch1.Focus()

        ' The editor labels, boxes and save button stay hidden until insert or update mode is
        ' chosen.
        lblOnvan.Visibility = Windows.Visibility.Hidden
        lblTozih.Visibility = Windows.Visibility.Hidden

        txtOnvan.Visibility = Windows.Visibility.Hidden
        txtTozih.Visibility = Windows.Visibility.Hidden

        btn1.Visibility = Windows.Visibility.Hidden

    End Sub

    Private Sub TozihatBarname_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btn1_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' The current moment is turned into Persian calendar text, and both insert and update
        ' store it in Tarikh.
        Dim d As String = New Arash.PersianDate(Date.Parse(Now)).ToString

        ' Emptiness is checked on the raw text before Trim, so a field holding only spaces passes
        ' and is saved as an empty string.
        If txtOnvan.Text = "" Then
            PersianMessageBox_Mhclass.Show("عنوان مرتبط با توضیحات را وارد کنید!", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If
        If txtTozih.Text = "" Then
            PersianMessageBox_Mhclass.Show("توضیحات را وارد کنید!", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If

        ' The mode comes from btn1's caption text: btnDarj_Click sets the insert caption and
        ' btnUpdate_Click the update one, so these literals must match those handlers exactly.
        If btn1.Content = "ثبت اطلاعات" Then
            Dim newInfo As New TozihatBarname With
               {
               .Subject = txtOnvan.Text.Trim,
               .Passage = txtTozih.Text.Trim,
               .Tarikh = d}

            Dim savePicture As TozihatBarname = db.TozihatBarname.Add(newInfo)
            Dim saveInfo As Integer = db.SaveChanges()
            PersianMessageBox_Mhclass.Show("اطلاعات با موفقیت ثبت شد.", "", MsgMhButton.OK, MsgMhIcon.Information)
        End If

        If btn1.Content = "بروزرسانی اطلاعات" Then
            ' Comparing a Long with Nothing compares it with 0, so a row whose Id is 0 would be
            ' refused here.
            If LastId = Nothing Then
                PersianMessageBox_Mhclass.Show("هیچ پایه‌ای برای بروزرسانی انتخاب نشده است!", "", MsgMhButton.OK, MsgMhIcon.Error)
                Exit Sub
            Else

                ' The entity is fetched through the same context and changed in place, so
                ' SaveChanges sends an update for the tracked row instead of an insert.
                Dim newInfo As TozihatBarname = db.TozihatBarname.Where(Function(i) i.Id = LastId).Select(Function(i) i).FirstOrDefault

                newInfo.Subject = txtOnvan.Text.Trim
                newInfo.Passage = txtTozih.Text.Trim
                newInfo.Tarikh = d

                Dim saveInfo As Integer = db.SaveChanges()
                PersianMessageBox_Mhclass.Show("اطلاعات با موفقیت بروزرسانی شد.", "", MsgMhButton.OK, MsgMhIcon.Information)

            End If
        End If

        ' Both branches end the same way: the editor is cleared and hidden and the grid is
        ' reloaded; LastId keeps its value afterwards.
        txtOnvan.Text = ""
        txtTozih.Text = ""

        lblOnvan.Visibility = Windows.Visibility.Hidden
        lblTozih.Visibility = Windows.Visibility.Hidden

        txtOnvan.Visibility = Windows.Visibility.Hidden
        txtTozih.Visibility = Windows.Visibility.Hidden

        btn1.Visibility = Windows.Visibility.Hidden

        DataGrid.ItemsSource = db.TozihatBarname.ToList.OrderByDescending(Function(p) p.Id).ToList

    End Sub
    Private Sub btnDarj_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Insert mode is chosen by caption, and the boxes are emptied so no text is left over from
        ' an earlier update.
        btn1.Content = "ثبت اطلاعات"

        lblOnvan.Visibility = Windows.Visibility.Visible
        lblTozih.Visibility = Windows.Visibility.Visible

        txtOnvan.Visibility = Windows.Visibility.Visible
        txtTozih.Visibility = Windows.Visibility.Visible

        btn1.Visibility = Windows.Visibility.Visible
        txtOnvan.Text = ""
        txtTozih.Text = ""

    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim row As Object = Me.DataGrid.SelectedItem
            ' Values are read from the text of the displayed cells, so the grid's column order
            ' must be Id, then subject, then passage; a missing selection or a non-text cell
            ' throws, and the Catch below reports it.
            LastId = CType(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(row), TextBlock).Text, Long)
            txtOnvan.Text = TryCast(Me.DataGrid.SelectedCells(1).Column.GetCellContent(row), System.Windows.Controls.TextBlock).Text
            txtTozih.Text = TryCast(Me.DataGrid.SelectedCells(2).Column.GetCellContent(row), System.Windows.Controls.TextBlock).Text
            btn1.Content = "بروزرسانی اطلاعات"

            lblOnvan.Visibility = Windows.Visibility.Visible
            lblTozih.Visibility = Windows.Visibility.Visible

            txtOnvan.Visibility = Windows.Visibility.Visible
            txtTozih.Visibility = Windows.Visibility.Visible

            btn1.Visibility = Windows.Visibility.Visible

        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("مشکلی در نمایش اطلاعات پیش آمده است!", "", MsgMhButton.OK, MsgMhIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' The editor is hidden before the delete attempt, so it is closed whether the delete is
    ''' confirmed, refused or fails.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
        lblOnvan.Visibility = Windows.Visibility.Hidden
        lblTozih.Visibility = Windows.Visibility.Hidden

        txtOnvan.Visibility = Windows.Visibility.Hidden
        txtTozih.Visibility = Windows.Visibility.Hidden

        btn1.Visibility = Windows.Visibility.Hidden


        Try
            Dim row As Object = Me.DataGrid.SelectedItem
            Dim DeleteID As Long = CType(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(row), TextBlock).Text, Long)
            ' The second column's text is read only to name the row in the confirmation question.
            Dim DeleteCode As String = (TryCast(Me.DataGrid.SelectedCells(1).Column.GetCellContent(row), System.Windows.Controls.TextBlock).Text)

            Dim DeleteResult As MessageBoxResult = PersianMessageBox_Mhclass.Show("با پاک شدن اطلاعات شما عملیات قابل بازگشت نخواهد بود!" + vbCrLf + "آیا از پاک شدن اطلاعات شماره حساب بانکی " + DeleteCode + " اطمینان دارید؟ ", "", MsgMhButton.YesNo, MsgMhIcon.Question)

            ' The row is removed and the grid reloaded only on Yes; No leaves the data and the
            ' grid unchanged.
            If DeleteResult = MessageBoxResult.Yes Then
                Dim newInfo As TozihatBarname = db.TozihatBarname.Where(Function(i) i.Id = DeleteID).Select(Function(i) i).FirstOrDefault

                Dim DeleteInfo As TozihatBarname = db.TozihatBarname.Remove(newInfo)
                Dim DeleteSave As Integer = db.SaveChanges()

                PersianMessageBox_Mhclass.Show("اطلاعات با موفقیت حذف شد.", "", MsgMhButton.OK, MsgMhIcon.Information)

                DataGrid.ItemsSource = db.TozihatBarname.ToList.OrderByDescending(Function(p) p.Id).ToList

            End If

        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("مشکلی در حذف اطلاعات پیش آمده است!", "", MsgMhButton.OK, MsgMhIcon.Error)
        End Try
    End Sub
    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        sendvalue()
    End Sub
    Private Sub txtSearch1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtSearch1.TextChanged
        search()
    End Sub
    ''' <summary>
    ''' Both boxes empty shows all rows, unsorted; otherwise a row must contain box one's text in
    ''' Subject and box two's text in Passage, and an empty box matches everything, so "a" with an
    ''' empty second box keeps the rows whose Subject contains "a". Every keystroke in either box
    ''' runs a new query.
    ''' </summary>
    Public Sub search()
        If txtSearch1.Text = "" And txtSearch2.Text = "" Then
            DataGrid.ItemsSource = db.TozihatBarname.ToList

        Else
            DataGrid.ItemsSource = db.TozihatBarname.Where(Function(f) (f.Subject.Contains(txtSearch1.Text)) And (f.Passage.Contains(txtSearch2.Text))).ToList
        End If

    End Sub
    Private Sub txtSearch2_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtSearch2.TextChanged
        search()
    End Sub
    Private Sub txtSearch1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch1.PreviewKeyDown
        ' Down arrow moves focus from the search box into the first grid row; ContainerFromIndex
        ' gives Nothing when that row has no container yet, and the empty Catch then ignores the
        ' key.
        If e.Key = Key.Down Then
            Try
                Dim row1 As DataGridRow = DataGrid.ItemContainerGenerator.ContainerFromIndex(0)
                FocusManager.SetIsFocusScope(row1, True)
                FocusManager.SetFocusedElement(row1, row1)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        ' Enter in the grid picks the row just as a double click does.
        If e.Key = Key.Enter Then
            sendvalue()
        End If
    End Sub
    Protected Sub sendvalue()
        Dim row As Object = Me.DataGrid.SelectedItem
        ' A row is returned only when the window's Tag holds "Barnameh" and a cell is selected; in
        ' any other case double click and Enter do nothing.
        If Me.Tag = "Barnameh" AndAlso DataGrid.SelectedCells.Count > 0 Then
            IdM = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(row), TextBlock).Text
            Me.Close()
        End If
    End Sub
    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing the box raises TextChanged, which runs search again with the new filter.
        txtSearch1.Text = ""
    End Sub
    Private Sub btnEmpty2_Click(sender As Object, e As RoutedEventArgs)
        txtSearch2.Text = ""

    End Sub
End Class
