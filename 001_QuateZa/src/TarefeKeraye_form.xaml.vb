Imports System.Data.Entity
Imports System.Data.Entity.Core.Mapping
Imports MhclassLib

''' <summary>
''' A window for maintaining TarefeKeraye rows, each holding an origin and destination picked
''' through Cityha, an item picked through Bargir_form, and a Keraye amount. On load it lists every
''' row in DataGrid, newest Id first, and the four search boxes narrow that list through search().
''' The griddarj panel serves both adding and editing: btnDarj_Click opens it empty, and
''' btnUpdate_Click fills it from the selected row and stores that row's Id in idd. btn_Click then
''' inserts or updates, with the button's own caption acting as the mode flag. Every query and save
''' goes through the one shared context, con.
''' </summary>
Public Class TarefeKeraye_form
    ''' <summary>
    ''' A single context lives as long as the window, so entities fetched in btnDelete_Click and
    ''' btn_Click are tracked by it and saved by its SaveChanges.
    ''' </summary>
    Dim con As New QuateZaEntities
    ''' <summary>
    ''' Id of the row being edited. btnUpdate_Click sets it and btn_Click reads it; its starting
    ''' value 0 is treated as "no row chosen", and nothing resets it after a save.
    ''' </summary>
    Dim idd As Long
#Region "move"
    ''' <summary>
    ''' DragMove throws unless the left mouse button is down, so the exception is swallowed and the
    ''' press is ignored.
    ''' </summary>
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
#End Region
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
    'esc
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' PreviewKeyDown tunnels from the window first, so Escape closes the window before any
        ' focused control sees the key.
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub Ostanha_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The whole table is loaded into memory and then sorted, so SelectedIndex 0 below
        ' highlights the row with the highest Id.
        DataGrid.ItemsSource = con.TarefeKeraye.ToList.OrderByDescending(Function(x) x.Id).ToList
        txt1.Focus()
        DataGrid.SelectedIndex = 0
        griddarj.Visibility = Visibility.Hidden
    End Sub
    Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt1.TextChanged
        search()
    End Sub
    Private Sub Ostanha_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Switches the panel to add mode: btn_Click inserts a new row only when btn.Content equals the
    ''' caption set here.
    ''' </summary>
    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)
        griddarj.Visibility = Visibility.Visible
        btn.Content = "جستجو"
        txtmabda.Text = ""
        txtmaghsad.Text = ""
        txtbargir.Text = ""
        txtkeraye.Text = ""
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Try
            griddarj.Visibility = Visibility.Visible
            Dim gh As Object = Me.DataGrid.SelectedItem
            ' Cells are read by column position: 0 Id, 1/2 origin code/name, 3/4 destination
            ' code/name, 5/6 item code/name, 7 fare. Reordering the grid's columns breaks this
            ' mapping. With nothing selected, SelectedCells(0) throws and the catch shows the
            ' "select a row" message.
            idd = Convert.ToInt32(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(gh), TextBlock).Text)
            txtmabda.Text = TryCast(DataGrid.SelectedCells(2).Column.GetCellContent(gh), TextBlock).Text
            txtmaghsad.Text = TryCast(DataGrid.SelectedCells(4).Column.GetCellContent(gh), TextBlock).Text
            txtbargir.Text = TryCast(DataGrid.SelectedCells(6).Column.GetCellContent(gh), TextBlock).Text
            txtkeraye.Text = TryCast(DataGrid.SelectedCells(7).Column.GetCellContent(gh), TextBlock).Text
            ' Tags carry the codes, which btn_Click uses for the duplicate check and writes into
            ' the Code fields; Text carries the display names.
            txtmabda.Tag = TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(gh), TextBlock).Text
            txtmaghsad.Tag = TryCast(DataGrid.SelectedCells(3).Column.GetCellContent(gh), TextBlock).Text
            txtbargir.Tag = TryCast(DataGrid.SelectedCells(5).Column.GetCellContent(gh), TextBlock).Text
            btn.Content = "ویرایش"
        Catch ex As Exception
            Dim t = PersianMessageBox_Mhclass.Show("لطفا سطری را از جدول انتخاب نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
        griddarj.Visibility = Visibility.Hidden
        Try
            Dim id As Long
            Dim hdcx As Object = Me.DataGrid.SelectedItem
            ' Option Strict Off lets the cell's text convert implicitly to Long here; non-numeric
            ' text throws and ends up in the catch.
            id = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(hdcx), TextBlock).Text
            Dim t = PersianMessageBox_Mhclass.Show("آیا مطمئنید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question_Icon)
            Dim results = t
            If results = MessageBoxResult.Yes Then
                Dim myrow = (From asa In con.TarefeKeraye
                             Where asa.Id = id
                                     Select asa).FirstOrDefault()
                ' If no row has this Id, myrow is Nothing, Remove throws, and the catch shows
                ' ex.Message.
                con.TarefeKeraye.Remove(myrow)
                Dim a = con.SaveChanges()
                Dim results3 = PersianMessageBox_Mhclass.Show("حذف با موفقیت انجام شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Information_Icon)
                ' Reloading the full sorted list discards whatever filter the search boxes had
                ' applied.
                DataGrid.ItemsSource = con.TarefeKeraye.ToList.OrderByDescending(Function(x) x.Id).ToList
            End If
        Catch ex As Exception
            ' The catch tells a missing selection apart from any other failure by checking
            ' SelectedItem again.
            If Me.DataGrid.SelectedItem Is Nothing Then
                Dim t = PersianMessageBox_Mhclass.Show("لطفا سطری را از جدول انتخاب نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
            Else
                Dim t = PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
            End If
        End Try
    End Sub
    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs) Handles btnbstan.Click
        griddarj.Visibility = Visibility.Hidden
    End Sub
    Private Sub txt2_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt2.TextChanged
        search()
    End Sub
    Private Sub txt3_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt3.TextChanged
        search()
    End Sub

    Private Sub txt4_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt4.TextChanged
        search()
    End Sub

    Protected Sub search()
        ' Empty search text matches every row, so only the filled boxes filter, joined with And.
        ' Keraye is compared as text: with txt4 = "500", a fare stored as "1,500" also matches.
        ' Unlike the other reloads, the result is not re-sorted by Id.
        DataGrid.ItemsSource = con.TarefeKeraye.Where(Function(x) x.EsmShahrMabda.Contains(txt1.Text) And x.EsmShahrMaghsad.Contains(txt2.Text) And x.EsmBargir.Contains(txt3.Text) And x.Keraye.Contains(txt4.Text)).ToList
    End Sub

    Private Sub btn1_Click(sender As Object, e As RoutedEventArgs)
        Dim c As New Cityha
        ' The Tag tells Cityha which field it is filling. Focus moves to btn2 before the modal
        ' opens, so after the dialog it rests on the next picker in the chain mabda → maghsad →
        ' bargir → keraye.
        c.Tag = "txtmabda"
        btn2.Focus()
        c.ShowDialog()
        ' closestate is read through the class, not the instance. Only when it is False are the
        ' chosen name and code copied over.
        If Cityha.closestate = False Then
            txtmabda.Text = c.TextValue
            txtmabda.Tag = c.AdadValue
        End If
    End Sub
    Private Sub btn2_Click(sender As Object, e As RoutedEventArgs) Handles btn2.Click
        Dim c As New Cityha
        c.Tag = "txtmaghsad"
        btn3.Focus()
        Dim x = c.ShowDialog()
        If Cityha.closestate = False Then
            txtmaghsad.Text = c.TextValue
            txtmaghsad.Tag = c.AdadValue
        End If
    End Sub
    Private Sub btn3_Click(sender As Object, e As RoutedEventArgs) Handles btn3.Click
        ' The shared IdM is cleared before opening. A choice counts only if AdadValue comes back
        ' non-Nothing.
        Bargir_form.IdM = Nothing
        Dim c As New Bargir_form
        c.Tag = "true"
        txtkeraye.Focus()
        Dim x = c.ShowDialog()
        If c.AdadValue IsNot Nothing Then
            txtbargir.Text = c.TextValue
            txtbargir.Tag = c.AdadValue
        End If
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs) Handles btn.Click
        ' Only the display texts are validated, checked in order and stopping at the first empty
        ' one; the Tags themselves are not checked.
        If txtmabda.Text = "" Then
            Dim t = PersianMessageBox_Mhclass.Show("شهر مبدا را مشخص کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
        ElseIf txtmaghsad.Text = "" Then
            Dim t = PersianMessageBox_Mhclass.Show("شهر مقصد را مشخص کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
        ElseIf txtbargir.Text = "" Then
            Dim t = PersianMessageBox_Mhclass.Show("نام بارگیری را مشخص کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
        ElseIf txtkeraye.Text = "" Then
            Dim t = PersianMessageBox_Mhclass.Show("کرایه را مشخص کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
        Else
            ' This counts existing rows with the same origin, destination and item codes after
            ' loading the whole table into memory. For example, with codes 3, 8 and 2 already
            ' stored, entering 3, 8, 2 gives a count of 1.
            Dim myrow = (From asa In con.TarefeKeraye.ToList
                         Where asa.CodeShahrMabda = txtmabda.Tag And asa.CodeShahrMaghsad = txtmaghsad.Tag And asa.CodeBargir = txtbargir.Tag
            ).Count()
            ' The caption set by btnDarj_Click means insert; a count above zero rejects the entry
            ' as a duplicate.
            If btn.Content = "جستجو" Then
                If myrow > 0 Then '' new
                    Dim t = PersianMessageBox_Mhclass.Show("تعرفه کرایه تکراری است", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
                    Exit Sub
                End If
                Dim newtarefekeraye As New TarefeKeraye
                newtarefekeraye.CodeShahrMabda = txtmabda.Tag
                newtarefekeraye.EsmShahrMabda = txtmabda.Text.Trim()
                newtarefekeraye.CodeShahrMaghsad = txtmaghsad.Tag
                newtarefekeraye.EsmShahrMaghsad = txtmaghsad.Text.Trim()
                newtarefekeraye.CodeBargir = txtbargir.Tag
                newtarefekeraye.EsmBargir = txtbargir.Text.Trim()
                newtarefekeraye.Keraye = txtkeraye.Text.Trim()
                Dim k = con.TarefeKeraye.Add(newtarefekeraye)
                Dim a = con.SaveChanges()
                Dim d = PersianMessageBox_Mhclass.Show("عملیات با موفقیت انجام شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Information_Icon)
            End If
            ' The caption set by btnUpdate_Click means edit the row whose Id is in idd.
            If btn.Content = "ویرایش" Then
                If idd = 0 Then
                    Dim t = PersianMessageBox_Mhclass.Show("لطفا ابتدا سطری را انتخاب کنید سپس روی گزینه ویرایش کلیک نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
                    Exit Sub
                End If
                ' Excluding idd lets an unchanged edit pass. Editing Id 7 with its own codes
                ' matches only row 7, which is excluded, so the count is 0.
                If (From asa In con.TarefeKeraye.ToList
                    Where asa.Id <> idd And asa.CodeShahrMabda = txtmabda.Tag And asa.CodeShahrMaghsad = txtmaghsad.Tag And asa.CodeBargir = txtbargir.Tag
                    ).Count() > 0 Then
                    Dim t = PersianMessageBox_Mhclass.Show("تعرفه کرایه تکراری است", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Error_Icon)
                    Exit Sub
                End If
                Dim myrows = (From asa In con.TarefeKeraye
                         Where asa.Id = idd).FirstOrDefault
                myrows.CodeShahrMabda = txtmabda.Tag
                myrows.EsmShahrMabda = txtmabda.Text.Trim()
                myrows.CodeShahrMaghsad = txtmaghsad.Tag
                myrows.EsmShahrMaghsad = txtmaghsad.Text.Trim()
                myrows.CodeBargir = txtbargir.Tag
                myrows.EsmBargir = txtbargir.Text.Trim()
                myrows.Keraye = txtkeraye.Text.Trim()
                Dim a = con.SaveChanges()
                Dim x = PersianMessageBox_Mhclass.Show("عملیات با موفقیت انجام شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK_Only, PersianMessageBox_Mhclass.MsgMhIcon.Information_Icon)
            End If
            ' Reached after either branch succeeds: the panel closes and the grid reloads in
            ' Id-descending order.
            griddarj.Visibility = Visibility.Hidden
            DataGrid.ItemsSource = con.TarefeKeraye.ToList.OrderByDescending(Function(x) x.Id).ToList
        End If
    End Sub
    Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim txt = DirectCast(sender, TextBox)
        ' Commas are removed before parsing and the number is re-formatted with group separators,
        ' so typing "12345" shows "12,345". Setting Text resets the caret, so it is moved back to
        ' the end.
        If txt.Text <> String.Empty And IsNumeric(txt.Text) Then
            txt.Text = Double.Parse(txt.Text.Replace(",", "")).ToString("N0")
            txt.Select(txt.Text.Length, 0)
        End If
    End Sub

    Protected Sub typeNumber(sender As Object, e As TextCompositionEventArgs)
        ' As a text-input handler, this blocks any typed character that is not a digit. Separators
        ' inserted by rial_TextChanged come through Text and bypass this check.
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing the box raises TextChanged, which reruns search without this filter.
        txt1.Text = ""
    End Sub
    Private Sub btnEmpty2_Click(sender As Object, e As RoutedEventArgs)
        txt2.Text = ""
    End Sub
    Private Sub btnEmpty3_Click(sender As Object, e As RoutedEventArgs)
        txt3.Text = ""
    End Sub
    Private Sub btnEmpty4_Click(sender As Object, e As RoutedEventArgs)
        txt4.Text = ""
    End Sub
End Class
