' Holds part of a WPF window class: one routine that switches a form's inputs to a view-only
' state, and click handlers for the driver, navgan and send sections. Each search handler passes a
' code from a text box to a modal inquiry window, or warns when the box is empty. The send handler
' opens ReceiveSend_form and reads shared values from that class. It then loads the chosen
' ReceiverSend row through a fresh QuateZaEntities context. The row's values are copied both into
' the form's text boxes and into the shared Barnameh_form.sendValuesSender object.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports System.Data.SqlClient
Imports System.Data.Entity
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Markup
Imports Microsoft.Win32
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Newtonsoft.Json
Imports MD.PersianDateTime
Imports Stimulsoft.Base

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Puts the form into a view-only state. Date pickers, buttons, check boxes and grids get
    ''' IsEnabled False, so they grey out and take no input. Text boxes get IsReadOnly True instead,
    ''' which keeps their text selectable and copyable. Nothing in this routine re-enables a
    ''' control, so undoing the lock needs matching assignments elsewhere.
    ''' </summary>
    Private Sub LockFormControls()
        txtTarikhSodoor.IsEnabled = False
        txtTarikhTahvil.IsEnabled = False
        txttarikhshakhstahvilgirande.IsEnabled = False
        txttarikhtavaldodshakhshaghighipardakhtkonande.IsEnabled = False
        txttarikhtavalodmodiramelsherkatpardakhtkonande.IsEnabled = False
        txtsaat.IsReadOnly = True
        txtShomareBarnameh.IsReadOnly = True
        btnNoNumber.IsEnabled = False
        txtSerialBarnamehR.IsReadOnly = True
        txtSerialBarnamehL.IsReadOnly = True


        '-----------Driver and Navgan------------------------------
        btnAddDriver1.IsEnabled = False
        btnEstelam_Driver1_Day.IsEnabled = False
        btnEstelam_Driver2_Day.IsEnabled = False
        btnEstelam_navgan_Day.IsEnabled = False
        btnSearchDriver1.IsEnabled = False
        btnSearchDriver2.IsEnabled = False
        btnSearchNavgan.IsEnabled = False
        btnRemoveDriver1.IsEnabled = False
        btnAddDriver2.IsEnabled = False
        btnRemoveDriver2.IsEnabled = False
        btnAddNavgan.IsEnabled = False
        btnRemoveNavgan.IsEnabled = False

        '------------send-------------
        btnAddSend.IsEnabled = False
        btnRemoveSend.IsEnabled = False

        '-----------Kala----------------
        btnDarjKala.IsEnabled = False
        btnUpdateKala.IsEnabled = False
        btnRemoveKala.IsEnabled = False
        ' Disabling the grid blocks row selection as well as editing, not just the buttons that
        ' act on rows.
        Gridkala.IsEnabled = False

        '------------------ girande------------
        btnDarjGirande.IsEnabled = False
        btnRemoveGirande.IsEnabled = False
        GridGirande.IsEnabled = False

        '------------------- factor---------------------------

        txtKootajTarikh.IsEnabled = False
        txtCodeGomrok.IsReadOnly = True
        txtKerayePaye.IsReadOnly = True
        btnTarefeMaghsadi.IsEnabled = False
        btnTarefeVazni.IsEnabled = False

        ' These check boxes are disabled rather than made read-only, since a CheckBox has no
        ' IsReadOnly property.
        Ch_AsarHaghSazmanKolKeraye.IsEnabled = False
        Ch_AsarBimeKolKeraye.IsEnabled = False
        Ch_AsarArzeshafzoodeKolKeraye.IsEnabled = False
        Ch_AsarBargiriKolKeraye.IsEnabled = False
        Ch_AsarBaskoolKolKeraye.IsEnabled = False
        Ch_AsarAnbardariKolKeraye.IsEnabled = False
        Ch_AsarKhadamatPaye.IsEnabled = False
        Ch_AsarHazineCodeRahgiriKolKeraye.IsEnabled = False
        Ch_PishKeraye.IsEnabled = False

        txtHaghSazman.IsReadOnly = True
        txtBimeTakmili.IsReadOnly = True
        txtMablaghBime.IsReadOnly = True
        txtArzeshafzoodeBime.IsReadOnly = True
        txtHazineBargiri.IsReadOnly = True
        txtHazineBaskool.IsReadOnly = True
        txtHazineAnbarDari.IsReadOnly = True
        txtHazineCodeRahgiri.IsReadOnly = True
        txtHazineKhadamatPaye.IsReadOnly = True
        txtPishKeraye.IsReadOnly = True
        btnJamKol.IsEnabled = False
        txtJamKol.IsReadOnly = True


        txtJamArzeshKala.IsReadOnly = True
        txtDarsadKomisiomKham.IsReadOnly = True
        txtMeghdarKomisiomKham.IsReadOnly = True
        txtMaliatKomisiomKham.IsReadOnly = True
        Ch_BarAtashZa.IsEnabled = False
        Ch_isreturned.IsEnabled = False
        Ch_BarTerafiki.IsEnabled = False
        ch_kerayeInMaghsad.IsEnabled = False
        Ch_AsarMablaghMazadTerafiki.IsEnabled = False
        txtMablaghMazadTerafiki.IsReadOnly = True
        Ch_KerayePasAzResid.IsEnabled = False
        txtOnvanHazineEzafiDriver.IsReadOnly = True
        txtMablaghHazineEzafiDriver.IsReadOnly = True
        txtMablaghDaryaftiDriver.IsReadOnly = True
        txtMablaghLazenaldaryaftDriver.IsReadOnly = True
        txtMablaghBedehiDriver.IsReadOnly = True
        ' Disabling temporary save as well leaves no control in these sections that can change the
        ' loaded data.
        btnSaveTemporary.IsEnabled = False
    End Sub

    Private Sub btnAddDriver1_Click(sender As Object, e As RoutedEventArgs)
        ' The False argument goes straight to AddDriver1; its meaning is defined there.
        AddDriver1(False)
    End Sub

    Private Sub btnSearchDriver1_Click(sender As Object, e As RoutedEventArgs)
        ' An empty national-code box stops the inquiry with a warning, so EstelamDriver never
        ' opens without a code to look up.
        If txtCodeMelliDriver1.Text = "" Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد ملی رانندگان را وارد کنید!", "", MsgMhButton.OK, MsgMhIcon.Warning)
        Else
            Dim EstelamDriver As New EstelamDriver
            EstelamDriver.txtcodemelli.Text = Me.txtCodeMelliDriver1.Text
            EstelamDriver.Tag = "نمایش اطلاعات کامل"
            ' ShowDialog blocks until the inquiry window closes; its result is not used further.
            Dim d As Boolean? = EstelamDriver.ShowDialog
        End If

    End Sub

    Private Sub btnAddDriver2_Click(sender As Object, e As RoutedEventArgs)
        ' The add button for the second driver delegates to SearchDriver2, not to a method named
        ' after adding.
        SearchDriver2(False)
    End Sub

    Private Sub btnSearchDriver2_Click(sender As Object, e As RoutedEventArgs)
        If txtCodeMelliDriver2.Text = "" Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد ملی رانندگان را وارد کنید!", "", MsgMhButton.OK, MsgMhIcon.Warning)
        Else
            Dim EstelamDriver As New EstelamDriver
            EstelamDriver.txtcodemelli.Text = Me.txtCodeMelliDriver2.Text
            EstelamDriver.Tag = "نمایش اطلاعات کامل"
            EstelamDriver.ShowDialog()
        End If

    End Sub

    Private Sub btnAddNavgan_Click(sender As Object, e As RoutedEventArgs)
        btnInsert_navgan_Click_update(False)
    End Sub

    Private Sub btnSearchNavgan_Click(sender As Object, e As RoutedEventArgs)
        If txtHooshmandVasile.Text = "" Then
            PersianMessageBox_Mhclass.Show("کد حمل و نقل کننده را وارد کنید!", "", MsgMhButton.OK, MsgMhIcon.Warning)
        Else
            Dim estenavgan As New EstelamNavgan
            estenavgan.txtcodehooshmand.Text = Me.txtHooshmandVasile.Text
            estenavgan.Tag = "نمایش اطلاعات کامل"
            ' noveKeshande is cleared before the dialog opens, so a stale value from an earlier
            ' inquiry cannot survive. After closing, it is read back from the dialog's text box
            ' whatever the dialog result was.
            noveKeshande = ""
            Dim d As Boolean? = estenavgan.ShowDialog
            noveKeshande = estenavgan.txtnovekeshande.Text.ToString
        End If
    End Sub

    Private Sub btnAddSend_Click(sender As Object, e As RoutedEventArgs)
        ' On the first click the button's Tag is Nothing, ToString throws, and ferestandehid falls
        ' back to "". After a successful load below, the Tag holds the row ID, so later clicks
        ' carry the previous selection.
        Try
            ferestandehid = btnAddSend.Tag.ToString
        Catch ex As Exception
            ferestandehid = ""
        End Try
        ferestandehName = txtNameSend.Text
        ferestandehFamily = txtFamilySend.Text
        ferestandehCodeMelli = txtCodeMelliSend.Text
        Dim d As Boolean = txtNameSend.Focus

        Dim receiver As New ReceiveSend_form
        ' The shared vaziatElambar flag picks which mode tag the dialog receives. It is reset to
        ' False right after the dialog closes, so it affects only this one opening unless other
        ' code sets it again.
        If Barnameh_form.vaziatElambar = True Then
            receiver.Tag = "دريافت کننده"
        Else
            receiver.Tag = "اطلاعات فرستنده خرو"
        End If

        Dim dr As Boolean? = receiver.ShowDialog
        Barnameh_form.vaziatElambar = False
        ' CheckOk and id_barnameh1 are read through the ReceiveSend_form type, so they are shared
        ' values set by the dialog. If CheckOk is False, the form is left unchanged.
        If ReceiveSend_form.CheckOk = False Then Return

        Try
            dbEntities = New QuateZaEntities
            Dim rs_ID As Integer = ReceiveSend_form.id_barnameh1
            ' FirstOrDefault gives Nothing when no row has this ID. The first member access then
            ' throws, the outer Catch swallows the exception, and no field is filled.
            Dim receivesend As ReceiverSend = (From l In dbEntities.ReceiverSend Where l.ID = rs_ID Select l).FirstOrDefault

            Me.txtNameSend.Text = receivesend.Name
            Barnameh_form.sendValuesSender.Name = Me.txtNameSend.Text
            Me.txtFamilySend.Text = receivesend.Family
            Me.txtFamilySend.ToolTip = receivesend.Family
            Barnameh_form.sendValuesSender.Family = Me.txtFamilySend.Text
            Me.txtTelSend.Text = receivesend.Tel
            Barnameh_form.sendValuesSender.Tel = Me.txtTelSend.Text
            Me.txtMobileSend.Text = receivesend.Hamrah
            Barnameh_form.sendValuesSender.Mobile = Me.txtMobileSend.Text
            Me.txtCitySend.Text = receivesend.City
            Barnameh_form.sendValuesSender.City = Me.txtCitySend.Text
            Me.txtCitySendCode.Text = receivesend.CodeCity
            Me.txtCitySend.Tag = receivesend.CodeCity
            ' The shared object takes the city code from the Tag just set, which is the same
            ' receivesend.CodeCity value.
            Barnameh_form.sendValuesSender.CodeCity = Me.txtCitySend.Tag
            ' A failure while reading the sub-city values is ignored, and loading continues with
            ' the address fields.
            Try
                Me.txtCityfari.Text = receivesend.CityFari
                Me.txtCityfari.Tag = receivesend.CodeCityFari
                Barnameh_form.sendValuesSender.CityFari = Me.txtCityfari.Text
            Catch ex As Exception

            End Try

            Me.txtAddressSend.Text = receivesend.Address
            Me.txtAddressSend.ToolTip = receivesend.Address
            Barnameh_form.sendValuesSender.Address = Me.txtAddressSend.Text
            Me.txtCodeMelliSend.Text = receivesend.CodeMS
            Barnameh_form.sendValuesSender.CodeMelli = Me.txtCodeMelliSend.Text
            Me.txtCodePostiSend.Text = receivesend.CodePosti
            Barnameh_form.sendValuesSender.CodePosti = Me.txtCodePostiSend.Text
            Me.txtCodeAnbarSend.Text = receivesend.CodeAnbar
            Barnameh_form.sendValuesSender.CodeAnbar = Me.txtCodeAnbarSend.Text
            Me.txtNameSazmanSend.Text = receivesend.NameSazmani
            Barnameh_form.sendValuesSender.SazmanName = Me.txtNameSazmanSend.Text
            Me.txtFamilySazmanSend.Text = receivesend.FamilySazmani
            Barnameh_form.sendValuesSender.SazmanFamily = Me.txtFamilySazmanSend.Text
            Me.txtAdressSazmanSend.Text = receivesend.AdressSazmani
            Barnameh_form.sendValuesSender.SazmanAddress = Me.txtAdressSazmanSend.Text
            Me.txtAdressSazmanSend.ToolTip = receivesend.AdressSazmani
            ' Storing the row ID in the button's Tag is what lets the next click start with
            ' ferestandehid set.
            Me.btnAddSend.Tag = receivesend.ID
            Try
                Me.txtFamilySazmanSend.Tag = receivesend.email
            Catch ex As Exception
                Me.txtFamilySazmanSend.Tag = ""
            End Try

            ' Add_hazine_thira runs only after all sender fields and sendValuesSender are filled.
            Add_hazine_thira()
            ' Only the first CompanyInf row is compared. If none exists, the exception is caught
            ' by the outer handler after the fields are already filled, so they stay filled but no
            ' city warning appears.
            Dim Company_info As CompanyInf = (From s In dbEntities.CompanyInf Select s).FirstOrDefault
            ' The Then branch is empty, so a warning appears only when the sender's city code
            ' differs from the company's.
            If Company_info.CityCode = receivesend.CodeCity Then
            Else
                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("شهر فرستنده " + receivesend.City + " میباشد که با شهر راهبر ناوگان متفاوت است !!" + vbCrLf + "شهر شرکت: " + Company_info.CityName, "", MsgMhButton.OK, MsgMhIcon.Warning)
            End If

            Try
                ' The notice appears only when enzebati holds non-empty text. Any error here is
                ' swallowed so the load still counts as complete.
                If receivesend.enzebati <> "" And IsNothing(receivesend.enzebati) = False Then
                    Dim resulttt As MessageBoxResult = PersianMessageBox_Mhclass.Show("مبلغ معامله انجام شده با قیمت منطقه : " + receivesend.enzebati, "اخطار", MsgMhButton.OK, MsgMhIcon.Error)
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub


End Class
