Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The factory transfer orders that HavaleKarkhaneAdd adds and edits, with the goods lines of the
''' selected one. Opened with a Tag (Barnameh_KalaAdd) it is a picker: a double-click on a goods line
''' returns that line's ID through id_kala.
''' </summary>
Public Class HavaleKarkhane_form
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' ID of the picked HavaleKarkhane_Kala line, read by the caller after the dialog closes; empty
    ''' when nothing was picked.
    ''' </summary>
    Public Shared id_kala As String = ""

    Private Sub HavaleKarkhane_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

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

    Private Sub HavaleKarkhane_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        id_kala = ""
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        db = New QuateZaEntities
        datagrid.ItemsSource = db.HavaleKarkhane.Where(Function(h) h.ShomareHavale.Contains(txtSearch.Text) Or h.ShomareSefaresh.Contains(txtSearch.Text)).OrderByDescending(Function(h) h.ID).ToList
        gridKala.ItemsSource = Nothing
    End Sub

    Private Sub datagrid_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles datagrid.SelectionChanged
        Dim hk = TryCast(datagrid.SelectedItem, HavaleKarkhane)
        If hk IsNot Nothing Then
            gridKala.ItemsSource = db.HavaleKarkhane_Kala.Where(Function(k) k.ParentID = hk.ID).ToList
        End If
    End Sub

    Private Sub gridKala_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles gridKala.MouseDoubleClick
        Dim vkk = TryCast(gridKala.SelectedItem, HavaleKarkhane_Kala)
        If vkk IsNot Nothing AndAlso Me.Tag IsNot Nothing Then
            id_kala = vkk.ID.ToString
            Me.Close()
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As RoutedEventArgs)
        OpenAdd("Add")
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As RoutedEventArgs)
        Dim hk = TryCast(datagrid.SelectedItem, HavaleKarkhane)
        If hk Is Nothing Then
            PersianMessageBox_Mhclass.Show("هیچ ردیفی جهت ویرایش انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        OpenAdd(hk.ID.ToString)
    End Sub

    ''' <summary>
    ''' HavaleKarkhaneAdd takes "Add" or the transfer's ID as Tag, and hands back the order number of
    ''' what it saved through idback; the list is then filtered to that order.
    ''' </summary>
    Private Sub OpenAdd(tag As String)
        HavaleKarkhaneAdd.idback = ""
        Dim win As New HavaleKarkhaneAdd With {.Tag = tag}
        win.ShowDialog()
        If HavaleKarkhaneAdd.idback <> "" Then
            txtSearch.Text = HavaleKarkhaneAdd.idback
        End If
        BtnFilter_Click(Nothing, Nothing)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
        Dim hk = TryCast(datagrid.SelectedItem, HavaleKarkhane)
        If hk Is Nothing Then
            PersianMessageBox_Mhclass.Show("هیچ ردیفی جهت حذف انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        If PersianMessageBox_Mhclass.Show("ایا از حذف این حواله اطمینان دارید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question) = MessageBoxResult.Yes Then
            Dim id As Integer = hk.ID
            db.HavaleKarkhane_SubKala.RemoveRange(db.HavaleKarkhane_SubKala.Where(Function(s) s.ParentIDHavale = id))
            db.HavaleKarkhane_Kala.RemoveRange(db.HavaleKarkhane_Kala.Where(Function(k) k.ParentID = id))
            db.HavaleKarkhane.Remove(hk)
            db.SaveChanges()
            BtnFilter_Click(sender, e)
        End If
    End Sub
End Class
