' Backs a WPF window that edits which SMS notifications are enabled and buys SMS credit. On load
' it reads a seven-flag comma list from the first ConfigApp row, seeds a default when the list is
' empty, and mirrors the flags into seven checkboxes. Any checkbox change writes the whole list
' back in the same order. The credit label starts from the window's Tag and is rendered in toman
' by rial_tooman. A top-up request goes through Csms.add_balance, after which a DispatcherTimer
' polls Csms.get_balance every five seconds, so each close path stops that timer.
Imports System.Data.Entity
Imports System.IO.Compression
Imports System.Management
Imports QuateZa.Sazman
Imports NobatClient.JalaliDate
Imports Newtonsoft.Json
Imports NobatClient
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.WebRequestMethods
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports MhclassLib
Public Class sms
    ''' <summary>
    ''' Shared entity context: the settings read on load and the writes in Ch_change both go through
    ''' this one instance.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Polling timer, started only after a successful top-up request; the close paths stop it so it
    ''' does not keep calling the balance service.
    ''' </summary>
    Dim dt As New DispatcherTimer


    ''' <summary>
    ''' Escape stops the polling timer before closing; kala_PreviewKeyDown handles the same event
    ''' and does the same.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            dt.Stop()
            Me.Close()
        End If
    End Sub
    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
        End If
    End Sub
    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' Only the first ConfigApp row is used, and Ch_change writes to that same row.
        Dim conf As ConfigApp = db.ConfigApp.FirstOrDefault
        Dim sms_setting As New Csms.type_sms
        If IsNothing(conf.sms_setting) Or conf.sms_setting = "" Then
            ' Default flags in the order sabtnahai, ebtal, f, g, d1, d2, confirm, saved at once so
            ' the row holds a list for later loads.
            conf.sms_setting = "True,True,False,False,False,False,True"
            db.SaveChanges()
        End If

        sms_setting = Csms.split_type(conf.sms_setting)

        If sms_setting.sabtnahai = True Then
            Ch_sabtnahai.IsChecked = True
        Else
            Ch_sabtnahai.IsChecked = False
        End If

        If sms_setting.ebtal = True Then
            Ch_ebtal.IsChecked = True
        Else
            Ch_ebtal.IsChecked = False
        End If

        If sms_setting.f = True Then
            Ch_f.IsChecked = True
        Else
            Ch_f.IsChecked = False
        End If

        If sms_setting.g = True Then
            Ch_g.IsChecked = True
        Else
            Ch_g.IsChecked = False
        End If

        If sms_setting.d1 = True Then
            Ch_d1.IsChecked = True
        Else
            Ch_d1.IsChecked = False
        End If
        If sms_setting.d2 = True Then
            Ch_d2.IsChecked = True
        Else
            Ch_d2.IsChecked = False
        End If
        If sms_setting.confirm = True Then
            Ch_confirm.IsChecked = True
        Else
            Ch_confirm.IsChecked = False
        End If
        ' The window's Tag carries the starting credit text, e.g. "1500ريال" shows as "15,000
        ' تومان".
        etebar.Content = rial_tooman(Me.Tag)


    End Sub
    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            dt.Stop()
            Me.Close()
        End If
    End Sub
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        ' The busy indicator is hidden after Sazman.Abort returns, whatever it did.
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left mouse button is not down, so the exception is swallowed.
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        dt.Stop()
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
        dt.Stop()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stops the timer however the window is closed, including paths that skip the buttons and
    ''' Escape.
    ''' </summary>
    Private Sub sms_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        dt.Stop()
    End Sub
    ''' <summary>
    ''' Set once a bill has been issued; it blocks a second request, which also keeps the Tick
    ''' handler from being added more than once.
    ''' </summary>
    Dim bill_get As Boolean = False

    Private Sub btnpay_Click(sender As Object, e As RoutedEventArgs)
        If bill_get Then
            PersianMessageBox_Mhclass.Show("قبض صادر شده است ،پس از پرداخت چند دقیقه صبر کنید تا به صورت خودکار شارژ شود.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        If txtprice.Text = "" Then
            PersianMessageBox_Mhclass.Show("لطفا مقدار را مشخص کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        Dim price As New Decimal
        price = 0
        Try
            price = Decimal.Parse(txtprice.Text)
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطا در مقدار وارد شده ", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End Try
        ' The accepted range is 100,000 to 100,000,000 inclusive, in the unit typed into txtprice.
        If price < 100000 Then
            PersianMessageBox_Mhclass.Show("مقدار وارد شده نباید از ۱۰۰،۰۰۰ ریال کمتر باشد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        ElseIf price > 100000000 Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مقدار واریز وجه بیشتر از ۱۰،۰۰۰،۰۰۰ تومن مجاز نیست", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        ' Adds ten percent for the transaction fee, e.g. 200,000 becomes 220,000; this figure is
        ' used only in the confirmation text.
        Dim price_finally As Double = Integer.Parse(txtprice.Text.Replace(",", "")) + ((Integer.Parse(txtprice.Text.Replace(",", "")) * 10) / 100) ' افزایش ۱۰ درصد برای هزینه تراکنش
        Dim price_tooman As String = price_finally.ToString("n0") & " تومان"
        Dim result1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا پرداخت " & price_tooman & " مورد تایید است؟", "", PersianMessageBox_Mhclass.MsgMhButton.OKCancel, PersianMessageBox_Mhclass.MsgMhIcon.Question)
        If result1 = MessageBoxResult.OK Then
            Dim ci As CompanyInf = (From l In db.CompanyInf Select l).FirstOrDefault
            ' The service gets the typed amount divided by ten without the fee, e.g. 200,000 sends
            ' 20,000.
            Dim sejam As Boolean = Csms.add_balance(ci.SazmanCode.ToString, (Decimal.Parse(txtprice.Text) / 10))
            If sejam = True Then
                AddHandler dt.Tick, Sub() update_check()
                ' 5000 ms, so the label is refreshed every five seconds until the timer is
                ' stopped.
                dt.Interval = New TimeSpan(0, 0, 0, 0, 5000)
                dt.Start()


                bill_get = True
            End If
        ElseIf result1 = MessageBoxResult.Cancel Then

        End If
    End Sub
    Sub update_check()
        Dim ci As CompanyInf = (From l In db.CompanyInf Select l).FirstOrDefault
        Dim sms_check As Csms.balance = Csms.get_balance(ci.SazmanCode.ToString)
        If sms_check.success = True Then
            ' When the balance call fails, the label keeps its last value and the next tick tries
            ' again.
            etebar.Content = rial_tooman(sms_check.fq)

        End If
    End Sub
    Function rial_tooman(rial As String) As String
        Dim rialnew = rial
        ' Text from the "ريال" marker onward is dropped so only the number is parsed.
        Dim index_ As String = rial.IndexOf("ريال")
        If index_ >= 0 Then
            rialnew = rial.Substring(0, index_)
        Else
            rialnew = rial
        End If
        Try
            ' Appending "0" multiplies by ten, e.g. "1500" gives 15000, formatted "15,000". A
            ' value that does not parse as Integer, or overflows after the extra digit, falls to
            ' the Catch, which returns the raw text with "0" and the suffix.
            Dim digit As Integer = Integer.Parse(Convert.ToString(Integer.Parse(rialnew)) & "0")
            Return digit.ToString("n0") & " تومان"
        Catch ex As Exception
            Return rialnew.ToString() & "0".ToString() & " تومان"
        End Try
    End Function

    Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim txt As TextBox = sender
        If txt.Text <> String.Empty And IsNumeric(txt.Text) Then
            Try
                ' Commas are removed before reparsing, then thousands separators are added back.
                ' The caret is moved to the end because replacing Text resets it.
                txt.Text = Double.Parse(txt.Text.Replace(",", "")).ToString("#,#")
                txt.Select(txt.Text.Length, 0)
            Catch ex As Exception

            End Try
        End If
    End Sub
    Protected Sub typeNumber(sender As Object, e As TextCompositionEventArgs)
        ' Only the last typed character is checked, so any keystroke that is not a digit is
        ' rejected.
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Ch_change(sender As Object, e As RoutedEventArgs)
        Dim out As String = ""
        ' This writes a comma-separated list of True/False, in the same order the Loaded handler
        ' reads the flags.
        out = Ch_sabtnahai.IsChecked.ToString() & "," & Ch_ebtal.IsChecked.ToString() & "," & Ch_f.IsChecked.ToString() & "," & Ch_g.IsChecked.ToString() & "," & Ch_d1.IsChecked.ToString() & "," & Ch_d2.IsChecked.ToString() & "," & Ch_confirm.IsChecked.ToString()
        ' Writes to the same first ConfigApp row that the Loaded handler reads, saving after every
        ' single checkbox change.
        Dim config As ConfigApp = db.ConfigApp.FirstOrDefault
        config.sms_setting = out.ToString()
        db.SaveChanges()

    End Sub

End Class
