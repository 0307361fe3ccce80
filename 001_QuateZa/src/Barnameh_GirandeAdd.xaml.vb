' Collects one receiver's details in a WPF window, checks three required fields and copies every
' input into shared fields of a nested structure that the caller reads once the window closes. On
' load, a Tag of "False" fills the boxes from Barnameh_form.sendValuesGirande for editing. Any
' other Tag opens the ReceiveSend_form picker, which fills the boxes from the matching
' ReceiverSend row. StatusAdd is reset on load and set only by a successful save, so the caller
' can tell a save from a cancel. The email value travels in txtSazmanAddress.Tag, not in a visible
' box.
Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

Public Class Barnameh_GirandeAdd

    ''' <summary>
    ''' Entity context used only by the picker lookup in btnSelectSazman_Click.
    ''' </summary>
    Private _db1 As New QuateZaEntities

    ''' <summary>
    ''' Every field except dummy is Shared, so one set of values lives on the type and each save
    ''' overwrites the last; dummy is there because a VB Structure must declare at least one
    ''' instance member.
    ''' </summary>
    Structure sendValues
        Private dummy As Integer
        Shared Name As String
        Shared Family As String
        Shared City As String
        Shared CodeCity As String
        Shared CityFari As String
        Shared Address As String
        Shared CodePosti As String
        Shared CodeMelli As String
        Shared Tel As String
        Shared Mobile As String
        Shared CodeAnbar As String
        Shared SazmanName As String
        Shared SazmanFamily As String
        Shared SazmanAddress As String
        Shared email As String
    End Structure

    ''' <summary>
    ''' The caller checks this after the window closes; closing by Escape, the image or Button_Click
    ''' leaves it False.
    ''' </summary>
    Public Shared StatusAdd As Boolean = False

    Private Sub VasileName_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' DragMove throws when the left button is not down, so the exception is swallowed; the two
    ''' handlers below do the same.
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

    Private Sub Barnameh_KalaAdd_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

    End Sub


    ''' <summary>
    ''' Returns without touching the boxes unless the picker's shared CheckOk is set and it left a
    ''' non-empty id.
    ''' </summary>
    Private Sub btnSelectSazman_Click(sender As Object, e As RoutedEventArgs)

        Dim dlg As New ReceiveSend_form
        dlg.Tag = "ارسال"


        Dim dr As Nullable(Of Boolean) = dlg.ShowDialog()
        If Not ReceiveSend_form.CheckOk Then Return


        If ReceiveSend_form.id_barnameh1 <> "" Then

            ' The id string passes through CInt and then CLng, so it must be numeric and within
            ' Integer range.
            Dim dt =
                (From db In _db1.ReceiverSend Where db.ID = CLng(CInt((ReceiveSend_form.id_barnameh1)))
                Select db).FirstOrDefault
            ' The record ID is kept in the name box's Tag.
            txtname.Tag = dt.ID
            txtname.Text = dt.Name
            txtfamily.Text = dt.Family
            txtcity.Text = dt.City
            txtcodecity.Text = dt.CodeCity
            txtaddress.Text = dt.Address
            txtcodeposti.Text = dt.CodePosti
            txtcodemelli.Text = dt.CodeMS
            txttel.Text = dt.Tel
            txtmobile.Text = dt.Hamrah
            txtcodeanbar.Text = dt.CodeAnbar

            txtSazmanName.Text = dt.NameSazmani
            txtSazmanFamily.Text = dt.FamilySazmani
            txtSazmanAddress.Text = dt.AdressSazmani
            ' Email has no visible box, so it rides in this Tag until btn_Click reads it back.
            txtSazmanAddress.Tag = dt.email

        End If


    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs) Handles btn.Click

        ' Checked in order name, family, city; the first empty one shows a message and keeps the
        ' window open with nothing saved.
        If txtname.Text = "" Then
            PersianMessageBox_Mhclass.Show("لطفا نام رو وارد کنید", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If

        If txtfamily.Text = "" Then
            PersianMessageBox_Mhclass.Show("لطفا نام خانوادگی رو وارد کنید", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If

        If txtcity.Text = "" Then
            PersianMessageBox_Mhclass.Show("لطفا شهر ارسال را وارد کنید", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If


        sendValues.Name = txtname.Text
        sendValues.Family = txtfamily.Text
        sendValues.City = txtcity.Text
        sendValues.CodeCity = txtcodecity.Text
        sendValues.CityFari = txtcityfari.Text
        sendValues.Address = txtaddress.Text
        sendValues.CodePosti = txtcodeposti.Text
        sendValues.CodeMelli = txtcodemelli.Text
        sendValues.Tel = txttel.Text
        sendValues.Mobile = txtmobile.Text
        sendValues.CodeAnbar = txtcodeanbar.Text
        sendValues.SazmanName = txtSazmanName.Text
        sendValues.SazmanFamily = txtSazmanFamily.Text
        sendValues.SazmanAddress = txtSazmanAddress.Text
        ' Tag is an Object, so this relies on implicit conversion to String.
        sendValues.email = txtSazmanAddress.Tag

        ' Set before Close so the value is in place when the caller regains control.
        StatusAdd = True

        Close()

    End Sub

    Private Sub Barnameh_GirandeAdd_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Tag is compared as text; any other value, including no Tag, is treated as a new entry.
        If Me.Tag = "False" Then

            txtname.Text = Barnameh_form.sendValuesGirande.Name
            txtfamily.Text = Barnameh_form.sendValuesGirande.Family
            txtcity.Text = Barnameh_form.sendValuesGirande.City
            txtcodecity.Text = Barnameh_form.sendValuesGirande.CodeCity
            txtcityfari.Text = Barnameh_form.sendValuesGirande.CityFari
            txtaddress.Text = Barnameh_form.sendValuesGirande.Address
            txtcodeposti.Text = Barnameh_form.sendValuesGirande.CodePosti
            txtcodemelli.Text = Barnameh_form.sendValuesGirande.CodeMelli
            txttel.Text = Barnameh_form.sendValuesGirande.Tel
            txtmobile.Text = Barnameh_form.sendValuesGirande.Mobile
            txtcodeanbar.Text = Barnameh_form.sendValuesGirande.CodeAnbar
            txtSazmanName.Text = Barnameh_form.sendValuesGirande.SazmanName
            txtSazmanFamily.Text = Barnameh_form.sendValuesGirande.SazmanFamily
            txtSazmanAddress.Text = Barnameh_form.sendValuesGirande.SazmanAddress
            txtSazmanAddress.Tag = Barnameh_form.sendValuesGirande.email

            btn.Content = "بروزرسانی"
            lblTitle.Content = "ویرایش  گیرنده"

        Else
            btn.Content = "ثبت"
            lblTitle.Content = "گیرنده جدید"
            ' A new entry starts by opening the picker; cancelling it leaves the boxes empty for
            ' manual input.
            btnSelectSazman_Click(sender, e)
        End If

        ' Reset after any picker call so a True left by an earlier save does not pass as this
        ' window's result.
        StatusAdd = False

    End Sub
End Class
