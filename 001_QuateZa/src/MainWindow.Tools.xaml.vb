' Wires the main window's tool buttons to modal dialogs, Windows Control Panel applets and
' executables in the application folder. Several handlers first read the first row of a table
' through myDbEntities and let it decide whether, or with what argument, a dialog opens. Two
' handlers show a loading image and wait cursor, push the work back onto the UI thread through the
' Dispatcher, and reset the indicator in a continuation.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports QuateZa.NobatDehiElambar
Imports HaNaghl
Imports MD.PersianDateTime
Imports PersianMessageBox = MhclassLib.PersianMessageBox_Mhclass
Imports NobatClient
Imports System.Data.Entity

Imports System.Threading

Partial Public Class MainWindow
    Inherits Global.System.Windows.Window


    ''' <summary>
    ''' Both DasteSystemi handlers open the same dialog modally and differ only in the Tag string
    ''' they set beforehand.
    ''' </summary>
    Private Sub btnDaste_MohrModirFani_Click(sender As Object, e As RoutedEventArgs)
        Dim frm = New DasteSystemi
        frm.Tag = "88980"
        frm.ShowDialog()
    End Sub

    Private Sub btnDaste_MoayeneFani_Click(sender As Object, e As RoutedEventArgs)
        Dim frm = New DasteSystemi
        frm.Tag = "89094"

        frm.ShowDialog()
    End Sub

    Private Sub BtnSetBarname2pooyesh_Click(sender As Object, e As RoutedEventArgs)
        IMGlOADING_Plase.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait
        ' The pool thread hands SetBarname2Pooyesh to the UI thread, as it touches controls and the
        ' cursor and shows a message. The continuation is queued on the UI synchronization context
        ' too. ContinueWith runs even when the task faults, so the loading image and cursor are
        ' always restored.
        Task.Factory.StartNew(Sub() Dispatcher.Invoke(AddressOf SetBarname2Pooyesh)).ContinueWith(New Action(Of Task)(Sub()
                                                                                        IMGlOADING_Plase.Visibility = Visibility.Hidden
                                                                                        Mouse.OverrideCursor = Cursors.Arrow
                                                                                    End Sub), Tasks.TaskScheduler.FromCurrentSynchronizationContext)
    End Sub

    Private Sub btnradtaeid_Click(sender As Object, e As RoutedEventArgs)
        Dim frm = New RadTaeid
        frm.ShowDialog()
    End Sub

    Private Sub btnChangeDateTime_Click(sender As Object, e As RoutedEventArgs)
        Dim Result0 = PersianMessageBox.Show("آیا از تنظیمات ساعت و تقویم کامپیوتر خود اطمینان دارید" _
                                             , "", PersianMessageBox.MsgMhButton.OKCancel, PersianMessageBox.MsgMhIcon.Alert)
        ' Process.Start hands the .cpl name to the shell, which opens the Date and Time Control
        ' Panel applet.
        Process.Start("timedate.cpl")
    End Sub
    Private Sub btnChangeNetwork_Click(sender As Object, e As RoutedEventArgs)
        Dim Result0 = PersianMessageBox.Show("آیا از تنظیمات شبکه کامپیوتر خود اطمینان دارید" _
                                             , "", PersianMessageBox.MsgMhButton.OKCancel, PersianMessageBox.MsgMhIcon.Alert)
        ' The shell opens ncpa.cpl, the Network Connections applet.
        Dim networkSettings = System.Diagnostics.Process.Start("ncpa.cpl", "ncpa.cpl")
    End Sub

    ''' <summary>
    ''' A challenge and response gate for TokenForm: the user sees two numbers taken from the clock
    ''' and must type back their sum multiplied by a number stored encrypted in ConfigApp.
    ''' </summary>
    Private Sub tokenSupport_Click(sender As Object, e As RoutedEventArgs)
        Dim frm = New DialogInput
        Dim Result0 = ""
        ' With an empty ConfigApp table, config is Nothing and the next line throws.
        Dim config = myDbEntities.ConfigApp.FirstOrDefault
        Dim knownNumber = Convert.ToInt64(CodingWindows.Decrypt(config.shbimex, True))
        Dim sherkat As Integer
        Dim factor As Integer
        ' A yyyyMMdd value has eight digits and HHmmss at most 235959, so both fit in Int32 and
        ' their sum cannot overflow it.
        sherkat = Convert.ToInt32(Date.Now.ToString("yyyyMMdd"))
        factor = Convert.ToInt32(Date.Now.ToString("HHmmss"))
        ' knownNumber is a Long, so the product is worked out in Long arithmetic before it is
        ' widened to Double.
        Dim value As Double = (sherkat + factor) * knownNumber
        ' The expected value is fixed before the dialog opens, so the clock moving while the user
        ' types does not change the answer.
        Dim dialogResult = frm.ShowDialog(sherkat & "+" & factor,
                                          "معکوس مقادیر فوق را وارد نمایید",
                                          "تایید کد ",
                                          Nothing,
                                          "",
                                          Result0)

        ' An empty Result0 means nothing was entered or the dialog was dismissed, so the handler
        ' just returns.
        If Result0 <> "" Then
            ' CLng throws on non-numeric text, and nothing here catches it.
            Dim result = CLng(Result0)
            ' The Long is widened to Double for the comparison, which stays exact while values are
            ' below 2^53.
            If value = result Then
                Dim frms = New TokenForm
                frms.ShowDialog()
            Else
                Dim Result1 = PersianMessageBox.Show("کد وارد شده اشتباه می باشد" _
                , "", PersianMessageBox.MsgMhButton.OKCancel, PersianMessageBox.MsgMhIcon.Warning)

            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Btnnobatdehi_elambar_Click(sender As Object, e As RoutedEventArgs)
        Dim sherkat = myDbEntities.CompanyInf.Select(Function(p) p).FirstOrDefault
        Dim elambar = New elambar
        ' Or evaluates both tests. A value starting with "0" or containing "|" is passed whole.
        ' Otherwise only the first piece before a "-" is used: "12-34" gives "12", and "---"
        ' splits to nothing and the handler returns.
        If sherkat.nobatdehi_elambar.StartsWith("0") Or sherkat.nobatdehi_elambar.Contains("|") Then

            elambar.ShowDialog(sherkat.nobatdehi_elambar)

        Else
            Dim element = sherkat.nobatdehi_elambar.Split("-".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            If element.Length = 0 Then Exit Sub
            elambar.ShowDialog(element(0))

        End If
    End Sub

    Private Sub btnsms_Click(sender As Object, e As RoutedEventArgs)
        imgLoadingsms.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait
        ' Same pattern as BtnSetBarname2pooyesh_Click: ShowSmsBalance opens its window on the UI
        ' thread and the indicator is reset there whatever the outcome.
        Task.Factory.StartNew(Sub() Dispatcher.Invoke(AddressOf ShowSmsBalance)).ContinueWith(New Action(Of Task)(Sub()
                                                                                imgLoadingsms.Visibility = Visibility.Hidden
                                                                                Mouse.OverrideCursor = Cursors.Arrow
                                                                            End Sub), Tasks.TaskScheduler.FromCurrentSynchronizationContext)
    End Sub

    Private Sub btnTeamViewer_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' A failed start, such as a missing file, is swallowed without any message.
            Dim exe As Process = Process.Start(AppDomain.CurrentDomain.BaseDirectory & "TeamViewerQS.exe")


        Catch ex As Exception
        End Try
    End Sub

    Private Sub btntaeed_Click(sender As Object, e As RoutedEventArgs)
        ' Hides the etmamcharje panel and shows the web control in its place.
        etmamcharje.Visibility = Visibility.Hidden
        web.Visibility = Visibility.Visible

    End Sub

    Private Sub btnebar1_Click(sender As Object, e As RoutedEventArgs)
        Try


            Dim sherkat = myDbEntities.CompanyInf.Select(Function(p) p).FirstOrDefault
            ' VB string comparison treats Nothing as "", so the second test cannot throw. Unlike
            ' Btnnobatdehi_elambar_Click, the stored value is passed unsplit.
            If Not IsNothing(sherkat.nobatdehi_elambar) And sherkat.nobatdehi_elambar <> "" Then


                Dim elambar = New elambar()
                elambar.ShowDialog(sherkat.nobatdehi_elambar)

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This handler takes no parameters. It finds the first BarnameMasrafi row whose Vaziat is True
    ''' and passes its Id and Serial to BarnameMasrafi1.mohasebe. If no row matches, bar is Nothing
    ''' and the resulting exception is swallowed.
    ''' </summary>
    Private Sub BtnCopyBarnameh1_Click()
        Try
            Dim bar = myDbEntities.BarnameMasrafi.Where(Function(p) p.Vaziat = True).Select(Function(p) p).FirstOrDefault
            BarnameMasrafi1.mohasebe(bar.Id, bar.Serial)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMovadian_Click(sender As Object, e As RoutedEventArgs)
        Dim today = New PersianDateTime(Now)
        Dim Infocompany = myDbEntities.CompanyInf.FirstOrDefault
        Dim ExpireDateToDecrept = CodingWindows.Decrypt(Infocompany.ExpireDateToMovadian, True)
        ' The decrypted expiry loses its slashes and is compared as an integer with today's
        ' Persian date. This orders correctly only when both are zero-padded year, month, day
        ' digits. Because the test is strict, the expiry day itself still passes.
        If Convert.ToInt32(ExpireDateToDecrept.Replace("/", "")) < Convert.ToInt32(today.ToShortDateInt) Then
            PersianMessageBox.Show("تاریخ پایان اعتبار پرداخت ماهانه اپلیکیشن به اتمام رسیده است. لطفا با پشتیبانی تماس گرفته و آنرا تمدید نمایید" _
                                   , "", PersianMessageBox.MsgMhButton.OKCancel, PersianMessageBox.MsgMhIcon.Alert)
            Exit Sub
        End If
        Dim mf As New Movadian


        mf.ShowDialog()
    End Sub

    Private Sub btnMovadianEbtal_Click(sender As Object, e As RoutedEventArgs)
        Dim today = New PersianDateTime(Now)
        Dim Infocompany = myDbEntities.CompanyInf.FirstOrDefault
        Dim ExpireDateToDecrept = CodingWindows.Decrypt(Infocompany.ExpireDateToMovadian, True)
        ' The same expiry gate as btnMovadian_Click protects the MovadianEbtal dialog.
        If Convert.ToInt32(ExpireDateToDecrept.Replace("/", "")) < Convert.ToInt32(today.ToShortDateInt) Then
            Dim result0 = PersianMessageBox.Show("تاریخ پایان اعتبار پرداخت ماهانه اپلیکیشن به اتمام رسیده است. لطفا با پشتیبانی تماس گرفته و آنرا تمدید نمایید" _
                                                 , "", PersianMessageBox.MsgMhButton.OKCancel, PersianMessageBox.MsgMhIcon.Alert)
            Exit Sub
        End If
        Dim MEM As New MovadianEbtal


        MEM.ShowDialog()

    End Sub
    Private Sub btnDorsan_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Like the TeamViewer button, this launches an executable from the application base
            ' directory and ignores any failure.
            Dim exe As Process = Process.Start(AppDomain.CurrentDomain.BaseDirectory & "DorsanOnline.exe")


        Catch ex As Exception
        End Try
    End Sub


End Class
