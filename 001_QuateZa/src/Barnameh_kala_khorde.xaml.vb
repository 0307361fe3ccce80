' Code-behind for a WPF dialog that gathers one goods item and its sender and receiver details,
' then hands them back through the Shared fields of sendValues. On load it clears every box and
' then prefills them. If Tag is "0" the values come from Barnameh_form.sendValuesKalaKhorde;
' otherwise only the sender and receiver come from sendValuesSender and sendValuesGirande. The
' picker buttons open Kala_form or ReceiveSend_form modally, read the Shared results those forms
' leave behind, and look the chosen record up through an Entity Framework context. The caller
' should read sendValues only after the window closes, and only when FillDataState is True.
Imports System.Data.Entity
Imports QuateZa.Barnameh_form
Imports System.Data
Imports System.Windows
Imports System.Windows.Input
Imports QuateZa.Sazman
Imports QuateZa.ReceiveSend_form
Imports QuateZa.Kala_form

Public Class Barnameh_kala_khorde
    ''' <summary>
    ''' Created together with the window; the sender and receiver pickers replace it with a new
    ''' context before each query, while the goods picker reuses whichever instance is current.
    ''' </summary>
    Private contextEntities As QuateZaEntities = New QuateZaEntities
    Public tozihatkala1 As String
    Dim TabIndex1 As Boolean = True
    ''' <summary>
    ''' Every field here is Shared, so all windows use one result slot, and a value stays until the
    ''' next successful save overwrites it.
    ''' </summary>
    Public Structure sendValues
        Private unusedValue As Boolean
        Public Shared CodeSazman As String
        Public Shared NameKala As String
        Public Shared CodeLojestic As String
        Public Shared Vazn As String
        Public Shared TedadBaste As String
        Public Shared ArzeshKala As String
        Public Shared NameSender As String
        Public Shared FamilySender As String
        Public Shared CodeMelliSender As String
        Public Shared CityMabdaSender As String
        Public Shared CodePostiSender As String
        Public Shared AddressSender As String
        Public Shared CodeSazmaniCityMabdaSender As String
        Public Shared NameGirande As String
        Public Shared FamilyGirande As String
        Public Shared CodeMelliGirande As String
        Public Shared CityGirandeMaghsad As String
        Public Shared CodePostiGirande As String
        Public Shared AddressGirande As String
        Public Shared CodeSazmaniCityMaghsadGirande As String
    End Structure
    'Variables define the status of Value Fill
    Public Shared FillDataState As Boolean = False
    ''' <summary>
    ''' Loaded sets this from the mode, but btn_Click always sets it True before closing.
    ''' </summary>
    Public Shared StatusAdd As Boolean = False
    ''' <summary>
    ''' PreviewKeyDown tunnels from the window down to the focused control, so Escape closes the
    ''' window even while a text box has focus.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub Barnameh_kala_khorde_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Clearing first means fields the chosen mode does not prefill start empty, such as the
        ' goods fields in add mode and the two city Tags in both modes.
        txtNameKala.Text = ""
        txtCodeSazman.Text = ""
        txtCodeLojestic.Text = ""
        txtVazn.Text = ""
        txtTedadBaste.Text = ""
        txtArzeshKala.Text = ""

        txtNameSender.Text = ""
        txtFamilySender.Text = ""
        txtCodeMelliSender.Text = ""
        txtCityMabdaSender.Text = ""
        txtCityMabdaSender.Tag = ""
        txtCodePostiSender.Text = ""
        txtAddressSender.Text = ""
        txtCodeSazmaniCityMabdaSender.Text = ""


        txtNameGirande.Text = ""
        txtFamilyGirande.Text = ""
        txtCodeMelliGirande.Text = ""
        txtCityGirandeMaghsad.Text = ""
        txtCityGirandeMaghsad.Tag = ""
        txtCodePostiGirande.Text = ""
        txtAddressGirande.Text = ""
        txtCodeSazmaniCityMaghsadGirande.Text = ""

        ' Tag is an Object, so this comparison is late-bound; an unset Tag (Nothing) compares like
        ' an empty string and selects the add branch below.
        If Me.Tag = "0" Then
            txtNameKala.Text = Barnameh_form.sendValuesKalaKhorde.NameKala
            txtCodeSazman.Text = sendValuesKalaKhorde.CodeSazman
            txtCodeLojestic.Text = sendValuesKalaKhorde.CodeLojestic
            txtVazn.Text = sendValuesKalaKhorde.Vazn
            txtTedadBaste.Text = sendValuesKalaKhorde.TedadBaste
            txtArzeshKala.Text = sendValuesKalaKhorde.ArzeshKala

            txtNameSender.Text = sendValuesKalaKhorde.NameSender
            txtFamilySender.Text = sendValuesKalaKhorde.FamilySender
            txtCodeMelliSender.Text = sendValuesKalaKhorde.CodeMelliSender
            txtCityMabdaSender.Text = sendValuesKalaKhorde.CityMabdaSender
            txtCodePostiSender.Text = sendValuesKalaKhorde.CodePostiSender
            txtAddressSender.Text = sendValuesKalaKhorde.AddressSender
            txtCodeSazmaniCityMabdaSender.Text = sendValuesKalaKhorde.CodeSazmaniCityMabdaSender

            txtNameGirande.Text = sendValuesKalaKhorde.NameGirande
            txtFamilyGirande.Text = sendValuesKalaKhorde.FamilyGirande
            txtCodeMelliGirande.Text = sendValuesKalaKhorde.CodeMelliGirande
            txtCityGirandeMaghsad.Text = sendValuesKalaKhorde.CityGirandeMaghsad
            txtCodePostiGirande.Text = sendValuesKalaKhorde.CodePostiGirande
            txtAddressGirande.Text = sendValuesKalaKhorde.AddressGirande
            txtCodeSazmaniCityMaghsadGirande.Text = sendValuesKalaKhorde.CodeSazmaniCityMaghsadGirande

            ' Edit mode: every field is restored from the values passed in, and the button gets
            ' the edit caption.
            btn.Content = "ویرایش"
            StatusAdd = False
        Else
            ' Add mode: the goods fields stay empty, and the two parties start from the shared
            ' sender and receiver defaults.
            btn.Content = "ثبت"
            StatusAdd = True


            txtNameSender.Text = sendValuesSender.Name
            txtFamilySender.Text = sendValuesSender.Family
            txtCodeMelliSender.Text = sendValuesSender.CodeMelli
            txtCityMabdaSender.Text = sendValuesSender.City
            txtCodePostiSender.Text = sendValuesSender.CodePosti
            txtAddressSender.Text = sendValuesSender.Address
            txtCodeSazmaniCityMabdaSender.Text = sendValuesSender.CodeCity

            txtNameGirande.Text = sendValuesGirande.Name
            txtFamilyGirande.Text = sendValuesGirande.Family
            txtCodeMelliGirande.Text = sendValuesGirande.CodeMelli
            txtCityGirandeMaghsad.Text = sendValuesGirande.City
            txtCodePostiGirande.Text = sendValuesGirande.CodePosti
            txtAddressGirande.Text = sendValuesGirande.Address
            txtCodeSazmaniCityMaghsadGirande.Text = sendValuesGirande.CodeCity

        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        FillDataState = False
        Me.Close()
    End Sub


    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        ' The busy indicator is hidden only after Sazman.Abort() returns.
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' The goods picker runs as a modal round trip: ShowDialog blocks, and afterwards the handler
    ''' reads Kala_form's Shared results.
    ''' </summary>
    Private Sub btnDarjKala_Click(sender As Object, e As RoutedEventArgs)
        Dim Win As New Kala_form
        Win.Tag = "0"
        ' Cleared before the dialog opens so that a sub-item from an earlier pick is not appended
        ' to this one.
        Kala_form.sub_kala = Nothing
        Dim chf As Boolean = txtNameKala.Focus
        Dim a = Win.ShowDialog

        Try
            ' A False closeStatus means a goods row was chosen; the lookup needs both Code = IdM
            ' and IranCode = trimmed irancode.
            If Not Kala_form.closeStatus Then
                Dim c As Kala
                c = contextEntities.Kala.Where(Function(z) z.Code = Kala_form.IdM And z.IranCode = Trim(Kala_form.irancode)).Select(Function(z) z).FirstOrDefault()
                ' If no row matches, c is Nothing and this line throws; the empty Catch swallows
                ' the error and leaves all three boxes unchanged.
                txtNameKala.Text = c.name
                txtCodeSazman.Text = c.Code
                txtCodeLojestic.Text = c.IranCode
                ' VB treats a Nothing string as "", so both tests amount to "sub_kala is not
                ' empty". For example, name "A" with sub_kala "B" gives "A : B".
                If Kala_form.sub_kala <> Nothing And Kala_form.sub_kala <> "" Then
                    txtNameKala.Text = c.name & " : " & Kala_form.sub_kala
                Else
                    txtNameKala.Text = c.name
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears weight, count and value as well, which the goods picker never fills.
    ''' </summary>
    Private Sub btnRemoveKala_Click(sender As Object, e As RoutedEventArgs)
        txtNameKala.Text = ""
        txtCodeSazman.Text = ""
        txtCodeLojestic.Text = ""
        txtVazn.Text = ""
        txtTedadBaste.Text = ""
        txtArzeshKala.Text = ""

    End Sub

    ''' <summary>
    ''' A sender is picked from ReceiveSend_form; if CheckOk is False the dialog was dismissed and
    ''' nothing changes.
    ''' </summary>
    Private Sub btnAddSender_Click(sender As Object, e As RoutedEventArgs)
        Dim chf As Boolean = txtNameSender.Focus
        Dim Win As New ReceiveSend_form
        Win.Tag = "0"
        Dim a = Win.ShowDialog

        If ReceiveSend_form.CheckOk = False Then Exit Sub

        Try
            contextEntities = New QuateZaEntities
            Dim c As ReceiverSend
            ' The chosen record's ID comes from id_barnameh1. A missing row makes c Nothing, and
            ' the first assignment throws into the empty Catch, so no sender box changes.
            c = contextEntities.ReceiverSend.Where(Function(z) z.ID = CType(id_barnameh1, Integer)).Select(Function(z) z).FirstOrDefault()

            txtNameSender.Text = c.NameSazmani
            txtFamilySender.Text = c.FamilySazmani
            txtCodeMelliSender.Text = c.CodeMS
            txtCityMabdaSender.Text = c.City
            ' CodeCity is stored three times: in the city box's Tag, in the code box, and in the
            ' city text.
            txtCityMabdaSender.Tag = c.CodeCity
            txtCodePostiSender.Text = c.CodePosti
            txtAddressSender.Text = c.Address
            txtCodeSazmaniCityMabdaSender.Text = c.CodeCity


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Mirrors btnAddSender_Click but fills the receiver boxes, again with a fresh context and the
    ''' ID taken from id_barnameh1.
    ''' </summary>
    Private Sub btnAddGirande_Click(sender As Object, e As RoutedEventArgs)
        Dim chf As Boolean = txtNameGirande.Focus
        Dim Win As New ReceiveSend_form
        Win.Tag = "0"
        Dim a = Win.ShowDialog

        If ReceiveSend_form.CheckOk = False Then Exit Sub

        Try
            contextEntities = New QuateZaEntities
            Dim c As ReceiverSend
            c = contextEntities.ReceiverSend.Where(Function(z) z.ID = CType(id_barnameh1, Integer)).Select(Function(z) z).FirstOrDefault()

            txtNameGirande.Text = c.NameSazmani
            txtFamilyGirande.Text = c.FamilySazmani
            txtCodeMelliGirande.Text = c.CodeMS
            txtCityGirandeMaghsad.Text = c.City
            txtCityGirandeMaghsad.Tag = c.CodeCity
            txtCodePostiGirande.Text = c.CodePosti
            txtAddressGirande.Text = c.Address
            txtCodeSazmaniCityMaghsadGirande.Text = c.CodeCity


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Resets the sender's city Tag along with the text, matching what the picker sets.
    ''' </summary>
    Private Sub btnRemoveSender_Click(sender As Object, e As RoutedEventArgs)
        txtNameSender.Text = ""
        txtFamilySender.Text = ""
        txtCodeMelliSender.Text = ""
        txtCityMabdaSender.Text = ""
        txtCityMabdaSender.Tag = ""
        txtCodePostiSender.Text = ""
        txtAddressSender.Text = ""
        txtCodeSazmaniCityMabdaSender.Text = ""

    End Sub

    ''' <summary>
    ''' Resets the receiver's city Tag along with the text, matching what the picker sets.
    ''' </summary>
    Private Sub btnRemoveGirande_Click(sender As Object, e As RoutedEventArgs)
        txtNameGirande.Text = ""
        txtFamilyGirande.Text = ""
        txtCodeMelliGirande.Text = ""
        txtCityGirandeMaghsad.Text = ""
        txtCityGirandeMaghsad.Tag = ""
        txtCodePostiGirande.Text = ""
        txtAddressGirande.Text = ""
        txtCodeSazmaniCityMaghsadGirande.Text = ""

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows one warning and exits. Only the
    ''' goods name, weight, package count, value, sender name and receiver name are required.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)


        If txtNameKala.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("نام را درج کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        If txtVazn.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("وزن را درج کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        If txtTedadBaste.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("تعداد بسته را درج کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        ' The match is exact text, so "0" is rejected while "00" or " 0" passes. The fields are
        ' not parsed as numbers.
        If txtTedadBaste.Text = "0" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("تعداد بسته صفر میباشد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If
        If txtArzeshKala.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("ارزش کالا را درج کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        If txtNameSender.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("نام مرسل را درج کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If
        If txtNameGirande.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("نام گیرنده را درج کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If
        ' All twenty fields are copied, including empty optional ones, so a later read never sees
        ' values left over from an earlier save.
        sendValues.CodeSazman = txtCodeSazman.Text
        sendValues.NameKala = txtNameKala.Text
        sendValues.CodeLojestic = txtCodeLojestic.Text
        sendValues.Vazn = txtVazn.Text
        sendValues.TedadBaste = txtTedadBaste.Text
        sendValues.ArzeshKala = txtArzeshKala.Text


        sendValues.NameSender = txtNameSender.Text
        sendValues.FamilySender = txtFamilySender.Text
        sendValues.CodeMelliSender = txtCodeMelliSender.Text
        sendValues.CityMabdaSender = txtCityMabdaSender.Text
        sendValues.CodePostiSender = txtCodePostiSender.Text
        sendValues.AddressSender = txtAddressSender.Text
        sendValues.CodeSazmaniCityMabdaSender = txtCodeSazmaniCityMabdaSender.Text

        sendValues.NameGirande = txtNameGirande.Text
        sendValues.FamilyGirande = txtFamilyGirande.Text
        sendValues.CodeMelliGirande = txtCodeMelliGirande.Text
        sendValues.CityGirandeMaghsad = txtCityGirandeMaghsad.Text
        sendValues.CodePostiGirande = txtCodePostiGirande.Text
        sendValues.AddressGirande = txtAddressGirande.Text
        sendValues.CodeSazmaniCityMaghsadGirande = txtCodeSazmaniCityMaghsadGirande.Text

        ' Set only after the copy finishes, so a caller that sees True finds sendValues fully
        ' populated.
        FillDataState = True
        StatusAdd = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empty body, so a click routed to this handler changes no state.
    ''' </summary>
    Private Sub btnclose_Click_1(sender As Object, e As RoutedEventArgs)

    End Sub

End Class
