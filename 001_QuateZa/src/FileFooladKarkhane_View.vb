' Lists records returned by a stored procedure for a Persian date range, shows the child rows of
' the selected record in a second grid, and lets the user add, edit and delete both levels. Parent
' add and edit go through the FileFooladKarkhane_Add dialog; the window passes the mode and target
' id through shared fields and reads FillDataState and idBack back after ShowDialog returns. Child
' rows are edited in the inline panel Grid2, whose button caption picks insert or update, while
' idup and idu tie the grid selections to that save. Double-clicking a child row puts its id in
' idback, sets StatusBack to True and closes; the other close paths set StatusBack to False.
Imports System.Data.SqlClient
Imports Arash
Imports MhclassLib

Partial Public Class FileFooladKarkhane_View
    ''' <summary>
    ''' One context instance is shared by the handlers and is replaced in BtnFilter_Click and
    ''' btnDarj_Click, so child loads, edits and deletes run against whichever instance is current
    ''' and the entities it already tracks.
    ''' </summary>
    Dim Db As New QuateZaEntities
    ''' <summary>
    ''' Holds the last stored-procedure result; search reassigns it to its own filtered output, so
    ''' repeated searches keep narrowing it until BtnFilter_Click reloads it.
    ''' </summary>
    Public Shared aa As IEnumerable(Of Object)
    ''' <summary>
    ''' idup is the parent id taken from the datagrid selection and idu is the child id loaded into
    ''' the panel for editing; both stay 0 until a selection sets them.
    ''' </summary>
    Dim idup, idu As Integer
    ''' <summary>
    ''' Shared so FileFooladKarkhane_Add can read the mode string and, for an edit, the target id
    ''' held in vaziatValue.
    ''' </summary>
    Public Shared vaziarAdd As String = "افزودن"
    Public Shared vaziatValue As String = Nothing
    ''' <summary>
    ''' idback and StatusBack are results for whoever opened this window, read after it closes.
    ''' </summary>
    Public Shared idback As Integer = 0
    Public Shared StatusBack As Boolean = False


    'LOAD
    Private Sub FileFooladKarkhane_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Start defaults to five days before today and end to three days after, giving an
        ' eight-day window shown in Persian calendar format.
        Dim sal As New PersianDate(Now())
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Persian
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Persian
        txtTarikhAz.Text = sal.AddDays(-5).ToString()
        txtTarikhTa.Text = sal.AddDays(3).ToString()
        Grid2.Visibility = Windows.Visibility.Hidden
        ' Runs the filter directly so the grid is filled as soon as the window opens.
        BtnFilter_Click(sender, e)
    End Sub
    'CONTROL
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            ' Cleared so a caller reading StatusBack after close sees that no child row was
            ' chosen.
            StatusBack = False
            Me.Close()
        End If
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left mouse button is not down; the empty catch ignores that
        ' case.
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        StatusBack = False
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
            DragMove()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        StatusBack = False
        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub datagrid_SelectedCellsChanged(sender As Object, e As SelectedCellsChangedEventArgs) Handles datagrid.SelectedCellsChanged
        Try
            Dim selectedItem As Object = datagrid.SelectedItem
            ' The id is parsed from the displayed text of the first selected cell, so the grid's
            ' first column must show the ID; a parse failure or empty selection falls into the
            ' catch and leaves idup and the child grid unchanged.
            idup = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            datagrid1.ItemsSource = Db.GarveraMogheyat_Kala.Where(Function(c) c.ParentId = idup).ToList()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        ' This compares the two strings as text, which orders the dates correctly only when both
        ' share the same fixed-width layout.
        If txtTarikhAz.Text > txtTarikhTa.Text Then
            Dim msg = PersianMessageBox_Mhclass.Show("تاریخ شروع نمی تواند از تاریخ پایان بیشتر باشد!", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        ' A fresh context makes the procedure read current data instead of entities cached by the
        ' previous instance.
        Db = New QuateZaEntities()
        ' Slashes are removed so the procedure receives the dates as digits only.
        aa = Db.Sp_GarveraMogeyat(txtTarikhAz.Text.Replace("/", ""), txtTarikhTa.Text.Replace("/", "")).ToList()
        datagrid.ItemsSource = aa.ToList()
    End Sub
    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txt1.Text = ""
    End Sub
    Private Sub btnEmpty2_Click(sender As Object, e As RoutedEventArgs)
        txt2.Text = ""
    End Sub
    Private Sub btnEmpty3_Click(sender As Object, e As RoutedEventArgs)
        txt3.Text = ""
    End Sub
    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)
        Dim fr As New FileFooladKarkhane_Add
        vaziarAdd = "افزودن"
        Dim result = fr.ShowDialog()
        ' After the dialog closes, a successful add replaces the filtered list with just the new
        ' record; setting SelectedIndex to 0 then fires SelectedCellsChanged, which loads that
        ' record's children.
        If FileFooladKarkhane_Add.FillDataState = True Then
            Try
                Db = New QuateZaEntities()
                Dim idd As Integer = FileFooladKarkhane_Add.idBack
                datagrid.ItemsSource = Db.GarveraMogeyat.Where(Function(x) x.ID = idd).ToList()

            Catch ex As Exception
            End Try
            datagrid.SelectedIndex = 0
        End If
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim selectedItem As Object = datagrid.SelectedItem
            ' With no selected row, SelectedCells(0) throws, and the outer catch shows the no-row
            ' message; any other failure inside this block shows the same message.
            Dim idUpdate As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            vaziarAdd = "ویرایش"
            ' vaziatValue is a String, so the integer id is converted implicitly.
            vaziatValue = idUpdate
            Dim fr As New FileFooladKarkhane_Add
            Dim result = fr.ShowDialog()
            If FileFooladKarkhane_Add.FillDataState = True Then
                Try
                    txtId.Text = FileFooladKarkhane_Add.idBack.ToString
                    ' Re-runs the date filter so the edited row shows its saved values.
                    BtnFilter_Click(sender, e)
                Catch ex As Exception
                    Return
                End Try
            End If


        Catch ex As Exception
            Dim msg = PersianMessageBox_Mhclass.Show("هیچ ردیفی جهت ویرایش انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub
    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim selectedItem As Object = datagrid.SelectedItem
            Dim idUdelete As String = TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text
            Dim fm = PersianMessageBox_Mhclass.Show("ایا از حذف این رکورد اطمینان دارید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If fm = MessageBoxResult.Yes Then
                ' The id is converted to Double and compared with the entity IDs inside the query.
                Dim idDelValue As Double = CDbl(idUdelete)
                ' The parent is removed and saved before its children are removed and saved in a
                ' second SaveChanges; if no parent matches, FirstOrDefault yields Nothing and
                ' Remove throws, which reaches the error branch of the catch.
                Db.GarveraMogeyat.Remove(Db.GarveraMogeyat.Where(Function(c) c.ID = idDelValue).Select(Function(c) c).FirstOrDefault)
                Db.SaveChanges()
                Db.GarveraMogheyat_Kala.RemoveRange(Db.GarveraMogheyat_Kala.Where(Function(c) c.ParentId = idDelValue))
                Dim dt = Db.SaveChanges()
                Dim dr = PersianMessageBox_Mhclass.Show("عملیات حذف با موفقیت انجام شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                ' After a delete the grid shows every row of the table, not the previous
                ' date-filtered result.
                datagrid.ItemsSource = Db.GarveraMogeyat.ToList()
                idUdelete = Nothing
                Grid2.Visibility = Windows.Visibility.Hidden
                datagrid.SelectedIndex = 0
            End If
        Catch ex As Exception
            ' An empty selection gets the no-row message; anything else shows the exception text.
            If datagrid.SelectedItem Is Nothing Then
                Dim fm = PersianMessageBox_Mhclass.Show("هیچ ردیفی جهت حذف انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Else
                Dim sm = PersianMessageBox_Mhclass.Show(ex.Message.ToString(), "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End If
        End Try
    End Sub
    Private Sub btnDarjKala_Click(sender As Object, e As RoutedEventArgs)
        Try

            Dim selectedItem As Object = datagrid.SelectedItem
            ' The id is not used afterwards, but reading it throws when no row is selected, so the
            ' panel only opens for a selected parent.
            Dim idUdarj As String = TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text
            Grid2.Visibility = Windows.Visibility.Visible
            ' This caption makes btn_Click take the insert branch, which attaches the new child to
            ' idup.
            btn.Content = "ثبت"


            txtkargozar.Text = ""
            txttedadkala.Text = ""
            txtShSefaresh.Text = ""
            txtShItem.Text = ""
            txtzekhamat.Text = ""
            txtarz.Text = ""
            txttool.Text = ""
            txtAdamTakhliye.Text = ""
            txtkargozar.Focus()

        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnUpdateKala_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim selectedItem As Object = datagrid1.SelectedItem
            idu = Convert.ToInt32(TryCast(datagrid1.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            ' If no child matches idu, obj is Nothing and the next line throws into the no-row
            ' message.
            Dim obj = Db.GarveraMogheyat_Kala.Where(Function(c) c.ID = idu).FirstOrDefault

            txtkargozar.Text = obj.kargozar
            txttedadkala.Text = obj.tedadkala
            txtShSefaresh.Text = obj.ShSefaresh
            txtShItem.Text = obj.ShItem
            txtzekhamat.Text = obj.zekhamat
            txtarz.Text = obj.arz
            txttool.Text = obj.tool
            txtAdamTakhliye.Text = obj.AdamTakhliye

            ' This caption makes btn_Click take the update branch for the child loaded into idu.
            btn.Content = "ویرایش"

            Grid2.Visibility = Windows.Visibility.Visible

        Catch ex As Exception
            Dim fm = PersianMessageBox_Mhclass.Show("هیچ ردیفی جهت ویرایش انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub
    Private Sub btnDeleteKala_Click(sender As Object, e As RoutedEventArgs)

        Dim iddel As Integer
        Try
            Dim selectedItem As Object = datagrid1.SelectedItem
            ' The cell text is converted implicitly to Integer; non-numeric text or an empty
            ' selection throws and is reported as no row selected.
            iddel = TryCast(datagrid1.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text

        Catch ex As Exception
            Dim fm3 = PersianMessageBox_Mhclass.Show("هیچ ردیفی جهت حذف انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)

            Return
        End Try
        Try

            Dim fm = PersianMessageBox_Mhclass.Show("ایا از حذف این رکورد اطمینان دارید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If fm = MessageBoxResult.Yes Then

                Db.GarveraMogheyat_Kala.Remove(Db.GarveraMogheyat_Kala.Where(Function(c) c.ID = iddel).Select(Function(c) c).FirstOrDefault)
                Db.SaveChanges()
                ' The child grid is emptied rather than reloaded; selecting the parent again fills
                ' it from the database.
                datagrid1.ItemsSource = Nothing
                Dim dt = PersianMessageBox_Mhclass.Show("عملیات حذف با موفقیت انجام شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            End If

        Catch ex As Exception
            Dim sm = PersianMessageBox_Mhclass.Show(ex.Message.ToString(), "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try

    End Sub

    Private Sub btnEmpty3AdamTakhliye_Click(sender As Object, e As RoutedEventArgs)

        txtAdamTakhliye.Text = ""

    End Sub
    Private Sub btnEmpty2tool_Click(sender As Object, e As RoutedEventArgs)

        txttool.Text = ""

    End Sub
    Private Sub btnEmpty3arz_Click(sender As Object, e As RoutedEventArgs)
        txtarz.Text = ""
    End Sub
    Private Sub btnEmpty2zekhamat_Click(sender As Object, e As RoutedEventArgs)
        txtzekhamat.Text = ""
    End Sub
    Private Sub btnEmpty1ShItem_Click(sender As Object, e As RoutedEventArgs)
        txtShItem.Text = ""
    End Sub
    Private Sub btnEmpty3ShSefaresh_Click(sender As Object, e As RoutedEventArgs)
        txtShSefaresh.Text = ""
    End Sub

    Private Sub btnEmpty2tedadkala_Click(sender As Object, e As RoutedEventArgs)
        txttedadkala.Text = ""
    End Sub
    Private Sub btnEmptykargozar_Click(sender As Object, e As RoutedEventArgs)
        txtkargozar.Text = ""
    End Sub
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)

        ' The caption set by btnDarjKala_Click or btnUpdateKala_Click decides whether to insert or
        ' update; exceptions from SaveChanges in either branch are not caught here.
        If btn.Content = "ثبت" Then
            Dim MK As New GarveraMogheyat_Kala()
            ' The new child is linked to the parent last selected in datagrid.
            MK.ParentId = Convert.ToInt32(idup)
            MK.kargozar = txtkargozar.Text
            MK.tedadkala = txttedadkala.Text
            MK.ShSefaresh = txtShSefaresh.Text
            MK.ShItem = txtShItem.Text
            MK.zekhamat = txtzekhamat.Text
            MK.arz = txtarz.Text
            MK.tool = txttool.Text
            MK.AdamTakhliye = txtAdamTakhliye.Text

            Db.GarveraMogheyat_Kala.Add(MK)
            Dim db1 = Db.SaveChanges()
            Dim msg = PersianMessageBox_Mhclass.Show("عملیات ثبت با موفقیت انجام شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)

        End If

        If btn.Content = "ویرایش" Then

            ' idup stays 0 until a parent has been selected since the window opened, so this
            ' blocks an update with no parent context.
            If idup = 0 Then
                Dim msg = PersianMessageBox_Mhclass.Show("فاکتوری انتخاب نشده است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Return
            Else
                ' Updates the child whose id btnUpdateKala_Click stored in idu, not necessarily
                ' the row currently selected.
                Dim MKediT = Db.GarveraMogheyat_Kala.Where(Function(c) c.ID = idu).Select(Function(c) c).FirstOrDefault
                MKediT.kargozar = txtkargozar.Text
                MKediT.tedadkala = txttedadkala.Text
                MKediT.ShSefaresh = txtShSefaresh.Text
                MKediT.ShItem = txtShItem.Text
                MKediT.zekhamat = txtzekhamat.Text
                MKediT.arz = txtarz.Text
                MKediT.tool = txttool.Text
                MKediT.AdamTakhliye = txtAdamTakhliye.Text
                Db.SaveChanges()
                PersianMessageBox_Mhclass.Show("عملیات انجام شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            End If
        End If

        ' A separate context reloads the children from the database instead of from the shared
        ' context's tracked entities.
        Dim dbNew As New QuateZaEntities()
        datagrid1.ItemsSource = dbNew.GarveraMogheyat_Kala.Where(Function(x) x.ParentId = idup).ToList()
        Grid2.Visibility = Windows.Visibility.Hidden
    End Sub

    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs)
        Grid2.Visibility = Windows.Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Each row is an Object, so Field1, Field2 and Field3 are resolved at run time; a missing
    ''' member or a Nothing field throws, and the empty catch leaves the grid as it was.
    ''' </summary>
    Protected Sub search()
        Try
            ' The three text boxes are combined with And, so a row must contain all three texts;
            ' an empty box matches every row because Contains("") is True.
            aa = aa.AsEnumerable.Where(Function(x) x.Field1.Contains(txt1.Text) And x.Field2.Contains(txt2.Text) And x.Field3.Contains(txt3.Text)).AsQueryable()
            datagrid.ItemsSource = aa.ToList()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnEmpty0_Click(sender As Object, e As RoutedEventArgs)
        txtId.Text = ""
    End Sub

    Private Sub datagrid1_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles datagrid1.MouseDoubleClick
        Try
            Dim selectedItem As Object = datagrid1.SelectedItem
            ' Publishes the double-clicked child id and sets StatusBack so the caller can tell a
            ' choice was made; with no selection the catch keeps the window open.
            idback = CInt(TryCast(datagrid1.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            StatusBack = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
