' Sets up the main window's status area once the window loads: it shows the signed-in user, syncs
' data with the local server, and then shows the software licence, the insurance contract, the
' token and the tax-code expiry dates. Each check sits in its own Try block, so a failure in one
' leaves the others running. Only a failed user lookup, an inactive or unreadable licence, or an
' unreadable licence date closes the application. The licence and company labels are filled only
' inside the catch of the server step. A one-second DispatcherTimer keeps the clock running
' afterwards.
Imports System.Data.Entity
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Net.Http
Imports System.Threading
Imports System.Windows
Imports System.Windows.Input
Imports MD.PersianDateTime
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Newtonsoft.Json
Imports Stimulsoft.Base



Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' The method runs synchronously up to the Await on the insurance check, so the user, server,
    ''' licence and edition steps all finish before control returns to the caller.
    ''' </summary>
    Public Async Sub CheckForAlertDateActiveAsync()

        ' Writes an encrypted fixed date string into the first company record's sazpayam field and
        ' saves it before any other step runs.
        db.CompanyInf.FirstOrDefault.sazpayam = CodingWindows.Encrypt("2020-12-12", True)

        db.SaveChanges()


        CheckTypeServerOrClient()
        ' The window's Tag carries the user name, and the value "error" marks the offline case in
        ' which only a prompt is shown.
        username = Tag
        Try
            username = Tag
            If username = "error" Then
                lbluser.Content = "لطفا در حالت آفلاین اتصال به اینترنت برقرار کنید"
            Else
                ' If no account matches, customer is Nothing and the next line throws, which lands
                ' in the catch that shuts the application down.
                Dim customer As Account = (From t As Account In db.Account Where t.UserName = username Select t).FirstOrDefault
                lbluser.Content = "کاربر: " & customer.Name & " " & customer.Family
            End If


        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("error", "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Application.Current.Shutdown()
            Return
        End Try



        Try

            ' Both connections are created from ConStr before the three sync calls that follow; an
            ' exception from any of them skips to the licence branch below.
            conObj = New SqlClient.SqlConnection(ConStr.strcon1)
            serviceConObj = New SqlClient.SqlConnection(ConStr.servicecon1)


            ReciveDBOnline()
            ReciveDBOnline_UpdateDB()
            ServiceReciveDBOnline()
            imgLoading.Visibility = Visibility.Hidden
            Try
                Dim company As CompanyInf = (From t As CompanyInf In db.CompanyInf Select t).FirstOrDefault

                ' The appointment text decides which buttons appear, and a failure anywhere in
                ' this block is swallowed.
                If Not IsNothing(company.nobatdehi_elambar) And company.nobatdehi_elambar <> "" Then

                    ' Not applies only to the first Contains, so the branch runs when the text
                    ' lacks the Latin "1" or holds the Persian digit one; the label takes the
                    ' first space-separated word.
                    If Not company.nobatdehi_elambar.Contains("1") Or company.nobatdehi_elambar.Contains("۱") Then
                        Dim wordsArray As String() = company.nobatdehi_elambar.Split(" ".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
                        Btnnobatdehi_elambar.Label = "نوبتدهی:" & wordsArray(0)
                        Btnnobatdehi_elambar.Visibility = Visibility.Visible
                    End If
                    ' The same test as above with the Arabic-Indic digit one, so either digit form
                    ' shows the button.
                    If Not company.nobatdehi_elambar.Contains("1") Or company.nobatdehi_elambar.Contains("١") Then
                        Dim wordsArray As String() = company.nobatdehi_elambar.Split(" ".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
                        Btnnobatdehi_elambar.Label = "نوبتدهی:" & wordsArray(0)
                        Btnnobatdehi_elambar.Visibility = Visibility.Visible
                    End If

                    ' Text starting with "1", or containing "1" followed by the Persian comma,
                    ' reveals btnebar1.
                    If company.nobatdehi_elambar.StartsWith("1") Or company.nobatdehi_elambar.Contains("1،") Then
                        btnebar1.Visibility = Visibility.Visible
                    End If
                    If company.nobatdehi_elambar.StartsWith("1") Or company.nobatdehi_elambar.Contains("2") Then

                        Dim wordsArray As String() = company.nobatdehi_elambar.Split(" ".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

                        Btnnobatdehi_elambar.Label = "نوبتدهی:" & wordsArray(0)

                        Btnnobatdehi_elambar.Visibility = Visibility.Visible
                    End If
                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' Reached only when creating the connections or syncing throws; the licence data is
            ' then read from the local ConfigApp and CompanyInf rows.
            Dim retryResult = PersianMessageBox_Mhclass.Show("خطا در اتصال به سرور محلی", "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Dim connectionInfo = (From t As ConfigApp In db.ConfigApp Select t).FirstOrDefault
            Dim Sazmanekaar = (From t As CompanyInf In db.CompanyInf Select t).FirstOrDefault
            Dim isActive = connectionInfo.FullActive
            If Not isActive Then
                Dim response As MessageBoxResult = PersianMessageBox_Mhclass.Show("لایسنس شما تمام شده است", "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                Application.Current.Shutdown()
                Return

            End If
            Dim mycalender As New PersianDateTime(Now)
            Dim dateNumber As String = ""
            Try
                ' The stored ActiveDate is decoded by halving it and subtracting the company code,
                ' which yields a yyyymmdd number. For example, 28061202 / 2 = 14030601, and
                ' 14030601 − 500 = 14030101.
                dateNumber = Convert.ToInt32(connectionInfo.ActiveDate / 2 - Sazmanekaar.SazmanCode)
            Catch
                PersianMessageBox_Mhclass.Show("مجددا تلاش کنید" & 2 & 2 & "error", "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                Application.Current.Shutdown()

                Return
            End Try

            ' Both dates are compared as yyyymmdd integers. An expired date only shows a message,
            ' and execution continues.
            If Convert.ToInt32(dateNumber) < Convert.ToInt32(mycalender.ToShortDateInt) Then
                Dim response = PersianMessageBox_Mhclass.Show("متسفانه تاریخ اشتراک شما به پایان رسیده است تلفن پشتیبانی 
" & 2 & 2 & "error", "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Information)

            End If


            lblCodeSazman.Content = Sazmanekaar.SazmanCode
            lblNameCompany.Content = Sazmanekaar.Name
            lblNoskhefeli.Content = connectionInfo.thisDBversion

            ' The title is built while lblNoskhefeli still holds the database version, before that
            ' label is overwritten with the edition text.
            Title = "کد سازمان: " & lblCodeSazman.Content & " --- " & lblNameCompany.Content & " --- " & "نسخه:" & lblNoskhefeli.Content
            If IsNoskheKamel = True Then
                lblNoskhefeli.Content = "نسخه کامل"
            Else
                lblNoskhefeli.Content = "نسخه مقدماتی"
                lblNoskhefeli.Content += " " & IstypeSqlInternet
            End If
            ' The decoded number is split by position into a four-digit year, a two-digit month
            ' and a two-digit day, so it must have at least eight digits.
            Dim year As Integer = Convert.ToInt32(dateNumber.Substring(0, 4))
            Dim month As Integer = Convert.ToInt32(dateNumber.Substring(4, 2))
            Dim day As Integer = Convert.ToInt32(dateNumber.Substring(6, 2))

            Dim activedate As New PersianDateTime(year, month, day)

            lblTedadServer.Content = connectionInfo.ServerNo
            lblTedadClient.Content = connectionInfo.ClientNo
            ' Shows the date five days before the licence expiry.
            lblHazineSemahe.Content = activedate.AddDays(-5).ToShortDateString().ToString

            ' Each amount is parsed as an Integer and shown with the current culture's thousand
            ' separators, followed by the currency word.
            lblBedehkari.Content = Integer.Parse(connectionInfo.Bedehkari.ToString()).ToString("N0") + " " + "تومان"
            lblBestankari.Content = Integer.Parse(connectionInfo.Bestankari.ToString()).ToString("N0") + " " + "تومان"
            lblGhabelPardakht.Content = Integer.Parse(connectionInfo.Mande_g_pardakht.ToString()).ToString("N0") + " " + "تومان"


            lblActiceDate.Content = "تاریخ اعتبار نرم افزار: " & tarikhSplit(dateNumber).ToString()

        End Try

        lbldate.Content = "امروز" & " " & taghvim.SelectedDate.PersianDayOfWeek.ToString & " " & taghvim.SelectedDate.Day & " " & taghvim.SelectedDate.MonthAsPersianMonth.ToString & " " & taghvim.SelectedDate.Year

        ' The clock shows the load time at once; the timer below moves it on.
        timeShow()

        ' After the immediate timeShow call, this timer calls timeShow again each second on the UI
        ' thread.
        Dim timer = New System.Windows.Threading.DispatcherTimer()
        AddHandler timer.Tick, AddressOf timeShow
        timer.Interval = New TimeSpan(0, 0, 0, 1, 0)
        timer.Start()
        Try
            InputLanguageManager.Current.CurrentInputLanguage = New CultureInfo("fa-IR")
        Catch ex As Exception

        End Try
        Try
            Dim ConfigApp = (From t In db.ConfigApp Select t).FirstOrDefault

            ' The first two characters of the decrypted DarayiOnlineId choose the edition: "01" is
            ' introductory and "02" is full. Any other value, or a failed decrypt, hides btnTajmi.
            Dim serial = CodingWindows.Decrypt(ConfigApp.DarayiOnlineId, True).ToString.Substring(0, 2).ToString

            If serial = "01" Then

                btnTajmi.Label = "مقدماتی"
                StateExportImport = "MaghadamatiExportImport"


                lblNameCompany.Content += " نسخه مقدماتی "
                lblNameCompany.FontSize = 18

            ElseIf serial = "02" Then

                btnTajmi.Label = "کامل"
                StateExportImport = "KamelExportImport"

            Else
                btnTajmi.Visibility = Visibility.Hidden
            End If

        Catch ex As Exception
            btnTajmi.Visibility = Visibility.Hidden
        End Try

        Try
            Try
                Dim tarifbime = (From t As TarifBime In db.TarifBime Where t.Vaziat = True Select t).FirstOrDefault

                ' The tuple's Item2 holds an error text, and Item3 holds the contract date when
                ' Item2 is empty. If no active TarifBime row exists, the access throws and the
                ' label shows the error.
                Dim result_juleyGharadad As Tuple(Of String, String, String) = Await Sazman.SeSehatSanjiBime(tarifbime.Id_bime, tarifbime.ShomareGharardad)

                If Not result_juleyGharadad.Item2 = "" Then
                    lblActiceDateBime.Content = "تاریخ اعتبار:خطا"
                    tarikhgharardadbime = "خطا"
                Else
                    lblActiceDateBime.Content = "تاریخ اعتبار:" & result_juleyGharadad.Item3.ToString()
                    tarikhgharardadbime = result_juleyGharadad.Item3.ToString
                End If

                Dim dateConvert As New PersianDateTime(Now)
                'turn to number
                Dim realTime As Long = CDbl(tarikhgharardadbime.Replace("/", "").Replace("-", "")) - dateConvert.ToShortDateInt

                If realTime < 10 And realTime > 0 Then
                    PersianMessageBox_Mhclass.Show("سیستم تأمین اجتماعی به شما اخطار می دهد، فقط " & realTime.ToString & " روز برای دسترسی به سامانه فرصت دارید.", "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                End If
            Catch ex As Exception
                lblActiceDateBime.Content = "تاریخ اعتبار:خطا"
                tarikhgharardadbime = "خطا"
            End Try
        Catch ex As Exception

        End Try


        Dim token = New Token
        ' DateValid("ExpDate") returns "Expired" or "Error", or otherwise the expiry date.
        Dim respoponse = token.DateValid("ExpDate")


        ' "Expired", "Invalid" and "Error" all show the same error label. "Forbidden" also shows a
        ' message, and any other value is treated as the expiry date.
        If respoponse = "Expired" Then
            lblActiceDateToken.Content = "خطا"
        ElseIf respoponse = "Invalid" Then
            lblActiceDateToken.Content = "خطا"
        ElseIf respoponse = "Error" Then
            lblActiceDateToken.Content = "خطا"
        ElseIf respoponse = "Forbidden" Then
            lblActiceDateToken.Content = "عدم دسترسی"
            Dim everything = PersianMessageBox_Mhclass.Show("توکن شما چه توکن اصلی چه کپی) برای این دامنه شما نیست بنابر این کار با آن امکانپذیر نیست", "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Else
            lblActiceDateToken.Content = "تاریخ اعتبار:" & respoponse

            ' DateValid("DaysAlarm") returns a warning when fewer than 20 days are left, else "";
            ' it is shown only when it is non-empty.
            Dim response_decription = token.DateValid("DaysAlarm")
            If response_decription <> "" Then

                Dim everythingok = PersianMessageBox_Mhclass.Show(response_decription.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.Retry, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            End If
        End If

        Try
            Dim Sazmanekaar = (From t As CompanyInf In db.CompanyInf Select t).FirstOrDefault
            ' The tax-code expiry date is stored encrypted on the company row and is shown
            ' decrypted. A missing row or a failed decrypt shows the error label.
            lblActiveMovadian.Content = " تاریخ اعتبار ایران کد :" & CodingWindows.Decrypt(Sazmanekaar.ExpireDateToMovadian, True)
        Catch ex As Exception
            lblActiveMovadian.Content = "تاریخ اعتبار: خطا"
        End Try
        ' Hides the loading image again, because the first hide is skipped when the server step
        ' throws.
        imgLoading.Visibility = Visibility.Hidden
    End Sub
End Class
