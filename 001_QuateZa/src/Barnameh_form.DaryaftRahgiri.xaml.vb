' Handles the click that opens the tracking-code window (Barnameh_Havale) for the current waybill,
' after a chain of checks that each show a Persian warning and stop the handler. The checks cover
' the admin edit lock, driver and vehicle smart codes, the loaded waybill table, receiver and
' sender details, an optional sender mobile rule, server time against local time, and the
' insurance contract expiry. When every check passes, the form's values are copied onto a new
' Barnameh_Havale and into its shared fields, and that window is shown modally. On return, the
' tracking code and waybill number are stored on this form, and a save-and-print can follow.
Imports System.Text.RegularExpressions
Imports System.Windows
Imports MD.PersianDateTime
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

Partial Public Class Barnameh_form
    Inherits Window

#Region "ButtunsAndLoads"

    Private Async Sub btnDaryaftRahgiri_Click(sender As Object, e As RoutedEventArgs)

        ' AdminUpdate is converted with CBool; editing is refused only when admin update mode is
        ' on and a tracking code is already filled in.
        If CBool(AdminUpdate) And Not txtCodeRahgiriBarnameh.Text = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("مدیر کل اجازه ویرایش وجود ندارد.ابتدا تمام بارنامه هابر ها را ویرایش کنید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
            statusbtnF5 = ""
            Exit Sub
        End If
        If txtHooshmandDriver1.Text = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("کدهوشمند راننده را وارد نکرده اید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
            statusbtnF5 = ""
            Exit Sub
        End If
        If txtHooshmandVasile.Text = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("کدهوشمند وسیله نقلیه راننده را وارد نکرده اید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
            statusbtnF5 = ""
            Exit Sub
        End If
        ' Row 0 of dt_Barnameh is read further down, so a missing or empty table is rejected here.
        If dt_Barnameh Is Nothing OrElse dt_Barnameh.Rows.Count = 0 Then
            Dim result = PersianMessageBox_Mhclass.Show(" شماره پلاک وسیله نقلیه راننده را وارد نکرده اید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
            statusbtnF5 = ""
            Exit Sub
        End If
        ' Receiver data is checked from the str* fields rather than from text boxes; the sender's
        ' city below is checked through its Tag, which holds the city id.
        If strCodeMelliGirande = "" Or strNameGirande = "" Or strFamilyGirande = "" Or strCityGirandeId = "" Or strAddressGirande = "" Or strCodePostiGirande = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("اطلاعات گیرنده را وارد نکرده اید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
            statusbtnF5 = ""
            Exit Sub
        End If
        If (txtCodeMelliSend.Text = "" Or txtNameSend.Text = "" Or txtFamilySend.Text = "") Or txtCitySend.Tag = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("اطلاعات فرستنده را وارد کنید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
            statusbtnF5 = ""
            Exit Sub
        End If
        Dim vPishfarz = dbEntities.Pishfarz.FirstOrDefault
        ' The mobile rule only applies when the first Pishfarz row has ElzamBeTaeidSender set.
        Dim a1 = vPishfarz.ElzamBeTaeidSender
        If a1 = True Then
            ' Accepts an optional +98 or 0, then 9 and exactly nine more digits.
            Dim MobileFerestandeh = New Regex("^(\+98|0)?9\d{9}$")
            If MobileFerestandeh.IsMatch(txtMobileSend.Text) = False Or txtMobileSend.Text = "" Then
                Dim msg = "شماره موبایل فرستنده معتبر نمی باشد!!!ادامه می دهید ؟"
                Dim result = PersianMessageBox_Mhclass.Show(msg, "", MsgMhButton.YesNo, MsgMhIcon.Question)
                If result = MessageBoxResult.Yes Then
                    Try
                        ' Conversion failures from the button Tag are swallowed, leaving
                        ' ferestandehid unchanged.
                        ferestandehid = btnAddSend.Tag
                    Catch ex As Exception

                    End Try
                    vaziatElambar = True
                    btnAddSend_Click(sender, e)

                End If
                ' With an invalid mobile the handler always stops here, whether or not the user
                ' answered Yes and the sender-save handler ran, so the tracking window is not
                ' opened in this call.
                busyIndicator.IsBusy = False
                SazmanHavale.Abort()
                Exit Sub
            End If
        End If
        Dim F As New Barnameh_Havale
        ' Column 13 of the first waybill row picks the tozihatkala1 value passed to the tracking
        ' window; the substrings are tested in order, so the first match wins, and any other
        ' content gives 5.
        If Trim(dt_Barnameh.Rows(0)(13).ToString).Contains("1234567890") Then
            F.tozihatkala1 = 3
        ElseIf Trim(dt_Barnameh.Rows(0)(13).ToString).Contains("2345678901") Then
            F.tozihatkala1 = 2
        ElseIf Trim(dt_Barnameh.Rows(0)(13).ToString).Contains("3456789012") Then
            F.tozihatkala1 = 9
        Else
            If Trim(dt_Barnameh.Rows(0)(13).ToString).Contains("https://library.example/") Then
                Dim result = PersianMessageBox_Mhclass.Show("این لینک مربوط به سایت دیگری هست ", "", MsgMhButton.OK, MsgMhIcon.Warning)
                statusbtnF5 = ""
                Exit Sub
            End If
            F.tozihatkala1 = 5
        End If
        busyIndicator.IsBusy = True
        txtloading.Text = "درحال بررسی آنتی فیلترینگ ..."
        ' ZamanServer yields a pair: Item1 is the server time and Item2 is an error text; the busy
        ' indicator is shown only while this is awaited.
        Dim vBSAsync = Await Sazman.ZamanServer
        busyIndicator.IsBusy = False
        txtloading.Text = "در حال ثبت اطلاعات ..."

        If Not vBSAsync.Item2 = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("قادر به اتصال به سرویس تعیین تاریخ - 'آنتی فیلتر' نشدم . لطفا بعدا تلاش کنید", "", MsgMhButton.OK, MsgMhIcon.Warning)
            Sazman.Abort()
            busyIndicator.IsBusy = False
            txtloading.Text = "در حال ثبت اطلاعات ..."
            statusbtnF5 = ""
            Exit Sub
        Else
            Dim A As Date = vBSAsync.Item1
            Dim B As Date = Now
            ' The calendar day must match exactly before the minute gap is checked.
            If A.Date <> B.Date Then
                Dim result = PersianMessageBox_Mhclass.Show("تاریخ بارنامه با تاریخ به روز سیستم تطابق ندارد .تاریخ سیستم خود را تغییر دهید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                statusbtnF5 = ""
                Exit Sub
            End If
            ' Server minus local time; only a server clock more than 4 minutes ahead is rejected
            ' (6 minutes ahead fails, while a local clock ahead gives a negative span and passes).
            Dim tirra = A.Subtract(B)
            If tirra.TotalMinutes > 4 Then
                Dim result = PersianMessageBox_Mhclass.Show("لطفا ساعت خود را دقیقا تنظیم کنید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
                statusbtnF5 = ""
                Exit Sub
            End If
        End If
        Try

            If Not MainWindow.tarikhgharardadbime = "" And Not MainWindow.tarikhgharardadbime = "___/___/___" Then
                Dim P = New PersianDateTime(Now)
                ' The format string becomes "yyyyMMdd" once its slashes are removed, so today and
                ' the contract date both become fixed-width numbers where a later day is always
                ' larger.
                Dim t2 = PrintChap.toEnglishNumber(P.ToString("yyyy/MM/dd".ToString.Replace("/", "")))
                Dim z = MainWindow.tarikhgharardadbime.ToString.Replace("/", "")
                ' Any parse or conversion failure falls to the empty Catch and skips the expiry
                ' check.
                If Convert.ToInt32(t2) > Convert.ToInt32(z) Then
                    Dim result = PersianMessageBox_Mhclass.Show("تاریخ انقضا نامه بیمه گذشته است.ابتدا نامه بیمه معتبر ثبت کنید ", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    statusbtnF5 = ""
                    Exit Sub
                End If

            End If
        Catch ex As Exception

        End Try
        Dim pDate = New Arash.PersianDate(Now)
        ' The waybill number comes from the document number when tozihatkala1 is 9, otherwise from
        ' the kootaj number if one is given, otherwise from the year of Now prefixed to the
        ' trimmed form number ("123" becomes the four-digit year followed by "123").
        If F.tozihatkala1 = 9 Then
            F.txtShomareBarnameh.Text = txtshomaresanad.Text
        Else
            If Not txtKootajNumber.Text = "" Then
                F.txtShomareBarnameh.Text = txtKootajNumber.Text

            Else
                F.txtShomareBarnameh.Text = pDate.Year.ToString + txtShomareBarnameh.Text.Trim.ToString
            End If
        End If
        F.txtNameSend.Text = txtNameSend.Text
        F.txtFamilySend.Text = txtFamilySend.Text
        F.txtFamilySend.ToolTip = txtFamilySend.Text
        F.txtCitySend.Text = txtCitySend.Text
        F.txtAddressSend.Text = txtAddressSend.Text
        F.txtCodeMelliSend.Text = txtCodeMelliSend.Text
        F.txtCodePostiSend.Text = txtCodePostiSend.Text
        F.txtCodeAnbarSend.Text = txtCodeAnbarSend.Text

        F.txtNameSazmanSend.Text = txtNameSazmanSend.Text


        F.txtFamilySazmanSend.Text = txtFamilySazmanSend.Text

        F.txtAdressSazmanSend.Text = txtAdressSazmanSend.Text

        F.txtNameGirande.Text = strNameGirande

        F.txtFamilyGirande.Text = strFamilyGirande
        F.txtCityGirande.Tag = strCityGirandeId
        F.txtCityGirande.Text = strCityGirande

        F.txtAddressGirande.Text = strAddressGirande

        F.txtCodePostiGirande.Text = strCodePostiGirande

        F.txtCodeMelliGirande.Text = strCodeMelliGirande
        F.txtCodeAnbarGirande.Text = strCodeAnbarGirande


        F.txtNameSazmanGirande.Text = strNameSazmanGirande
        F.txtFamilySazmanGirande.Text = strFamilySazmanGirande

        F.txtAdressSazmanGirande.Text = strAdressSazmanGirande

        F.txtNameDriver1.Text = txtNameDriver1.Text
        F.txtFamilyDriver1.Text = txtFamilyDriver1.Text
        F.txtCodeMelliDriver1.Text = txtCodeMelliDriver1.Text
        F.txtHooshmandDriver1.Text = txtHooshmandDriver1.Text

        F.txtMobileDriver1.Text = txtMobileDriver1.Text
        F.txtShomareGavahinameDriver1.Text = txtShGavahinameDriver1.Text

        F.txtNamevasile.Text = txtNameVasileKarkhane.Text


        F.txtNameBargir.Text = txtNameBargir.Text

        F.txtHooshmandVasile.Text = txtHooshmandVasile.Text
        F.txtPelakVasile.Text = txtPelakVasile.Text
        F.txtSerialVasile.Text = txtSerialVaslie.Text
        F.txtCityPelakBargir.Text = txtCityPelakBargir.Text
        F.txtTarikh.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        F.txtTarikh.Text = txtTarikhSodoor.Text.ToString
        F.txtsaat.Text = txtsaat.Text
        F.txtCitySend.Tag = txtCitySend.Tag

        ' An empty one-time code is passed as "0" for both the driver and the fleet fields.
        If txtCodeYekBarMasrafDriver.Text = "" Then
            F.txtPasswordDriver.Text = "0"
        Else
            F.txtPasswordDriver.Text = txtCodeYekBarMasrafDriver.Text
        End If
        If txtCodeYekBarMasrafNavgan.Text = "" Then
            F.txtPasswordnavgan.Text = "0"
        Else
            F.txtPasswordnavgan.Text = txtCodeYekBarMasrafNavgan.Text
        End If
        F.txtYadaHooshmand.Text = txtYadaHooshmand.Text

        ' The preset True is always overwritten; because IsChecked is nullable, only an explicit
        ' True on Ch_isreturned keeps it checked.
        F.ch_return.IsChecked = True
        If Ch_isreturned.IsChecked = True Then
            F.ch_return.IsChecked = True
        Else
            F.ch_return.IsChecked = False
        End If
        ' These are shared members of Barnameh_Havale, so they must be assigned before the modal
        ' ShowDialog call for the new window to see them.
        Barnameh_Havale.txtshomaresanad = txtshomaresanad.Text
        Barnameh_Havale.txtcodenosanad = txtcodenosanad.Text
        Barnameh_Havale.TrafficLoad = Ch_BarTerafiki.IsChecked
        Barnameh_Havale.IsRobari = ch_roobari2.IsChecked
        Dim resualtDialog As Boolean? = F.ShowDialog
        txtCodeRahgiriHavale.Text = F.txtcoderahgiri.Text
        ' The save-and-print step runs only when statusbtnF5 holds "5" on return and the dialog
        ' produced a tracking code.
        If statusbtnF5 = "5" And Not F.txtcoderahgiri.Text = "" Then
            btnSavePrint_Click(sender, e)
            statusbtnF5 = ""
        End If

        Try
            ' The waybill number is read back from the dialog after it closes; a failure here is
            ' ignored so that statusbtnF5 is still cleared.
            txtCodeRahgiriHavale.Tag = F.txtShomareBarnameh.Text : Catch ex As Exception : End Try
        statusbtnF5 = ""
    End Sub

#End Region

End Class
