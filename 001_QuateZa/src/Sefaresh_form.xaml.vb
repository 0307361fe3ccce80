Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' Cargo orders: the orders found by Sp_Sefaresh, one order's fields and its goods lines, with add,
''' update and delete. Opened with Tag "frm" (HavaleKarkhaneAdd) it is a picker: a double-click
''' returns the order through IdM and NameM.
''' </summary>
Public Class Sefaresh_form
    ''' <summary>
    ''' One context serves the window for its whole life, so the orders bound to datagrid are the
    ''' same tracked objects that btnSave fetches by ID, edits and saves.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' The picked order's ID and number, read by the caller after the dialog closes.
    ''' </summary>
    Public Shared IdM As Integer
    ''' <summary>
    ''' Being Shared, both keep their values across window instances, and a close without a
    ''' double-click leaves the values of an earlier pick in place.
    ''' </summary>
    Public Shared NameM As String
    ''' <summary>
    ''' ID of the order shown in the fields; 0 while a new order is being entered.
    ''' </summary>
    Dim idEdit As Integer = 0
    ''' <summary>
    ''' The goods lines behind gridKala; grid edits change these objects, and btnSave copies them
    ''' into new rows.
    ''' </summary>
    Dim kalaha As New List(Of Sefaresh_Kala)

    ''' <summary>
    ''' Escape closes in either mode, and in picker mode it closes without setting IdM or NameM.
    ''' </summary>
    Private Sub Sefaresh_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' DragMove throws when the left button is not down; the exception is ignored.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The default range covers the last 30 days up to today; the fields are cleared before the
    ''' first search runs.
    ''' </summary>
    Private Sub Sefaresh_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim PersianDateNow As New Arash.PersianDate(Now)
        txtTarikhAz.Text = PersianDateNow.AddDays(-30).ToString()
        txtTarikhTa.Text = PersianDateNow.ToString()
        btnNew_Click(sender, e)
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' The times make each date span whole days. Empty boxes send Nothing for those two
            ' filters. Only the returned IDs are used: if the procedure yields 5 and 9, the grid
            ' shows those two Sefaresh rows from the table.
            Dim ids = db.Sp_Sefaresh(txtTarikhAz.Text, "00:00", txtTarikhTa.Text, "23:59", If(txtShSefaresh.Text = "", Nothing, txtShSefaresh.Text), If(txtShHavale.Text = "", Nothing, txtShHavale.Text)).Select(Function(r) r.ID).ToList
            datagrid.ItemsSource = db.Sefaresh.Where(Function(s) ids.Contains(s.ID)).ToList
        Catch ex As Exception
            ' On failure the grid keeps its previous rows.
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    Private Sub datagrid_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles datagrid.SelectionChanged
        ' SelectedItem is Nothing when the selection clears, for example after ItemsSource is
        ' replaced.
        Dim ss = TryCast(datagrid.SelectedItem, Sefaresh)
        If ss Is Nothing Then
            Exit Sub
        End If
        ' From here on, Save updates this order and Delete removes it.
        idEdit = ss.ID
        txtShomareSefaresh.Text = ss.ShomareSefaresh
        txtTarikhKharid.Text = ss.TarikhKharid
        txtMohlatTahvil.Text = ss.MohlatTahvil
        txtCodeKharidar.Text = ss.CodeKharidar
        txtKarkhane.Text = ss.Karkhane
        txtSahebSefaresh.Text = ss.SahebSefaresh
        txtMarboot_be.Text = ss.Marboot_be
        txtSahebOnlineName.Text = ss.SahebOnlineName
        txtTypeSefaresh.Text = ss.TypeSefaresh
        ' AsNoTracking keeps grid edits to these lines out of the context, so they reach the
        ' database only through btnSave's rewrite.
        kalaha = db.Sefaresh_Kala.AsNoTracking.Where(Function(k) k.ParentID = ss.ID).ToList
        gridKala.ItemsSource = kalaha
    End Sub

    Private Sub datagrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles datagrid.MouseDoubleClick
        Dim ss = TryCast(datagrid.SelectedItem, Sefaresh)
        ' Convert.ToString turns a missing Tag into an empty string, so a window opened without
        ' "frm" ignores double-clicks.
        If ss IsNot Nothing AndAlso Convert.ToString(Me.Tag) = "frm" Then
            IdM = ss.ID
            NameM = ss.ShomareSefaresh
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Setting idEdit to 0 makes the next save an insert; both date fields start at today.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As RoutedEventArgs)
        idEdit = 0
        Dim PersianDateNow As New Arash.PersianDate(Now)
        txtShomareSefaresh.Text = ""
        txtTarikhKharid.Text = PersianDateNow.ToString()
        txtMohlatTahvil.Text = PersianDateNow.ToString()
        txtCodeKharidar.Text = ""
        txtKarkhane.Text = ""
        txtSahebSefaresh.Text = ""
        txtMarboot_be.Text = ""
        txtSahebOnlineName.Text = ""
        txtTypeSefaresh.Text = ""
        ' A fresh list, so new lines do not join the previous order's list.
        kalaha = New List(Of Sefaresh_Kala)
        gridKala.ItemsSource = kalaha
        txtShomareSefaresh.Focus()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs)
        ' Pushes a row still being edited into kalaha, so the copy loop below sees the last typed
        ' values.
        gridKala.CommitEdit(DataGridEditingUnit.Row, True)
        If txtShomareSefaresh.Text.Trim = "" Then
            PersianMessageBox_Mhclass.Show("شماره سفارش را وارد نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        Dim res As Sefaresh
        If idEdit = 0 Then
            ' Duplicate numbers are checked only when inserting, against the trimmed text.
            If db.Sefaresh.Any(Function(s) s.ShomareSefaresh = txtShomareSefaresh.Text.Trim) Then
                PersianMessageBox_Mhclass.Show("شماره سفارش تکراری است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
            res = New Sefaresh
            db.Sefaresh.Add(res)
        Else
            ' Returns the tracked entity, so the assignments below become an update.
            res = db.Sefaresh.Where(Function(s) s.ID = idEdit).FirstOrDefault
        End If
        res.ShomareSefaresh = txtShomareSefaresh.Text.Trim
        res.TarikhKharid = txtTarikhKharid.Text.Trim
        res.MohlatTahvil = txtMohlatTahvil.Text.Trim
        res.CodeKharidar = txtCodeKharidar.Text.Trim
        res.Karkhane = txtKarkhane.Text.Trim
        res.SahebSefaresh = txtSahebSefaresh.Text.Trim
        res.Marboot_be = txtMarboot_be.Text.Trim
        res.SahebOnlineName = txtSahebOnlineName.Text.Trim
        res.TypeSefaresh = txtTypeSefaresh.Text.Trim
        ' Saved first so that res.ID holds the stored key before the lines take it as ParentID.
        db.SaveChanges()
        ' The goods lines are written again from the grid, as HavaleKarkhaneAdd does for its lines.
        db.Sefaresh_Kala.RemoveRange(db.Sefaresh_Kala.Where(Function(k) k.ParentID = res.ID))
        For Each k In kalaha
            ' New entities are built, not the untracked list items, and ParentID is forced to
            ' res.ID, so lines entered for a new order attach to it.
            db.Sefaresh_Kala.Add(New Sefaresh_Kala With {.ParentID = res.ID, .SharhKala = k.SharhKala, .Vazn = k.Vazn,
                .RadifSefaresh = k.RadifSefaresh, .KalaAsliSazman = k.KalaAsliSazman, .CodeKalaAsliSazman = k.CodeKalaAsliSazman})
        Next
        ' The removals and inserts are written together. The header is already stored by the first
        ' save, so a failure here leaves it in place.
        db.SaveChanges()
        ' A second Save on the same form then updates this order instead of inserting it again.
        idEdit = res.ID
        PersianMessageBox_Mhclass.Show("اطلاعات با موفقیت ثبت شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
        If idEdit = 0 Then
            PersianMessageBox_Mhclass.Show("سفارشی انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        If PersianMessageBox_Mhclass.Show("ایا از حذف این سفارش اطمینان دارید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question) = MessageBoxResult.Yes Then
            ' The lines and the header are removed in a single SaveChanges.
            db.Sefaresh_Kala.RemoveRange(db.Sefaresh_Kala.Where(Function(k) k.ParentID = idEdit))
            db.Sefaresh.Remove(db.Sefaresh.Where(Function(s) s.ID = idEdit).FirstOrDefault)
            db.SaveChanges()
            ' The fields reset before the grid reloads, so nothing still refers to the deleted
            ' order.
            btnNew_Click(sender, e)
            BtnFilter_Click(sender, e)
        End If
    End Sub
End Class
