' A WPF window that lists GarveraKala records in a DataGrid, filters them with two text boxes, and
' adds, edits or deletes records through an entry panel named griddarj. The panel's single save
' button chooses insert or update from its own caption. One entity context, held for the window's
' whole life, serves every query and save, and after each change the grid is reloaded with the
' highest ID first. When the opener sets Tag to "Barandaz", a double-click copies the chosen row
' into the shared fields IdM and NameM and closes with closestate False, while the other close
' handlers here set it True. The goods code and name fields are filled from a child Kala_form
' dialog through that form's shared fields.
Imports System.Data.Entity
Imports System.Data
Imports Microsoft.Win32
Imports Xceed.Wpf.Toolkit
Imports System.Globalization.CultureInfo
Imports System.Text.RegularExpressions
Imports MhclassLib

Public Class Mobarake_Kala

    ''' <summary>
    ''' Every handler uses this one context, so entities it has fetched stay tracked between clicks,
    ''' and any pending change on it is written by the next SaveChanges from any handler.
    ''' </summary>
    Dim hamlEntity As New QuateZaEntities
    ''' <summary>
    ''' Shared so the opener can read them after the window closes; the double-click handler first
    ''' puts the ID text in IdM, then overwrites it with the record's mahsool.
    ''' </summary>
    Public Shared NameM As String
    Public Shared IdM As String

    'check close status
    Public Shared closestate As Boolean = False
    ''' <summary>
    ''' DragMove throws unless the left mouse button is down, so any failure is swallowed and the
    ''' window simply stays put.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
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

    ''' <summary>
    ''' Loads the whole table into memory and sorts it in descending ID order, selects the first
    ''' row, and starts with the entry panel hidden.
    ''' </summary>
    Private Sub Fishvarizi_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        DataGrid.ItemsSource = hamlEntity.GarveraKala.ToList.OrderByDescending(Function(x) x.ID).ToList
        Dim lol As Boolean = txt1.Focus
        DataGrid.SelectedIndex = 0
        griddarj.Visibility = Visibility.Hidden
    End Sub

    Private Sub Ostanha_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            closestate = True
            Close()
        End If
    End Sub

    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs) Handles btnbstan.Click
        griddarj.Visibility = Visibility.Hidden
    End Sub


    ''' <summary>
    ''' The query runs against the DbSet, so filtering happens in the database; a row must match
    ''' both boxes, and the result is not reordered by ID like the other reloads.
    ''' </summary>
    Protected Sub search()

        DataGrid.ItemsSource =
            (From s In hamlEntity.GarveraKala
             Where s.mahsool.Contains(txt1.Text) And
         s.mahsoolSF.Contains(txt2.Text)).ToList()
    End Sub

    ''' <summary>
    ''' Saves the entry panel, inserting or updating according to the caption set by Button_Click_1
    ''' or Button_Click_2; a blank mahsool stops it with a warning before anything else.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)

        txtmahsool.Tag = txtmahsool.Text
        If txtmahsool.Text = "" Then
            PersianMessageBox_Mhclass.Show("اجباری", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        ' Counts existing rows with the same mahsool after loading the whole table; only the
        ' insert branch checks it, so an insert of a duplicate exits with the panel still open and
        ' filled.
        Dim bs = (hamlEntity.GarveraKala.ToList.Where(Function(x) x.mahsool = txtmahsool.Text)).Count

        If btn.Content = "ذخیره" Then
            If bs > 0 Then
                PersianMessageBox_Mhclass.Show("ثبت شده است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                Exit Sub
            Else

                hamlEntity.GarveraKala.Add(New GarveraKala With {.mahsool = txtmahsool.Text, .mahsoolSF = txtmahsoolSF.Text, .mahsoolSL = txtmahsoolSL.Text, .kalaasliCode = txtkalaasliCode.Text, .kalaasliname = txtkalaasliname.Text, .kalafareiname = txtkalafareiname.Text})
                hamlEntity.SaveChanges()
                PersianMessageBox_Mhclass.Show("ثبت شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)
            End If

        ElseIf btn.Content = "ویرایش" Then

            ' The record ID comes from the first grid column of the current selection, converted
            ' implicitly from text; no selection or a non-numeric value shows an error and leaves
            ' the data untouched.
            Dim id As Integer
            Try
                Dim SelectItem As Object = DataGrid.SelectedItem
                id = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(SelectItem), TextBlock).Text
            Catch ex As Exception

                Dim lol As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطا در ویرایش", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)
                Exit Sub
            End Try


            ' The row is fetched again by ID so the tracked entity is changed in place; all six
            ' fields are overwritten from the panel before a single SaveChanges.
            Dim mahsool As GarveraKala = (From values In hamlEntity.GarveraKala
                                           Where values.ID = id
                                           Select values).FirstOrDefault
            mahsool.mahsool = txtmahsool.Text
            mahsool.mahsoolSF = txtmahsoolSF.Text
            mahsool.mahsoolSL = txtmahsoolSL.Text
            mahsool.kalaasliCode = txtkalaasliCode.Text
            mahsool.kalaasliname = txtkalaasliname.Text
            mahsool.kalafareiname = txtkalafareiname.Text
            hamlEntity.SaveChanges()

            Dim loll As MessageBoxResult = PersianMessageBox_Mhclass.Show("ویرایش انجام شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)
        End If

        ' Reached after a successful insert or update: reloads the grid and clears and hides the
        ' panel so the next entry starts empty.
        DataGrid.ItemsSource = hamlEntity.GarveraKala.ToList.OrderByDescending(Function(x) x.ID).ToList
        griddarj.Visibility = Visibility.Hidden
        txtmahsool.Text = ""
        txtmahsoolSF.Text = ""
        txtmahsoolSL.Text = ""
        txtkalaasliCode.Text = ""
        txtkalaasliname.Text = ""
        txtkalafareiname.Text = ""


    End Sub

    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub
    ''' <summary>
    ''' Removes commas, parses the text as a Double and writes it back as a whole number with group
    ''' separators, for example "1234567" becomes "1,234,567" in a culture that groups with commas;
    ''' the caret is moved to the end. Setting Text raises this handler again, but reformatting an
    ''' already formatted value gives the same text.
    ''' </summary>
    Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)

        Dim txt As TextBox = DirectCast(sender, TextBox)

        If txt.Text <> String.Empty And IsNumeric(txt.Text) Then
            txt.Text = Double.Parse(txt.Text.Replace(",", "")).ToString("N0")
            txt.Select(txt.Text.Length, 0)
        End If

    End Sub
    ''' <summary>
    ''' Only the last character of the composed input is tested, and the input is rejected if it is
    ''' not a digit.
    ''' </summary>
    Protected Sub typeNumber(sender As Object, e As TextCompositionEventArgs)

        Dim last As Integer = e.Text.Length - 1
        If Not Char.IsDigit(e.Text(last)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txt1.Text = ""
    End Sub

    Private Sub btnEmpty2_Click(sender As Object, e As RoutedEventArgs)
        txt2.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the panel empty in insert mode.
    ''' </summary>
    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        griddarj.Visibility = Visibility.Visible
        txtmahsool.Text = ""
        txtmahsoolSF.Text = ""
        txtmahsoolSL.Text = ""
        txtkalaasliCode.Text = ""
        txtkalaasliname.Text = ""
        txtkalafareiname.Text = ""

        btn.Content = "ذخیره"
    End Sub

    ''' <summary>
    ''' Switches to edit mode and copies cells 1 to 6 of the selected row into the panel, so the
    ''' grid's column order must match these six fields. The caption and visibility change before
    ''' the cells are read, so a failure still leaves the panel open in edit mode.
    ''' </summary>
    Private Sub Button_Click_2(sender As Object, e As RoutedEventArgs)
        Try
            Dim SelectItem As Object = DataGrid.SelectedItem

            btn.Content = "ویرایش"
            griddarj.Visibility = Visibility.Visible

            txtmahsool.Text = TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(SelectItem), TextBlock).Text
            txtmahsoolSF.Text = TryCast(DataGrid.SelectedCells(2).Column.GetCellContent(SelectItem), TextBlock).Text
            txtmahsoolSL.Text = TryCast(DataGrid.SelectedCells(3).Column.GetCellContent(SelectItem), TextBlock).Text
            txtkalaasliCode.Text = TryCast(DataGrid.SelectedCells(4).Column.GetCellContent(SelectItem), TextBlock).Text
            txtkalaasliname.Text = TryCast(DataGrid.SelectedCells(5).Column.GetCellContent(SelectItem), TextBlock).Text
            txtkalafareiname.Text = TryCast(DataGrid.SelectedCells(6).Column.GetCellContent(SelectItem), TextBlock).Text
        Catch ex As Exception

            Dim lol As MessageBoxResult = PersianMessageBox_Mhclass.Show("خطا در ویرایش", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)

        End Try
    End Sub

    ''' <summary>
    ''' Reads the name for the confirmation prompt and the ID from the first column; any exception,
    ''' including a missing selection, ends in the outer warning message.
    ''' </summary>
    Private Sub Button_Click_3(sender As Object, e As RoutedEventArgs)

        Try
            Dim id As Integer
            Dim SelectItem As Object = DataGrid.SelectedItem
            Dim mahsool As String = TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(SelectItem), TextBlock).Text
            id = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(SelectItem), TextBlock).Text


            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا از حذف  " + mahsool + "  مطمئن هستید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If result = MessageBoxResult.Yes Then
                Dim mahsooll As GarveraKala = (From values In hamlEntity.GarveraKala
                                                Where values.ID = id
                                                Select values).FirstOrDefault
                ' Remove only marks the entity as deleted; nothing reaches the database until
                ' SaveChanges.
                Dim product As GarveraKala = hamlEntity.GarveraKala.Remove(mahsooll)
                Try
                    hamlEntity.SaveChanges()
                Catch
                    ' Resetting the entry to Unchanged stops the shared context from trying the
                    ' same delete again on a later SaveChanges; the rethrow sends control to the
                    ' outer warning.
                    hamlEntity.Entry(mahsooll).State = EntityState.Unchanged
                    Throw
                End Try
                Dim res1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("حذف انجام شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)
                DataGrid.ItemsSource = hamlEntity.GarveraKala.ToList.OrderByDescending(Function(x) x.ID).ToList
            End If


        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("قبل از حذف ، محصول فوق را از کالا های جانبی حذف نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub

    Private Sub btn_Click_1(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Either filter box re-runs the combined search on every edit.
    ''' </summary>
    Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs)
        search()
    End Sub

    Private Sub txt2_TextChanged(sender As Object, e As TextChangedEventArgs)
        search()
    End Sub

    ''' <summary>
    ''' Rejects any typed text that contains a non-digit character.
    ''' </summary>
    Private Sub txtmahsool_PreviewTextInput(sender As Object, e As TextCompositionEventArgs)
        Dim txt As TextBox = DirectCast(sender, TextBox)
        e.Handled = Regex.IsMatch(e.Text, "[^0-9]+")
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        Try
            Dim SelectItem As Object = DataGrid.SelectedItem
            ' Picking only happens when the opener set Tag to "Barandaz", as FileFooladKarkhane_Add
            ' does. Otherwise a double-click does nothing.
            If Me.Tag = "Barandaz" Then

                ' The ID text is kept in IdM only long enough to look the record up; IdM then
                ' holds mahsool and NameM holds mahsoolSL. A failed lookup is swallowed and the
                ' window stays open.
                IdM = (TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(SelectItem), TextBlock).Text).ToString

                Dim pickedID As Integer = CInt(IdM)
                Dim mahs As GarveraKala = (From values In hamlEntity.GarveraKala
                                            Where values.ID = pickedID
                                            Select values).FirstOrDefault
                IdM = mahs.mahsool
                NameM = mahs.mahsoolSL
                closestate = False
                Me.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Opens Kala_form modally with NoeKala as its Tag, after clearing its shared sub_kala so no
    ''' earlier choice carries over.
    ''' </summary>
    Private Sub btnKALA_Click(sender As Object, e As RoutedEventArgs)
        Dim k As New Kala_form
        k.Tag = Tarefekeraye_comboBox.NoeKala
        Kala_form.sub_kala = Nothing

        Dim tab = k.ShowDialog()


        Try


            ' closeStatus False means a goods row was picked; its code is matched as text.
            If Kala_form.closeStatus = False Then


                ' Looks up the goods row whose Code equals the text that Kala_form left in its
                ' shared IdM; if none is found, the exception is swallowed and both fields keep
                ' their old values.
                Dim kl As Kala = (From values In hamlEntity.Kala
                                  Where values.Code = Kala_form.IdM
                                  Select values).FirstOrDefault

                txtkalaasliCode.Text = kl.Code
                txtkalaasliname.Text = kl.name

            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
