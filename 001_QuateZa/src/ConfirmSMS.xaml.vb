' Shows a modal WPF window that either sends SMS notices about a shipment to up to four recipients
' (sender, receiver and two drivers) or emails a lobby-confirmation link. ShowDialog sets the
' window up according to its type argument, keeps the caller's data object in betweenform_sms and
' stores the mode in typeApp. For "sms" it either sends at once or shows the window; in both modes
' the confirm button or F2 sends, choosing the action from typeApp. Sending reads the first
' CompanyInf or ConfigApp row from Csms.db, reports the outcome in a PersianMessageBox_Mhclass box
' and then closes the window.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports MhclassLib

Imports System.Data.Entity
Imports System.Net.Mail
Imports Microsoft.Win32


Public Class ConfirmSMS

    Private m_PromptText As String
    ''' <summary>
    ''' Copied into the caller's TextResult after the "sms" dialog closes; the code here only ever
    ''' sets it to an empty string.
    ''' </summary>
    Protected m_ReturnText As String = ""
    Protected betweenform_sms As Csms.betweenform_sms
    Protected confirm As Boolean
    ''' <summary>
    ''' Set by Cancel; while True, a later "sms" call to ShowDialog on this instance shows the
    ''' window instead of sending at once.
    ''' </summary>
    Protected isclickcancel As Boolean = False
    ''' <summary>
    ''' Holds the mode passed to ShowDialog so btnDefault_Click can choose between sending SMS and
    ''' sending email.
    ''' </summary>
    Protected typeApp As String = "sms"

    Protected emailsApp As String = ""
    ''' <summary>
    ''' Keeps the caller's original text; the email body uses this, not the trimmed text shown in
    ''' txtmessage.
    ''' </summary>
    Protected TextResultApp As String = ""
    ''' <summary>
    ''' Overloads the WPF ShowDialog. Any type other than "sms" or "تاییدلابی" changes nothing.
    ''' Every path except the "sms" display path ends without a Return, so the caller gets the enum
    ''' default, DialogResult.None (0).
    ''' </summary>
    Public Function ShowDialog(ret As Csms.type_sms, ByRef TextResult As String, ByRef val As Csms.betweenform_sms, ByRef confirm_ok As Boolean, ByRef type As String, ByVal emails As String) As System.Windows.Forms.DialogResult
        typeApp = type
        If type = "sms" Then
            If ret.f Then
                Ch_f.IsChecked = True
            Else
                Ch_f.IsChecked = False
            End If

            If ret.g Then
                Ch_g.IsChecked = True
            Else
                Ch_g.IsChecked = False
            End If

            If ret.d1 Then
                Ch_d1.IsChecked = True
            Else
                Ch_d1.IsChecked = False
            End If
            If ret.d2 Then
                Ch_d2.IsChecked = True
            Else
                Ch_d2.IsChecked = False
            End If

            betweenform_sms = val
            ' With no prior confirmation and no earlier cancel, the SMS goes out straight away,
            ' using the checkbox states set above, and the window is never shown.
            If confirm_ok = False And isclickcancel = False Then
                sending()
            Else
                ' If CompanyInf is empty, data is Nothing and the link line below throws; the
                ' empty Catch swallows this and leaves txtmessage as it was.
                Dim data = Csms.db.CompanyInf.Select(Function(p) p).FirstOrDefault
                Try

                    If betweenform_sms.type = "ارسال درخواست لابی" And type = "sms" Then
                        Dim str As String = "با سلام همکار محترم لابی شماره بارنامه:" & betweenform_sms.ShomareBarname & " حمل با کامیون/تریلر" & "شماره پلاک " & " " & "در تاریخ " & betweenform_sms.tarikhsodoor & " در شرکت " & betweenform_sms.companyname & " به کد سازمان " & betweenform_sms.SazmanCode & " به شماره " & betweenform_sms.mob2 & " راهنمایی شود"
                        txtmessage.Text = str
                    End If
                    If betweenform_sms.type = "ارسال درخواست لابی" And type = "تاییدلابی" Then
                        Dim str As String = ""
                        str = str & betweenform_sms.text & " "
                        Dim linklabi As String = betweenform_sms.tarikhsodoor_link & "/" & betweenform_sms.ShomareBarname.ToString & "/" & data.SazmanCode.ToString
                        str = str & "  لینک " & linklabi
                        txtmessage.Text = str

                    End If
                    If betweenform_sms.type = "PayamLabi" Then

                        Dim str1 As String = "با سلام همکار محترم لابی شماره بارنامه:" & betweenform_sms.ShomareBarname & " "
                        str1 = str1 & "حمل با کامیون/تریلر شماره پلاک در تاریخ " & betweenform_sms.tarikhsodoor & " "
                        str1 = str1 & "در شرکت " & betweenform_sms.companyname & " "
                        str1 = str1 & "به کد سازمان " & betweenform_sms.SazmanCode & " "
                        str1 = str1 & "به شماره راهنمایی شود"
                        txtmessage.Text = str1
                    End If
                Catch ex As Exception

                End Try

                ' Blocks until the window closes; button handlers and key presses do the work
                ' while it is open.
                Dim dialogRet = MyBase.ShowDialog()
                confirm = confirm_ok
                TextResult = m_ReturnText
                ' A False result becomes CInt(False) = 0, which maps to DialogResult.None; only
                ' True maps to Cancel.
                Return If(Me.DialogResult.Value, System.Windows.Forms.DialogResult.Cancel, CType(CInt(Me.DialogResult.Value), System.Windows.Forms.DialogResult))
            End If

        ElseIf type = "تاییدلابی" Then
            promp.Content = "لینک تاییدیه لابی به متن اس ام اس اضافه شد"
            Ch_f.Visibility = Windows.Visibility.Hidden
            Ch_g.Visibility = Windows.Visibility.Hidden
            Ch_d1.Visibility = Windows.Visibility.Hidden
            Ch_d2.Visibility = Windows.Visibility.Hidden


            logo.Source = New BitmapImage(New Uri("/resource/bitmap/email.png", UriKind.Relative))
            txtemails.Visibility = Windows.Visibility.Visible
            Me.Title = "ارسال  لینک تاییدیه لابی"
            ' Removes three fixed instruction phrases for display only; TextResultApp keeps the
            ' full text for the email.
            txtmessage.Text = TextResult.Replace("برای تایید و یا عدم تایید درخواست خود در شرکت بر روی لینک زیر کلیک نمایید", "").Replace("حتما این پیامک را در پوشه اسپم و یا تبلیغات گوشی خود چک نمایید", "").Replace("لینک زیر", "")


            txtemails.Text = emails

            emailsApp = emails
            TextResultApp = TextResult

            betweenform_sms = val

            ' After the window closes, the caller's ByRef TextResult is cleared.
            Dim dialogRet = MyBase.ShowDialog()
            confirm = False
            TextResult = ""
        End If

    End Function

    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        ' Cancel also sets DialogResult to True, which ShowDialog reports to the caller as
        ' Cancel.
        Me.DialogResult = True
        m_ReturnText = ""
        isclickcancel = True
        Me.Close()
    End Sub

    Private Sub DialogInput_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Gives the confirm button keyboard focus as soon as the window appears.
        Dim focus = btnDefault.Focus
    End Sub

    Sub sending()

        ' Unchecked recipients get a blank number before sendsms is called, and the report below
        ' shows them with that blank number.
        If Ch_f.IsChecked = False Then
            betweenform_sms.mob_f = ""
        End If
        If Ch_g.IsChecked = False Then
            betweenform_sms.mob_g = ""
        End If
        If Ch_d1.IsChecked = False Then
            betweenform_sms.mob_d1 = ""
        End If
        If Ch_d2.IsChecked = False Then
            betweenform_sms.mob_d2 = ""
        End If


        Dim datacompany = Csms.db.CompanyInf.Select(Function(p) p).FirstOrDefault
        ' The link is tarikhsodoor_link, ShomareBarname and the company's SazmanCode joined by
        ' "/", e.g. "d", 1234 and 5678 give "d/1234/5678".
        Dim linklabi As String = betweenform_sms.tarikhsodoor_link & "/" & betweenform_sms.ShomareBarname.ToString & "/" & datacompany.SazmanCode.ToString


        ' Substring(0, 7) passes the first seven characters of SazmanCode; a code shorter than
        ' seven characters raises ArgumentOutOfRangeException here.
        Dim ret As Csms.sms_class_result = Csms.sendsms(betweenform_sms.SazmanCode, betweenform_sms.type, betweenform_sms.mob_f, betweenform_sms.mob_g, betweenform_sms.mob_d1, betweenform_sms.mob_d2, betweenform_sms.nameSender, betweenform_sms.namegirande, betweenform_sms.NameDriver1, betweenform_sms.NameDriver2, betweenform_sms.ShomareBarname.ToString, betweenform_sms.tarikhsodoor.ToString, betweenform_sms.companyname, betweenform_sms.SazmanCode.ToString.Substring(0, 7), linklabi, betweenform_sms.mob2)
        Dim str As String = ""
        ' The per-recipient lines appear only when the overall send succeeds; each success flag
        ' then picks the success or not-sent wording for that line.
        If ret.success Then
            str = "ارسال موفق" & vbNewLine
            If ret.success_f Then
                str = str & "فرستنده:" & betweenform_sms.nameSender & " : " & betweenform_sms.mob_f & " ارسال موفق" & vbNewLine
            Else
                str = str & "فرستنده:" & betweenform_sms.nameSender & " : " & betweenform_sms.mob_f & " عدم ارسال" & vbNewLine
            End If
            If ret.success_g Then
                str = str & "گیرنده:" & betweenform_sms.namegirande & " : " & betweenform_sms.mob_g & " ارسال موفق" & vbNewLine
            Else
                str = str & "گیرنده:" & betweenform_sms.namegirande & " : " & betweenform_sms.mob_g & " عدم ارسال" & vbNewLine
            End If
            If ret.success_d1 = True Then
                str = str & "راننده اول:" & betweenform_sms.NameDriver1 & " : " & betweenform_sms.mob_d1 & " ارسال موفق" & vbNewLine
            Else
                str = str & "راننده اول:" & betweenform_sms.NameDriver1 & " : " & betweenform_sms.mob_d1 & " عدم ارسال" & vbNewLine
            End If
            If ret.success_d2 = True Then
                str = str & "راننده دوم:" & betweenform_sms.NameDriver2 & " : " & betweenform_sms.mob_d2 & " ارسال موفق" & vbNewLine
            Else
                str = str & "راننده دوم:" & betweenform_sms.NameDriver2 & " : " & betweenform_sms.mob_d2 & " عدم ارسال" & vbNewLine
            End If

            Dim systemdone_successfullyss = PersianMessageBox_Mhclass.Show(str, "", PersianMessageBox_Mhclass.MsgMhButton.OKCancel, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            ' The window closes whichever button the user presses in the message box; its result
            ' is not used.
            Me.Close()
        Else
            Dim systemmessagestopexclamations = PersianMessageBox_Mhclass.Show("فرایند ارسال پیامک ناکام بود " & vbNewLine & ret.message.ToString & vbNewLine, "", PersianMessageBox_Mhclass.MsgMhButton.OKCancel, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
            Me.Close()
        End If

    End Sub
    Private Sub btnDefault_Click(sender As Object, e As RoutedEventArgs) Handles btnDefault.Click
        If typeApp = "sms" Then

            sending()

        ElseIf typeApp = "تاییدلابی" Then

            Dim data1 = Csms.db.ConfigApp.Select(Function(p) p).FirstOrDefault
            ' The decrypted config value is split on '*' and the parts are handed to sendemail as
            ' they are.
            Dim emailParts() As String = CodingWindows.Decrypt(data1.emailaddress, True).Split("*"c)

            Dim subject As String = "تاييديه لابي شماره بارنامه "
            ' The subject depends on the stored text: text containing "اعلامیه لابی" gets the
            ' announcement subject, otherwise the confirmation subject; the waybill number is
            ' appended to either.
            If TextResultApp.Contains("اعلامیه لابی") Then
                subject = "اعلامیه لابی شماره بارنامه "
            End If

            ' Recipients come from txtemails, which the user can edit after ShowDialog fills it
            ' from the emails argument.
            Dim resultsend As String = email.sendemail(emailParts, TextResultApp, txtemails.Text, subject & betweenform_sms.ShomareBarname, betweenform_sms)
            ' Success is decided by an exact match on the returned text; any other string,
            ' including a slightly different success message, counts as failure.
            If resultsend = "با موفقیت انجام شد" Then
                PersianMessageBox_Mhclass.Show("پیام شما با موفقیت بررسی گردید و پس از بررسی ارسال می شود ", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                Me.Close()
            Else
                Dim systemmessagestopexclamations3 = PersianMessageBox_Mhclass.Show("عملیات ارسال با شکست مواجه شد", "", PersianMessageBox_Mhclass.MsgMhButton.OKCancel, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                Me.Close()
            End If


        End If
    End Sub

    Private Sub ConfirmSMS_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Handling the preview event catches Escape and F2 before a focused child such as a text
        ' box can consume them.
        If e.Key = Key.Escape Then

            btnCancel_Click(sender, e)
        End If
        If e.Key = Key.F2 Then

            btnDefault_Click(sender, e)
        End If
    End Sub
End Class
