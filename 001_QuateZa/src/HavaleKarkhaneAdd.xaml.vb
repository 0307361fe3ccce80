Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' Window that creates or edits one HavaleKarkhane record together with its HavaleKarkhane_Kala
''' item rows and HavaleKarkhane_SubKala detail rows, all through the single QuateZaEntities context
''' in db. The window's Tag chooses the mode: the string "Add" starts an empty form, and any other
''' value is parsed as the ID of an existing record whose header, items and details are loaded on
''' open. Items picked from the chosen Sefaresh's Sefaresh_Kala list are buffered in the in-memory
''' table dt, and their details in dtSub, linked by dtSub's ParentID matching dt's ID column.
''' Nothing reaches the database until btn_Click validates the form and calls Add or Update, both of
''' which end in kala_subkala_toDB.
''' </summary>
Public Class HavaleKarkhaneAdd
#Region "var"
    ''' <summary>
    ''' One context serves the whole window, so the entities read on open and the ones Update
    ''' modifies and saves come from the same tracking context.
    ''' </summary>
    Dim db As New QuateZaEntities
    Dim Idh As Int64
    ''' <summary>
    ''' Buffer of the chosen items, with columns ID, SharhKala, Vazn and RadifSefaresh added on
    ''' load. Because it is declared as Object, its members are late bound, and the column positions
    ''' 0 to 3 are read by index in GridkalaSelect_MouseDoubleClick and kala_subkala_toDB.
    ''' </summary>
    Dim dt As Object = New DataTable
    ''' <summary>
    ''' Buffer holding the detail rows of every item at once, with columns ID, ParentID,
    ''' TarikhStart, TarikhEnd and Vazn. ParentID holds the ID of the owning dt row, which every
    ''' RowFilter here matches on, and kala_subkala_toDB reads columns 2 to 4 by position.
    ''' </summary>
    Dim dtSub As Object = New DataTable
    ''' <summary>
    ''' Set to the order number text after btn_Click reaches a save, so other code can read it.
    ''' Being Shared, it keeps its last value across window instances.
    ''' </summary>
    Public Shared idback As String = ""
#End Region
    ''' <summary>
    ''' PreviewKeyDown tunnels down before child controls handle the key, so Escape closes the
    ''' window whichever control has focus.
    ''' </summary>
    Private Sub Sefaresh_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' DragMove throws when the left button is not pressed, so the exception is swallowed; the
    ''' label and the second rectangle handler follow the same pattern.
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

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub DriverAdd_Closed(sender As Object, e As EventArgs) Handles Me.Closed

    End Sub

    ''' <summary>
    ''' Opens Sefaresh_form modally and reads its shared IdM and NameM once it closes. The matching
    ''' Sefaresh record is then copied into the header fields, and its Sefaresh_Kala rows are listed
    ''' in GridkalaSelect for picking.
    ''' </summary>
    Private Sub btnshahrTavalod_Click(sender As Object, e As RoutedEventArgs)
        Dim numfac As Integer
        Dim frm As New Sefaresh_form With {.Tag = "frm"}
        frm.ShowDialog()
        numfac = Sefaresh_form.IdM
        txtShomareSefaresh.Tag = numfac
        ' This text is replaced just below by the record's ShomareSefaresh, so the order number is
        ' what ends up shown and what btnRefresh_Click and the edit-mode load later look up by.
        txtShomareSefaresh.Text = Sefaresh_form.NameM
        Dim ss = (From s In db.Sefaresh Where s.ID = numfac Select s).FirstOrDefault
        txtShomareSefaresh.Text = ss.ShomareSefaresh
        txtTarikhKharid.Text = ss.TarikhKharid
        txtMohlatTahvil.Text = ss.MohlatTahvil
        txtCodeKharidar.Text = ss.CodeKharidar
        txtKarkhane.Text = ss.Karkhane
        txtSahebSefaresh.Text = ss.SahebSefaresh
        txtMarboot_be.Text = ss.Marboot_be
        ' Item and detail editing is enabled only once an order has been chosen, since the item
        ' picker depends on GridkalaSelect being filled.
        btnDarjKala.IsEnabled = True
        btnRemoveKala.IsEnabled = True
        btnDarj.IsEnabled = True
        btnUpdate.IsEnabled = True
        btnDelete.IsEnabled = True
        Dim s1 = txtshomarehavale.Focus
        GridkalaSelect.ItemsSource = (From ss1 In db.Sefaresh_Kala Where ss1.ParentID = (numfac) Select ss1).ToList
    End Sub

    Private Sub btnClosekala_MouseDown(sender As Object, e As MouseButtonEventArgs)
        SelectKala.Visibility = Visibility.Hidden
    End Sub

    Private Sub btnDarjKala_Click(sender As Object, e As RoutedEventArgs)
        SelectKala.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Adds the double-clicked Sefaresh_Kala to dt unless a row with the same ID is already there,
    ''' then hides the picker. The duplicate scan compares column 0 of each dt row with the item's
    ''' ID, so picking ID 12 twice shows the message on the second pick and adds nothing. The scan
    ''' is skipped while Gridkala shows no rows.
    ''' </summary>
    Private Sub GridkalaSelect_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles GridkalaSelect.MouseDoubleClick
        Dim SelecttItem As Sefaresh_Kala = CType(GridkalaSelect.SelectedItem, Sefaresh_Kala)
        If Gridkala.Items.Count <> 0 Then
            Dim vd5 As Object = Nothing
            For icont = 0 To dt.Rows.Count - 1
                vd5 = dt.Rows(icont)(0)
                If vd5 = Convert.ToInt32(SelecttItem.ID) Then
                    Dim msgb = PersianMessageBox_Mhclass.Show("کالای مورد نظر وجود دارد", , 0, 1)
                    Exit Sub
                End If
            Next
        End If
        Dim dr2 = dt.NewRow
        dr2("ID") = Convert.ToInt32(SelecttItem.ID)
        dr2("SharhKala") = Convert.ToString(SelecttItem.SharhKala)
        dr2("Vazn") = Convert.ToString(SelecttItem.Vazn)
        dr2("RadifSefaresh") = Convert.ToString(SelecttItem.RadifSefaresh)
        dt.Rows.Add(dr2)
        ' Binding to the table's default view lets Gridkala show added rows and later deletions.
        Gridkala.ItemsSource = dt.DefaultView
        SelectKala.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Sets up the date pickers, defines the columns of dt and dtSub, then branches on Tag. In edit
    ''' mode it parses Tag as the record ID, fills the header, copies the stored items into dt and
    ''' the stored details into dtSub, and finds the Sefaresh by the loaded order number to refill
    ''' the item picker. The order chooser is disabled in edit mode, so the items stay tied to that
    ''' order.
    ''' </summary>
    Private Sub HavaleKarkhaneAdd_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.txtTarikhKharid.SelectedDateFormat =
    Microsoft.Windows.Controls.DatePickerFormat.Long
        Me.txtMohlatTahvil.SelectedDateFormat =
    Microsoft.Windows.Controls.DatePickerFormat.Long
        Me.txtStart.SelectedDateFormat =
    Microsoft.Windows.Controls.DatePickerFormat.Long
        Me.txtEnd.SelectedDateFormat =
    Microsoft.Windows.Controls.DatePickerFormat.Long
        ' Each picker starts at today's date as a Persian-calendar string; in edit mode the two
        ' purchase dates are then overwritten from the record.
        Dim PersianDateNow As New Arash.PersianDate(Now)
        Me.txtTarikhKharid.Text = PersianDateNow.ToString()
        Me.txtMohlatTahvil.Text = PersianDateNow.ToString()
        Me.txtStart.Text = PersianDateNow.ToString()
        Me.txtEnd.Text = PersianDateNow.ToString()

        ' DataColumn defaults to the String type, so IDs and weights are held as text here and
        ' converted when saved.
        Dim column1 As New DataColumn("ID")

        Dim column2 As New DataColumn("SharhKala")
        Dim column3 As New DataColumn("Vazn")
        Dim column4 As New DataColumn("RadifSefaresh")
        dt.Columns.Add(column1)
        dt.Columns.Add(column2)
        dt.Columns.Add(column3)
        dt.Columns.Add(column4)
        Dim column11 As New DataColumn("ID")
        Dim column12 As New DataColumn("ParentID")
        Dim column13 As New DataColumn("TarikhStart")
        Dim column14 As New DataColumn("TarikhEnd")
        Dim column15 As New DataColumn("Vazn")
        dtSub.Columns.Add(column11)
        dtSub.Columns.Add(column12)
        dtSub.Columns.Add(column13)
        dtSub.Columns.Add(column14)
        dtSub.Columns.Add(column15)
        ' The detail editor panel starts hidden; btnDarj_Click and btnUpdate_Click are what show
        ' it.
        Me.Kala.Visibility = Visibility.Hidden

        If Me.Tag = "Add" Then
            Me.lblSubject.Content = "ثبت حواله کارخانه جدید"
            Me.btn.Content = "ثبت حواله کارخانه جدید"
        Else
            Me.lblSubject.Content = "بروزرسانی حواله کارخانه"
            Me.btn.Content = "بروزرسانی حواله کارخانه"
            ' In edit mode Tag holds the record ID as text.
            Dim Idh As Int32 = Convert.ToInt32(Me.Tag)
            Dim ss = (From s In db.HavaleKarkhane Where s.ID = Idh Select s).FirstOrDefault
            txtShomareSefaresh.Text = ss.ShomareSefaresh
            txtTarikhKharid.Text = ss.TarikhKharid
            txtMohlatTahvil.Text = ss.MohlatTahvil
            txtshomarehavale.Text = ss.ShomareHavale
            If ss.HavaleBatelShode = True Then
                Me.Chbatel.IsChecked = True
            Else
                Me.Chbatel.IsChecked = False
            End If
            txtCodeKharidar.Text = ss.CodeKharidar
            txtKarkhane.Text = ss.Karkhane
            txtSahebSefaresh.Text = ss.SahebSefaresh
            txtMarboot_be.Text = ss.Marboot_be


            ' Stored items enter dt with their own HavaleKarkhane_Kala ID in column 0, and the
            ' stored details point at those same IDs through ParentID, so the link between dt and
            ' dtSub still holds after loading.
            Dim dt1 As List(Of HavaleKarkhane_Kala) = (From s3 In db.HavaleKarkhane_Kala Where s3.ParentID = Idh Select s3).ToList
            For Each hvKala As Object In dt1
                Dim dr5 As Object = dt.NewRow
                dr5("ID") = hvKala.ID
                dr5("SharhKala") = hvKala.sharh
                dr5("Vazn") = hvKala.Vazn
                dr5("RadifSefaresh") = hvKala.Radif
                dt.Rows.Add(dr5)
            Next
            Gridkala.ItemsSource = dt.DefaultView

            ' Details are selected by ParentIDHavale, the record ID, and keep ParentID pointing at
            ' their item row.
            Dim dt2 As List(Of HavaleKarkhane_SubKala) = (From s2 In db.HavaleKarkhane_SubKala Where s2.ParentIDHavale = Idh Select s2).ToList
            For Each hvSubKala As Object In dt2
                Dim dr5 As Object = dtSub.NewRow
                dr5("ID") = hvSubKala.ID
                dr5("ParentID") = hvSubKala.ParentID
                dr5("TarikhStart") = hvSubKala.TarikhStart
                dr5("TarikhEnd") = hvSubKala.TarikhEnd
                dr5("Vazn") = hvSubKala.Vazn
                dtSub.Rows.Add(dr5)
            Next
            ' The picker is refilled from the order whose ShomareSefaresh equals the loaded text.
            Dim sefareshRow = (From s7 In db.Sefaresh Where s7.ShomareSefaresh = txtShomareSefaresh.Text).FirstOrDefault
            GridkalaSelect.ItemsSource = (From s7 In db.Sefaresh_Kala Where s7.ParentID = (sefareshRow.ID) Select s7).ToList
            btnDarjKala.IsEnabled = True
            btnRemoveKala.IsEnabled = True
            btnDarj.IsEnabled = True
            btnUpdate.IsEnabled = True
            btnDelete.IsEnabled = True
            Dim s1 = txtshomarehavale.Focus
            btnshahrTavalod.IsEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected item and every detail whose ParentID equals the text of the item's
    ''' first cell, or shows a message on any failure such as no selection. Rows added to dt and
    ''' dtSub were never accepted, so Delete removes them outright and the row counts checked in
    ''' btn_Click drop accordingly.
    ''' </summary>
    Private Sub btnRemoveKala_Click(sender As Object, e As RoutedEventArgs) Handles btnRemoveKala.Click
        Try
            Dim dr As DataRowView
            dr = Gridkala.SelectedItem
            ' The ID is read from the first displayed cell, so this relies on Gridkala's first
            ' column showing ID.
            For Each item In dtSub.Select("ParentID=" + Convert.ToString(TryCast(Gridkala.SelectedCells(0).Column.GetCellContent(dr), TextBlock).Text))
                item.Delete()
            Next
            dr.Delete()
        Catch ex As Exception
            Dim mes = PersianMessageBox_Mhclass.Show("خط مورد نظر انتخاب نشده یا وجود ندارد", , 0, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the detail editor in insert mode; btnDarj2_Click tests the caption set here to choose
    ''' between adding a row and editing the selected one.
    ''' </summary>
    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)
        Me.Kala.Visibility = Visibility.Visible
        btnDarj2.Content = "ثبت"
        txtStart.Text = ""
        txtEnd.Text = ""
        txtVaznAzadshode.Text = ""
    End Sub

    Private Sub btnClose2_Click(sender As Object, e As RoutedEventArgs)
        Me.Kala.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Opens the editor in update mode and copies the selected detail's first three displayed cells
    ''' into the start, end and weight fields, so gridSubkala's columns must appear in that order.
    ''' With no selection the cell access throws and the panel is hidden again.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Try
            Me.Kala.Visibility = Visibility.Visible
            btnDarj2.Content = "بروزرسانی"
            Dim SelecttItem = gridSubkala.SelectedItem
            txtStart.Text = Convert.ToString(TryCast(gridSubkala.SelectedCells(0).Column.GetCellContent(SelecttItem), TextBlock).Text)
            txtEnd.Text = Convert.ToString(TryCast(gridSubkala.SelectedCells(1).Column.GetCellContent(SelecttItem), TextBlock).Text)
            txtVaznAzadshode.Text = Convert.ToString(TryCast(gridSubkala.SelectedCells(2).Column.GetCellContent(SelecttItem), TextBlock).Text)
        Catch ex As Exception
            Me.Kala.Visibility = Visibility.Hidden
            Dim msgb = PersianMessageBox_Mhclass.Show("بعد از انتخاب خط مورد نظر دکمه بروزرسانی را انتخاب نمایید", , 0, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Filters dtSub's default view to the selected item's details and binds gridSubkala to it. The
    ''' filter is set on DefaultView itself, so it stays in place until the next assignment, which
    ''' kala_subkala_toDB also makes. Errors, for example when the selection is cleared, are
    ''' ignored.
    ''' </summary>
    Private Sub Gridkala_SelectedCellsChanged(sender As Object, e As SelectedCellsChangedEventArgs) Handles Gridkala.SelectedCellsChanged
        Dim dr2 As DataRowView = Gridkala.SelectedItem
        Try
            Dim dv As DataView
            dv = dtSub.DefaultView
            dv.RowFilter = "ParentID=" + Convert.ToString(TryCast(Gridkala.SelectedCells(0).Column.GetCellContent(dr2), TextBlock).Text)
            gridSubkala.ItemsSource = dv
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Validates the editor fields, then either adds a detail under the selected item or writes the
    ''' fields into the selected detail, chosen by btnDarj2's caption. The weight must parse as an
    ''' Integer, so input like 12.5 is rejected before any row changes. The filter is reapplied so
    ''' gridSubkala shows the change, and the panel is closed whether or not the write succeeded.
    ''' </summary>
    Private Sub btnDarj2_Click(sender As Object, e As RoutedEventArgs)
        If txtStart.Text = "" Or txtEnd.Text = "" Or txtVaznAzadshode.Text = "" Then
            Dim msgb = PersianMessageBox_Mhclass.Show("تمام موارد باید تکمیل شوند", , 0, 1)
            Exit Sub
        End If
        If Not Integer.TryParse(txtVaznAzadshode.Text, Nothing) Then
            Dim msgb = PersianMessageBox_Mhclass.Show("وزن آزاد شده باید عدد صحیح باشد", , 0, 1)
            Exit Sub
        End If
        Try
            If btnDarj2.Content = "ثبت" Then
                Dim dr2 = Gridkala.SelectedItem
                Dim dr6 As Object = dtSub.NewRow
                ' ParentID comes from the selected item's first displayed cell, tying the new
                ' detail to that dt row's ID; the detail's own ID column is left empty.
                dr6("ParentID") = Convert.ToInt32(TryCast(Gridkala.SelectedCells(0).Column.GetCellContent(dr2), TextBlock).Text)
                dr6("TarikhStart") = txtStart.Text
                dr6("TarikhEnd") = txtEnd.Text
                dr6("Vazn") = txtVaznAzadshode.Text
                dtSub.Rows.Add(dr6)
            ElseIf btnDarj2.Content = "بروزرسانی" Then
                Dim SelecttItem As DataRowView = gridSubkala.SelectedItem
                SelecttItem.Row("TarikhStart") = txtStart.Text
                SelecttItem.Row("TarikhEnd") = txtEnd.Text
                SelecttItem.Row("Vazn") = txtVaznAzadshode.Text
            End If
            Dim dr5 = Gridkala.SelectedItem
            Dim dv As DataView
            dv = dtSub.DefaultView
            dv.RowFilter = "ParentID=" + Convert.ToString(TryCast(Gridkala.SelectedCells(0).Column.GetCellContent(dr5), TextBlock).Text)
            gridSubkala.ItemsSource = dv
        Catch ex As Exception
            Dim msgb = PersianMessageBox_Mhclass.Show("ابتدا خط کالای مورد نظر را انتخاب نمایید", , 0, 1)
        End Try
        btnClose2_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the form only after four checks pass: a havale number, a chosen order, at least one
    ''' item row and at least one detail row. The havale number must be unique, in Add mode against
    ''' every record and in edit mode against every record except the one being edited, so editing
    ''' record 7 with number A1 passes when only record 7 uses A1. Both duplicate queries call
    ''' ToList first, so the comparison runs in memory over the whole table.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        If txtshomarehavale.Text = "" Then
            Dim msgb = PersianMessageBox_Mhclass.Show("فرم خالی است لطفن اطلاعات را وارد نمایید", , 0, 1)
            Exit Sub
        End If
        If txtShomareSefaresh.Text = "" Then
            Dim msgb = PersianMessageBox_Mhclass.Show("لطفا سفارش مورد نظر را انتخاب نمایید", , 0, 1)
            Exit Sub
        End If
        If dt.Rows.Count = 0 Then
            Dim msgb = PersianMessageBox_Mhclass.Show("لطفا کالای مورد نظر را انتخاب نمایید", , 0, 1)
            Exit Sub
        End If
        If dtSub.Rows.Count = 0 Then
            Dim msgb = PersianMessageBox_Mhclass.Show("لطفا جزئیات آزادسازی کالا را وارد نمایید", , 0, 1)
            Exit Sub
        End If
        If Me.Tag = "Add" Then
            If (From hav In db.HavaleKarkhane.ToList Where hav.ShomareHavale = txtshomarehavale.Text).Count > 0 Then
                Dim msgb As MessageBoxResult = PersianMessageBox_Mhclass.Show("شماره حواله انتخابی تکراری است", , 0, 1)
                Exit Sub
            Else
                Add()
            End If
        Else
            If (From hav In db.HavaleKarkhane.ToList Where hav.ShomareHavale = txtshomarehavale.Text And hav.ID <> Convert.ToInt32(Me.Tag)).Count > 0 Then
                Dim msgb As MessageBoxResult = PersianMessageBox_Mhclass.Show("شماره حواله انتخابی تکراری است", , 0, 1)
                Exit Sub
            Else
                Update()
            End If
        End If
        ' Reached only after Add or Update has been called, since every failed check exits
        ' earlier.
        idback = txtShomareSefaresh.Text
    End Sub

    ''' <summary>
    ''' Overwrites the header of the record whose ID is in Tag, then rebuilds its children by
    ''' deleting every stored item and detail for that ID and reinserting them from dt and dtSub
    ''' through kala_subkala_toDB. The header, the item removal, the detail removal and each
    ''' reinserted row are written by separate SaveChanges calls.
    ''' </summary>
    Protected Sub Update()
        Dim id As Int32 = Convert.ToInt32(Me.Tag)
        Dim res1 = (From res In db.HavaleKarkhane Where res.ID = id Select res).FirstOrDefault
        res1.ShomareSefaresh = txtShomareSefaresh.Text.Trim
        res1.TarikhKharid = txtTarikhKharid.Text.Trim
        res1.MohlatTahvil = txtMohlatTahvil.Text.Trim
        res1.ShomareHavale = txtshomarehavale.Text.Trim
        res1.HavaleBatelShode = Chbatel.IsChecked
        res1.CodeKharidar = txtCodeKharidar.Text.Trim
        res1.Karkhane = txtKarkhane.Text.Trim
        res1.SahebSefaresh = txtSahebSefaresh.Text.Trim
        res1.Marboot_be = txtMarboot_be.Text.Trim
        db.SaveChanges()
        ' RemoveRange enumerates the query, so every matching row is loaded and marked for
        ' deletion before the next save.
        db.HavaleKarkhane_Kala.RemoveRange(From res10 In db.HavaleKarkhane_Kala Where res10.ParentID = id)
        db.SaveChanges()
        db.HavaleKarkhane_SubKala.RemoveRange(From res13 In db.HavaleKarkhane_SubKala Where res13.ParentIDHavale = id)
        Dim AffactedRows As Integer = db.SaveChanges
        kala_subkala_toDB(id)
        Dim msgb = PersianMessageBox_Mhclass.Show("اطلاعات با موفقیت بروزرسانی شد.", , , 0)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a new header from the fields and saves it so the generated key fills res.ID. Only
    ''' then is that ID passed to kala_subkala_toDB, which needs it as the children's ParentID and
    ''' ParentIDHavale.
    ''' </summary>
    Protected Sub Add()
        Dim res As New HavaleKarkhane
        res.ShomareSefaresh = txtShomareSefaresh.Text.Trim
        res.TarikhKharid = txtTarikhKharid.Text.Trim
        res.MohlatTahvil = txtMohlatTahvil.Text.Trim
        res.ShomareHavale = txtshomarehavale.Text.Trim
        res.HavaleBatelShode = Chbatel.IsChecked
        res.CodeKharidar = txtCodeKharidar.Text.Trim
        res.Karkhane = txtKarkhane.Text.Trim
        res.SahebSefaresh = txtSahebSefaresh.Text.Trim
        res.Marboot_be = txtMarboot_be.Text.Trim
        Dim d As HavaleKarkhane = db.HavaleKarkhane.Add(res)
        Dim AffactedRows As Integer = db.SaveChanges
        kala_subkala_toDB(res.ID)
        Dim msgb = PersianMessageBox_Mhclass.Show("اطلاعات با موفقیت ثبت شد.", , , 0)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Inserts one HavaleKarkhane_Kala per dt row under header id, saving each at once so its
    ''' generated ID can serve as ParentID for that item's details. The details are found by
    ''' filtering dtSub's default view on the dt row's column 0 and copying the result to a table.
    ''' For example, an item row with ID 12 and two dtSub rows with ParentID 12 yields one Kala row
    ''' with a new ID, say 40, and two SubKala rows with ParentID 40 and ParentIDHavale id.
    ''' </summary>
    Protected Sub kala_subkala_toDB(ByVal id As Int32)
        Dim edit As Integer
        Dim itemarray As Object
        Dim insertdata As HavaleKarkhane_Kala
        If dt.Rows.Count <> 0 Then
            Dim icont As Integer = 0
            For Each Row As DataRow In dt.Rows
                ' For a row taken from the same collection IndexOf returns its position, and icont
                ' tracks that same position for the indexed reads below.
                itemarray = dt.Rows.IndexOf(Row)
                If itemarray <> -1 Then
                    insertdata = New HavaleKarkhane_Kala
                    insertdata.ParentID = Convert.ToInt32(id)
                    insertdata.sharh = dt.Rows(icont)(1)
                    insertdata.Vazn = dt.Rows(icont)(2)
                    insertdata.Radif = dt.Rows(icont)(3)
                    Dim atrHavaleKarkhane_Kala As HavaleKarkhane_Kala = insertdata
                    Dim d As HavaleKarkhane_Kala = db.HavaleKarkhane_Kala.Add(atrHavaleKarkhane_Kala)
                    Dim AffactedRows As Integer = db.SaveChanges
                    edit = atrHavaleKarkhane_Kala.ID
                    If dtSub.Rows.Count <> 0 Then
                        Dim dv As DataView
                        Dim icont2 As Integer = 0
                        dv = dtSub.DefaultView
                        dv.RowFilter = "ParentID=" & dt.Rows(icont)(0)
                        ' Binding here leaves gridSubkala showing the last processed item's
                        ' details once the loop ends.
                        gridSubkala.ItemsSource = dv
                        If dv.Count > 0 Then
                            Dim dt1 = dv.ToTable
                            For Each row2 As DataRow In dt1.Rows
                                If dt1.Rows.IndexOf(row2) <> -1 Then
                                    Dim insertdata2 = New HavaleKarkhane_SubKala
                                    insertdata2.ParentIDHavale = Convert.ToInt32(id)
                                    insertdata2.ParentID = edit
                                    ' Columns 2, 3 and 4 of the filtered copy are TarikhStart,
                                    ' TarikhEnd and Vazn; only Vazn is converted, and the dates
                                    ' are passed on as the stored text.
                                    insertdata2.TarikhStart = dt1.Rows(icont2)(2)
                                    insertdata2.TarikhEnd = dt1.Rows(icont2)(3)
                                    insertdata2.Vazn = Convert.ToInt32(dt1.Rows(icont2)(4))
                                    Dim atrHavaleKarkhane_SubKala As HavaleKarkhane_SubKala = insertdata2
                                    Dim d1 As HavaleKarkhane_SubKala = db.HavaleKarkhane_SubKala.Add(atrHavaleKarkhane_SubKala)
                                    Dim AffactedRows1 As Integer = db.SaveChanges
                                End If
                                icont2 += 1
                            Next
                        End If
                    End If
                End If
                icont += 1
            Next
        End If
    End Sub


    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Reloads Karkhane, SahebSefaresh and Marboot_be from the Sefaresh whose ShomareSefaresh
    ''' matches the current text. If no record matches or the query fails, the error message is
    ''' shown instead.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim ss = (From s In db.Sefaresh Where s.ShomareSefaresh = txtShomareSefaresh.Text Select s).FirstOrDefault
            txtKarkhane.Text = ss.Karkhane
            txtSahebSefaresh.Text = ss.SahebSefaresh
            txtMarboot_be.Text = ss.Marboot_be
            Dim msgb = PersianMessageBox_Mhclass.Show("اطلاعات بروزرسانی شد", , , 0)
        Catch ex As Exception
            Dim msgb = PersianMessageBox_Mhclass.Show("خطا در بروزرسانی اطلاعات.", , , 1)
        End Try
    End Sub
End Class
