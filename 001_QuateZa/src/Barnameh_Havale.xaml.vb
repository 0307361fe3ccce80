' Builds a request from the window's fields, sends it as a havale through SazmanHavale, and keeps
' a local copy in the El_Havale table through an Entity Framework context. When the window loads,
' the origin-type list is filled and a send runs at once; F3 or the return button sends again. A
' send fills a str_Havale from the textboxes, picks name and address fields using flags in the
' first ConfigApp row, and awaits HavaleInsert. On success it saves an El_Havale row, keeps its ID
' in the Shared idhavale, and closes the window. Other buttons await state, cancel and Bijak calls
' while the busy indicator shows, or open EstelamCodeOnline lookups.
Imports System.Data.Entity.Core.EntityClient
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Data.Entity.Validation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports Microsoft.Windows.Controls
Imports Xceed.Wpf.Toolkit

Public Class Barnameh_Havale

    ''' <summary>
    ''' Read as a number with CDbl: the value 9 selects origin type 5 and sends the document code
    ''' and number; any other value is used as the type itself.
    ''' </summary>
    Public tozihatkala1 As String
    Dim firstload As Boolean = True
    ''' <summary>
    ''' One context serves the window's whole life, so the ConfigApp, MabdaKindInHavale and
    ''' El_Havale queries and every SaveChanges share its tracked entities.
    ''' </summary>
    Dim _context As New QuateZaEntities
    ''' <summary>
    ''' This is Shared, so the ID of the last saved El_Havale row outlives the window;
    ''' btnVaziatJari_Click uses it to find that row again.
    ''' </summary>
    Public Shared idhavale As Integer
    Public Shared txtshomaresanad As String
    Public Shared txtcodenosanad As String
    ''' <summary>
    ''' TrafficLoad and IsRobari are copied unchanged into every request that btnReturnRahgiri_Click
    ''' builds.
    ''' </summary>
    Public Shared TrafficLoad As Boolean
    Public Shared IsRobari As Boolean

    ''' <summary>
    ''' Handled as a preview event, so the window sees Escape and F3 before the focused control
    ''' does. F3 resends only while the return button is enabled.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
        If e.Key = Key.F3 Then
            If btnReturnRahgiri.IsEnabled = True Then
                btnReturnRahgiri_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after Loaded, so the first automatic send has already been built before the origin-type
    ''' combo gets its value here.
    ''' </summary>
    Private Sub Barnameh_Havale_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
        If CDbl(tozihatkala1) = 9 Then
            NoveMabda.SelectedValue = 5
        Else
            NoveMabda.SelectedValue = tozihatkala1
        End If
        btnReturnRahgiri.Focus()
    End Sub

    Private Sub Barnameh_Havale_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim result As Boolean = btnReturnRahgiri.Focus()
        txtTarikh.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikh.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikh.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        NoveMabda.ItemsSource = _context.MabdaKindInHavale.ToList
        ' Sends at once on load. Because firstload is still True, that first request does not read
        ' the combo box.
        btnReturnRahgiri_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Builds the request, awaits the remote insert, and on success stores a matching local row.
    ''' Focus moves to btnClose first, so pressing Enter again does not resend while the await is
    ''' pending.
    ''' </summary>
    Private Async Sub btnReturnRahgiri_Click(sender As Object, e As RoutedEventArgs)
        Dim result11 As Boolean = btnClose.Focus()
        Dim SanadHavale As New SazmanHavale.str_Havale
        ' Every call after the first reads AnyType from the combo. The branch below then
        ' overwrites it in every case with 5 or with tozihatkala1.
        If firstload Then
            firstload = False
        Else
            SanadHavale.AnyType = NoveMabda.SelectedValue
        End If

        ' When tozihatkala1 is 9, ShomareSanad is set from txtshomaresanad here. It is assigned
        ' again from txtShomareBarnameh below, so the textbox value is the one that is sent.
        If CDbl(tozihatkala1) = 9 Then
            SanadHavale.AnyType = 5
            SanadHavale.DocWithOwningAndPlaceTransportation = txtcodenosanad
            SanadHavale.ShomareSanad = txtshomaresanad
        Else
            SanadHavale.AnyType = tozihatkala1
            SanadHavale.DocWithOwningAndPlaceTransportation = 0
        End If

        SanadHavale.AnbCode = txtCodeAnbarSend.Text
        SanadHavale.KarteHooshmandRanandeh = txtHooshmandDriver1.Text
        SanadHavale.KartHooshmandNavgan = txtHooshmandVasile.Text
        SanadHavale.BargirPlateSerial = txtSerialVasile.Text
        SanadHavale.BargirPlateNo = txtPelakVasile.Text
        SanadHavale.ShomareSanad = txtShomareBarnameh.Text
        SanadHavale.TarikheSanad = txtTarikh.Text
        SanadHavale.ShomareMelliFerestandeh = txtCodeMelliSend.Text

        ' Every time, the request takes its name and address fields from the first ConfigApp row's
        ' flags.
        Dim configapp As ConfigApp = (From k In _context.ConfigApp Select k).FirstOrDefault

        If configapp.ErsalSRnameOnMelliCode = True Then
            ' With the flag set, the organisation name fields are used. Example: an 11-character
            ' code such as "12345678901" with an empty organisation family sends "ظ" as the
            ' family; a 10-character code sends the family field as it is, even when it is empty.
            If txtCodeMelliSend.Text.Length = 11 And txtFamilySazmanSend.Text = "" Then
                SanadHavale.NameFerestandeh = txtNameSazmanSend.Text
                SanadHavale.FamileFerestandeh = "ظ"
            Else
                SanadHavale.NameFerestandeh = txtNameSazmanSend.Text
                SanadHavale.FamileFerestandeh = txtFamilySazmanSend.Text
            End If
        Else
            SanadHavale.NameFerestandeh = txtNameSend.Text
            SanadHavale.FamileFerestandeh = txtFamilySend.Text

        End If
        SanadHavale.ShomareMelliGirandeh = txtCodeMelliGirande.Text
        If configapp.ErsalSRnameOnMelliCode = True Then
            If txtCodeMelliGirande.Text.Length = 11 And txtFamilySazmanGirande.Text = "" Then
                SanadHavale.NameGirandeh = txtNameSazmanGirande.Text
                SanadHavale.FamileGirandeh = "ظ"
            Else
                SanadHavale.NameGirandeh = txtNameSazmanGirande.Text
                SanadHavale.FamileGirandeh = txtFamilySazmanGirande.Text
            End If
        Else
            SanadHavale.NameGirandeh = txtNameGirande.Text
            SanadHavale.FamileGirandeh = txtFamilyGirande.Text

        End If

        ' The organisation address is used only when the flag is set and a postal code was
        ' entered. A fixed word inside it is replaced by a space before it is sent.
        If configapp.ErsalSRaddressOnPostCode = True And txtCodePostiGirande.Text <> "" Then
            SanadHavale.AdreseMaghsad = txtAdressSazmanGirande.Text.Replace("ششمیلی‌متری", " ").ToString
        Else
            SanadHavale.AdreseMaghsad = txtAddressGirande.Text
        End If

        If configapp.ErsalSRaddressOnPostCode = True And txtCodePostiSend.Text <> "" Then
            SanadHavale.Adresesender = txtAdressSazmanSend.Text.Replace("ششمیلی‌متری", " ").ToString
        Else
            SanadHavale.Adresesender = txtAddressSend.Text
        End If

        SanadHavale.hooshmandYadak = txtYadaHooshmand.Text
        SanadHavale.CodeMaghsad = txtCityGirande.Tag
        SanadHavale.CodePostiMaghsad = txtCodePostiGirande.Text

        SanadHavale.CodeMabdaa = txtCitySend.Tag
        SanadHavale.AnbCodeReceive = txtCodeAnbarGirande.Text
        ' IsChecked is nullable, so the IIf turns an unchecked or undetermined box into False.
        SanadHavale.HavaleBargashti = IIf(ch_return.IsChecked, True, False)
        SanadHavale.DriverPassword = txtPasswordDriver.Text
        SanadHavale.NavganPassword = txtPasswordnavgan.Text
        SanadHavale.codemelliDriver1 = txtCodeMelliDriver1.Text
        SanadHavale.TrafficLoad = TrafficLoad
        SanadHavale.IsRobari = IsRobari

        ' The indicator covers the awaited call. btnAbort_Click can clear it early through
        ' SazmanHavale.Abort.
        busyIndicator.IsBusy = True
        Dim response = Await SazmanHavale.HavaleInsert(SanadHavale)
        busyIndicator.IsBusy = False
        ' Item3 is written to the tracking box whenever it is non-empty, even when Item2 carries
        ' an error. On success Item1 replaces it.
        If response.Item3 <> "" Then
            txtcoderahgiri.Text = response.Item3.ToString
            btnClose.Focus()
        End If
        ' A non-empty Item2 means the insert failed. The error is shown and the pending call is
        ' aborted, and no local row is written.
        If response.Item2 <> "" Then
            Dim MsgBox11 As MessageBoxResult = PersianMessageBox_Mhclass.Show(" اشکال در ثبت حواله" & response.Item2, "", 0, MsgMhIcon.Information)
            SazmanHavale.Abort()
            busyIndicator.IsBusy = False
        Else
            txtcoderahgiri.Text = response.Item1.ToString
            ' The local row takes the personal name and address fields even when the request used
            ' the organisation ones. FieldBijak starts empty and EbtalSazman starts False.
            Dim user As New El_Havale
            Try
                user.AnyType = Convert.ToInt32(NoveMabda.SelectedValue)
                user.AnbCode = txtCodeAnbarSend.Text
                user.KarteHooshmandRanandeh = txtHooshmandDriver1.Text
                user.NameRanande = txtNameDriver1.Text
                user.FamilyRanande = txtFamilyDriver1.Text
                user.MobileRanande = txtMobileDriver1.Text
                user.KartHooshmandNavgan = txtHooshmandVasile.Text
                user.CityNavgan = txtCityPelakBargir.Text
                user.NameVasile = txtNamevasile.Text
                user.NameBargir = txtNameBargir.Text
                user.BargirPlateSerial = txtSerialVasile.Text
                user.BargirPlateNo = txtPelakVasile.Text
                user.ShomareSanad = txtShomareBarnameh.Text
                user.TarikheSanad = txtTarikh.Text
                user.Saat = txtsaat.Text
                user.ShomareMelliFerestandeh = txtCodeMelliSend.Text
                user.NameFerestandeh = txtNameSend.Text
                user.FamileFerestandeh = txtFamilySend.Text
                user.CityFerestandeh = txtCitySend.Text
                user.CodePostiFerestandeh = txtCodePostiSend.Text
                user.ShomareMelliGirandeh = txtCodeMelliGirande.Text
                user.NameGirandeh = txtNameGirande.Text
                user.FamileGirandeh = txtFamilyGirande.Text
                user.CityGirandeh = txtCityGirande.Text
                user.CodeAnbarGirandeh = txtCodeAnbarGirande.Text
                ' Convert.ToInt32 turns a missing Tag into 0 and throws on a non-numeric one, which
                ' the error message below reports.
                user.CodeMaghsad = Convert.ToInt32(txtCityGirande.Tag)
                user.CodePostiMaghsad = txtCodePostiGirande.Text
                user.AdreseMaghsad = txtAddressGirande.Text
                user.CodeMabdaa = Convert.ToInt32(txtCitySend.Tag)
                user.FieldCodeRahgiriHavale = txtcoderahgiri.Text
                user.FieldVaziatJari = txtvaziatjari.Text
                user.FieldBijak = ""
                user.EbtalSazman = False
                user.HavaleBargashti = IIf(ch_return.IsChecked, True, False)
                user.DriverPassword = txtPasswordDriver.Text
                user.NavganPassword = txtPasswordnavgan.Text
                user.govahinameDriver = txtShomareGavahinameDriver1.Text
                user.addressmabda = txtAddressSend.Text

                _context.El_Havale.Add(user)

                ' After SaveChanges, Entity Framework fills in the store-generated ID that is read
                ' on the next line.
                _context.SaveChanges()

                idhavale = user.ID

            Catch ex As DbEntityValidationException
                ' Each failed property is shown in its own message box, one after another.
                For Each entityValidationErrors In ex.EntityValidationErrors
                    For Each validationError In entityValidationErrors.ValidationErrors
                        MsgBox(validationError.PropertyName & " " & validationError.ErrorMessage)
                    Next
                Next
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show(ex.Message, "", MsgMhButton.OK, MsgMhIcon.Error)
            End Try
            btnClose.Focus()
            ' The window closes after a successful send, even when the local save failed and the
            ' errors were only shown.
            btnClose_Click(sender, e)

        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends the tracking code to HavaleBijak. Only Yes goes on; No and
    ''' Cancel fall through to UpdateLayout without any service call.
    ''' </summary>
    Private Async Sub btnBijak_Click(sender As Object, e As RoutedEventArgs)
        Dim bijaktext As String
        Try
            bijaktext = txtcoderahgiri.Text.Trim
            If bijaktext = "" Then
                Dim MsgBox1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("شماره حواله وارد نشده است.", "", 0, MsgMhIcon.Information)
                Return
            End If
        Catch ex As Exception
            Dim MsgBox1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("اشکال در شماره حواله وارد شده ممکن است چیزی به غیر از عدد وارد شده است.", "", 0, MsgMhIcon.Information)
            Return
        End Try
        ' The code is trimmed before it is checked and sent, so a box that holds only spaces
        ' counts as empty.
        Dim MsgBox3 As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا از عدم کارکرد حواله ی شماره " & bijaktext.ToString() & "  اطمینان دارید؟", "", MsgMhButton.YesNoCancel, MsgMhIcon.Question)
        If MsgBox3 = MessageBoxResult.Yes Then ' YesNoCancel==Yes
            busyIndicator.IsBusy = True
            Dim response = Await SazmanHavale.HavaleBijak(bijaktext)
            busyIndicator.IsBusy = False
            If response.Item2 <> "" Then
                Dim MsgBox10 As MessageBoxResult = PersianMessageBox_Mhclass.Show(" اشکال در ثبت برنامه" & response.Item2, "", 0, MsgMhIcon.Information)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Return
            Else
                If response.Item1 <> "" Then
                    Dim MsgBox11 As MessageBoxResult = PersianMessageBox_Mhclass.Show(response.Item1, " برنامه ", 0, MsgMhIcon.None)
                End If
            End If
        End If
        UpdateLayout()
    End Sub

    ''' <summary>
    ''' Fetches the current state for the tracking code, shows it, and copies it into the matching
    ''' local row's FieldVaziatJari.
    ''' </summary>
    Private Async Sub btnVaziatJari_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim response = Await SazmanHavale.HavaleCurrentState(txtcoderahgiri.Text.Trim)
        busyIndicator.IsBusy = False
        Dim buildedtext As String = ""
        If response.Item2 <> "" Then
            Dim MsgBox10 As MessageBoxResult = PersianMessageBox_Mhclass.Show(" اشکال در ثبت برنامه" & response.Item2, "", 0, MsgMhIcon.Information)
            SazmanHavale.Abort()
            busyIndicator.IsBusy = False
        Else
            txtvaziatjari.Text = response.Item1.ToString
            ' When the entered code belongs to the permit saved in this session, its row is found
            ' by ID. Otherwise the row is found by tracking code.
            If idhavale <> Nothing AndAlso _context.El_Havale.Any(Function(p) p.ID = idhavale AndAlso p.FieldCodeRahgiriHavale = Trim(txtcoderahgiri.Text)) Then
                Dim user As El_Havale = (From k In _context.El_Havale Select k).Where(Function(p) p.ID = idhavale).FirstOrDefault
                user.FieldVaziatJari = txtvaziatjari.Text
                _context.SaveChanges()
            Else
                Try
                    ' If no row has this tracking code, the null dereference is caught and
                    ' ignored. The state then shows only in the textbox.
                    Dim user As El_Havale = (From k In _context.El_Havale Select k).Where(Function(p) p.FieldCodeRahgiriHavale = Trim(txtcoderahgiri.Text)).FirstOrDefault
                    user.FieldVaziatJari = txtvaziatjari.Text
                    _context.SaveChanges()
                Catch ex As Exception
                End Try
            End If
            UpdateLayout()
        End If
    End Sub

    ''' <summary>
    ''' Fills the date box with today's date as text from Arash.PersianDate.
    ''' </summary>
    Private Sub btnrefreshdate_Click(sender As Object, e As RoutedEventArgs)
        Dim d11 As New Arash.PersianDate(Now)
        txtTarikh.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikh.Text = d11.ToString
    End Sub

    Private Sub btnrefreshtime_Click(sender As Object, e As RoutedEventArgs)
        txtsaat.Text = DateTime.Now.ToString("")
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Aborts any pending SazmanHavale call and hides the busy indicator, whether or not a request
    ''' is running.
    ''' </summary>
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        SazmanHavale.Abort()
        busyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' Cancels the permit by tracking code on the service and then marks the local row as
    ''' EbtalSazman.
    ''' </summary>
    Private Async Sub BtnEbtal_Click(sender As Object, e As RoutedEventArgs)
        ' Both conditions are evaluated, since And does not short-circuit. Example: "12AB" fails
        ' IsNumeric and goes to the prompt asking for the tracking code.
        If txtcoderahgiri.Text <> "" And IsNumeric(txtcoderahgiri.Text) Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا از ابطال حواله با شماره رهگیری " & txtcoderahgiri.Text.ToString & " مطمئن هستید؟", "", MsgMhButton.YesNoCancel, MsgMhIcon.Question)
            If result = MessageBoxResult.Yes Then ' YesNoCancel==Yes
                busyIndicator.IsBusy = True
                Dim response = Await SazmanHavale.EbtalHavale(txtcoderahgiri.Text)
                busyIndicator.IsBusy = False
                ' If an error comes back, the call is aborted and the method returns before the
                ' local row is touched.
                If response.Item2 <> "" Then
                    'showEXCEPTION
                    Dim MsgBox11 As MessageBoxResult = PersianMessageBox_Mhclass.Show(" اشکال در ابطال حواله" & response.Item2, "", 0, MsgMhIcon.Information)
                    SazmanHavale.Abort()
                    busyIndicator.IsBusy = False
                    Return
                End If
                ' The local row is marked cancelled only when the service returns a non-empty
                ' message. If no local row matches, nothing is stored and the message is still
                ' shown. If the save fails, the message is shown with an error.
                If response.Item1 <> "" Then
                    Try
                        Dim user As El_Havale = (From k In _context.El_Havale Where k.FieldCodeRahgiriHavale = txtcoderahgiri.Text.Trim() Select k).FirstOrDefault
                        If user IsNot Nothing Then
                            user.EbtalSazman = True
                            _context.SaveChanges()
                        End If
                    Catch ex As Exception
                        PersianMessageBox_Mhclass.Show(response.Item1.ToString & vbCrLf & vbCrLf & "مشکلی در مرحله ثبت به وجود آمده است" & vbCrLf & ex.Message, "", MsgMhButton.OK, MsgMhIcon.Error)
                        Return
                    End Try

                    Dim MsgBox11 As MessageBoxResult = PersianMessageBox_Mhclass.Show(response.Item1.ToString, "", 0, MsgMhIcon.None)
                End If
            End If
        Else
            Dim MsgBox11 As MessageBoxResult = PersianMessageBox_Mhclass.Show("شماره ی رهگیری حواله رو وارد کنید", "", 0, MsgMhIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Any change to the tracking code, including one made by a send, moves focus to the close
    ''' button.
    ''' </summary>
    Private Sub txtcoderahgiri_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim result As Boolean = btnClose.Focus()
    End Sub

    ''' <summary>
    ''' Opens the online lookup for the sender's postal code. The dialog's Tag names the kind of
    ''' lookup.
    ''' </summary>
    Private Sub btnEstelamPosti_Click(sender As Object, e As RoutedEventArgs)
        If txtCodePostiSend.Text = "" Then
            Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد پستی خالی است.", "", 0, MsgMhIcon.Information)
        Else
            Dim estelamwindow = New EstelamCodeOnline
            estelamwindow.txt.Text = txtCodePostiSend.Text
            estelamwindow.Tag = "کد پستی"
            estelamwindow.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The code's length decides the lookup kind: 10 characters use the personal-code Tag, 11 use
    ''' the company-ID Tag, and any other length shows a message with no dialog.
    ''' </summary>
    Private Sub btnEstelamMelli_Click(sender As Object, e As RoutedEventArgs)
        If txtCodeMelliSend.Text = "" Then
            Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("شناسه ملی فرستنده خالی است.", "", 0, MsgMhIcon.Information)
            Return
        End If
        Dim estelamwindow = New EstelamCodeOnline
        estelamwindow.txt.Text = txtCodeMelliSend.Text
        Select Case Len(txtCodeMelliSend.Text)
            Case 10
                estelamwindow.Tag = "کدملی"
                Dim dg As Boolean? = estelamwindow.ShowDialog()
            Case 11
                estelamwindow.Tag = "شناسه ملی"
                Dim dg As Boolean? = estelamwindow.ShowDialog()
            Case Else
                Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد ملی باید یا یازده رقمی(شناسه ملی شرکتها) و یا ده رقمی(کدملی اشخاص) باشد.", "", 0, MsgMhIcon.Information)
                Return
        End Select
    End Sub

    Private Sub btnEstelamPosti1_Click(sender As Object, e As RoutedEventArgs)
        If txtCodePostiGirande.Text = "" Then
            Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد پستی خالی است.", "", 0, MsgMhIcon.Information)
        Else
            Dim estelamwindow = New EstelamCodeOnline
            estelamwindow.txt.Text = txtCodePostiGirande.Text
            estelamwindow.Tag = "کد پستی"
            Dim dg As Boolean? = estelamwindow.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Works like the sender lookup, but uses the receiver's national code with the same 10 and 11
    ''' length rule.
    ''' </summary>
    Private Sub btnEstelamMelli1_Click(sender As Object, e As RoutedEventArgs)
        If txtCodeMelliGirande.Text = "" Then
            Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("شناسه ملی فرستنده خالی است.", "", 0, MsgMhIcon.Information)
            Return
        End If
        Dim estelamwindow = New EstelamCodeOnline
        estelamwindow.txt.Text = txtCodeMelliGirande.Text
        Select Case Len(txtCodeMelliGirande.Text)
            Case 10
                estelamwindow.Tag = "کدملی"
                Dim dg As Boolean? = estelamwindow.ShowDialog()
            Case 11
                estelamwindow.Tag = "شناسه ملی"
                estelamwindow.ShowDialog()
            Case Else
                Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد ملی باید یا یازده رقمی(شناسه ملی شرکتها) و یا ده رقمی(کدملی اشخاص) باشد.", "", 0, MsgMhIcon.Information)
        End Select
    End Sub

End Class
