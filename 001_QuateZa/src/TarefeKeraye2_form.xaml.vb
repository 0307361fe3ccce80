Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The second freight tariff (TarefeKeraye2): a fare per origin, destination, loader type and
''' goods. The entry panel takes each code from its picker and keeps it in the text box's Tag.
''' </summary>
Public Class TarefeKeraye2_form
    ''' <summary>
    ''' One context lives as long as the window, so the rows search binds to the grid stay tracked
    ''' by it; btnDelete can Remove the selected row directly, and btn_Click's Find returns that
    ''' same tracked row.
    ''' </summary>
    Dim con As New QuateZaEntities
    ''' <summary>
    ''' Id of the row being edited; 0 while the panel adds a new row.
    ''' </summary>
    Dim idd As Long

    ''' <summary>
    ''' search runs first so the grid has rows to select; with the filter box still empty, every
    ''' tariff is listed.
    ''' </summary>
    Private Sub TarefeKeraye2_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        search()
        DataGrid.SelectedIndex = 0
        txt1.Focus()
    End Sub

    ''' <summary>
    ''' An empty filter makes s = "" true for every row, so all rows match; otherwise a row matches
    ''' when its origin, destination, loader or goods name contains the text. Rows come highest Id
    ''' first, and ToList takes a snapshot, so changes show only after search runs again.
    ''' </summary>
    Private Sub search()
        Dim s = txt1.Text
        DataGrid.ItemsSource = con.TarefeKeraye2.Where(Function(x) s = "" Or x.EsmShahrMabda.Contains(s) Or x.EsmShahrMaghsad.Contains(s) Or x.EsmBargir.Contains(s) Or x.EsmKala.Contains(s)).OrderByDescending(Function(x) x.Id).ToList
    End Sub

    ''' <summary>
    ''' Each keystroke in the filter box queries the database again.
    ''' </summary>
    Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt1.TextChanged
        search()
    End Sub

    ''' <summary>
    ''' Nothing opens the panel for a new row: idd becomes 0 and the ?. reads clear every box and
    ''' Tag. A row fills the boxes with its names, and its codes go into the Tags, which btn_Click
    ''' saves.
    ''' </summary>
    Private Sub showPanel(row As TarefeKeraye2)
        idd = If(row Is Nothing, 0, row.Id)
        txtmabda.Text = row?.EsmShahrMabda
        txtmabda.Tag = row?.CodeShahrMabda
        txtmaghsad.Text = row?.EsmShahrMaghsad
        txtmaghsad.Tag = row?.CodeShahrMaghsad
        txtbargir.Text = row?.EsmBargir
        txtbargir.Tag = row?.CodeBargir
        txtkala.Text = row?.EsmKala
        txtkala.Tag = row?.CodeKala
        txtkeraye.Text = row?.Keraye
        griddarj.Visibility = Visibility.Visible
    End Sub

    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)
        showPanel(Nothing)
    End Sub

    ''' <summary>
    ''' TryCast yields Nothing when no tariff row is selected, so the panel never opens without a
    ''' row to edit.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Dim row = TryCast(DataGrid.SelectedItem, TarefeKeraye2)
        If row Is Nothing Then
            PersianMessageBox_Mhclass.Show("لطفا سطری را از جدول انتخاب نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        showPanel(row)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
        Dim row = TryCast(DataGrid.SelectedItem, TarefeKeraye2)
        If row Is Nothing Then
            PersianMessageBox_Mhclass.Show("لطفا سطری را از جدول انتخاب نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        ' The row is removed only after a Yes. search then refreshes the grid so the deleted row
        ' disappears.
        If PersianMessageBox_Mhclass.Show("آیا مطمئنید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question) = MessageBoxResult.Yes Then
            con.TarefeKeraye2.Remove(row)
            con.SaveChanges()
            search()
        End If
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        ' Only the visible texts are checked here; the codes that are saved come from the Tags.
        If txtmabda.Text = "" Or txtmaghsad.Text = "" Or txtbargir.Text = "" Or txtkala.Text = "" Or txtkeraye.Text = "" Then
            PersianMessageBox_Mhclass.Show("همه موارد را مشخص کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        Dim mabda As String = txtmabda.Tag, maghsad As String = txtmaghsad.Tag, bargir As String = txtbargir.Tag, kala As String = txtkala.Tag
        ' Excluding x.Id = idd lets a row be saved again with its own codes. For example, editing
        ' row 7 is blocked only if some other row, say 9, has the same origin, destination, loader
        ' and goods codes. When adding, idd is 0, so every row is compared.
        If con.TarefeKeraye2.Any(Function(x) x.Id <> idd And x.CodeShahrMabda = mabda And x.CodeShahrMaghsad = maghsad And x.CodeBargir = bargir And x.CodeKala = kala) Then
            PersianMessageBox_Mhclass.Show("تعرفه کرایه تکراری است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        ' Add returns the entity it added, and Find returns the tracked row being edited, so the
        ' same assignments below serve both inserts and updates.
        Dim row = If(idd = 0, con.TarefeKeraye2.Add(New TarefeKeraye2), con.TarefeKeraye2.Find(idd))
        row.CodeShahrMabda = mabda
        row.EsmShahrMabda = txtmabda.Text.Trim
        row.CodeShahrMaghsad = maghsad
        row.EsmShahrMaghsad = txtmaghsad.Text.Trim
        row.CodeBargir = bargir
        row.EsmBargir = txtbargir.Text.Trim
        row.CodeKala = kala
        row.EsmKala = txtkala.Text.Trim
        row.Keraye = txtkeraye.Text.Trim
        con.SaveChanges()
        PersianMessageBox_Mhclass.Show("عملیات با موفقیت انجام شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        ' The panel is hidden and the grid re-queried so the saved row appears in the list.
        griddarj.Visibility = Visibility.Hidden
        search()
    End Sub

    Private Sub btn1_Click(sender As Object, e As RoutedEventArgs)
        Dim c As New Cityha With {.Tag = "txtmabda"}
        c.ShowDialog()
        ' The shared closestate is False only after a city was picked. TextValue is the name
        ' shown, and AdadValue is the code kept in Tag.
        If Cityha.closestate = False Then
            txtmabda.Text = c.TextValue
            txtmabda.Tag = c.AdadValue
        End If
    End Sub

    Private Sub btn2_Click(sender As Object, e As RoutedEventArgs)
        Dim c As New Cityha With {.Tag = "txtmaghsad"}
        c.ShowDialog()
        If Cityha.closestate = False Then
            txtmaghsad.Text = c.TextValue
            txtmaghsad.Tag = c.AdadValue
        End If
    End Sub

    Private Sub btn3_Click(sender As Object, e As RoutedEventArgs)
        ' Bargir_form returns a pick only for the Tag "true" and keeps no close flag, so IdM is
        ' cleared first and stays Nothing when nothing is picked.
        Bargir_form.IdM = Nothing
        Dim c As New Bargir_form With {.Tag = "true"}
        c.ShowDialog()
        If Bargir_form.IdM IsNot Nothing Then
            txtbargir.Text = Bargir_form.NameM
            txtbargir.Tag = Bargir_form.IdM
        End If
    End Sub

    Private Sub btn4_Click(sender As Object, e As RoutedEventArgs)
        ' The shared flag is set to True beforehand, so closing Kala_form without a pick leaves it
        ' True and the boxes untouched. The tarefe_keraye Tag opens Kala_form in its tariff mode.
        Kala_form.closeStatus = True
        Dim c As New Kala_form With {.Tag = Tarefekeraye_comboBox.tarefe_keraye}
        c.ShowDialog()
        If Kala_form.closeStatus = False Then
            txtkala.Text = Kala_form.NameM
            txtkala.Tag = Kala_form.IdM
        End If
    End Sub

    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs)
        griddarj.Visibility = Visibility.Hidden
    End Sub

    Private Sub TarefeKeraye2_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Close()
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the primary mouse button is not down; the exception is ignored so
        ' the window simply stays put.
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing the text raises TextChanged, which runs search and lists every tariff again.
        txt1.Text = ""
    End Sub
End Class
