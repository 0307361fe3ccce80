' Menu handlers for the main window. Most buttons open a modal dialog or pass a web address or
' bundled program to the shell. A few set a Tag on a shared list or export window to pick its
' mode. nazarform and ReciveSupport read global temporary tables (##Legislation, ##Support) on the
' configured SQL Server, and nazarform opens the NazarSanji dialog only when Bar_Faravari has no
' row for the company code. CheckTypeServerOrClient parses the first line of SqlCon.txt into the
' shared isServer and IstypeSqlInternet state, and the token buttons turn status codes returned by
' Token into label text and messages.
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Compression
Imports System.Net.Http
Imports System.Net.NetworkInformation
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.Web
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Win32
Imports MD.PersianDateTime
Imports MhclassLib
Imports Newtonsoft.Json
Imports NobatClient
Imports PersianDate
Imports Stimulsoft.Report
Imports Xceed.Wpf

Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Set by CheckTypeServerOrClient from the first character of SqlCon.txt, and forced to True
    ''' whenever that read or parse throws.
    ''' </summary>
    Dim isServer As Boolean
    ''' <summary>
    ''' Shared, so every window sees the connection kind chosen by CheckTypeServerOrClient. It holds
    ''' one of three fixed values, or Nothing until that method gets past the file read.
    ''' </summary>
    Public Shared IstypeSqlInternet As String

#Region "NazarSanji"
    ''' <summary>
    ''' Read by btnTajmi_Click to choose the export window's Tag. While it is still Nothing, that
    ''' window opens in export mode.
    ''' </summary>
    Public Shared StateExportImport As String
    ''' <summary>
    ''' Shows the NazarSanji dialog only when three things hold: ##Legislation has a row flagged
    ''' ForceImplementation = 1, that row's send flag equals the compared text, and Bar_Faravari has
    ''' no row for this company's code. The same connection is opened, closed and reopened. Close on
    ''' an already closed SqlConnection does nothing, so the repeated Close calls are harmless.
    ''' </summary>
    Public Sub nazarform()


        Dim GeneralInf = context.ConfigApp.FirstOrDefault()

        Dim conObj As SqlConnection
        ' The server address comes from the first ConfigApp row. The connection uses Windows
        ' authentication against master, so the ## tables must be visible to that login on that
        ' server.
        conObj = New SqlConnection("Data Source ='" & GeneralInf.IpDBServer.ToString & "'; Initial Catalog=master; Integrated Security=True")


        Dim ref As String
        ' A ## table exists only while the session that created it is open. If it is gone,
        ' ExecuteReader throws here; the connection is closed and the error goes to the caller.
        ref = "SELECT  TOP 1 * FROM ##Legislation WHERE ForceImplementation = 1"
        Dim comRef9 As SqlCommand = New SqlCommand(ref, conObj)

        conObj.Open()
        Dim MyReaderARztemp As SqlDataReader
        Try
            MyReaderARztemp = comRef9.ExecuteReader(CommandBehavior.CloseConnection)
        Catch
            conObj.Close()
            Throw
        End Try
        Dim tableaRztemp As DataTable = New DataTable()

        tableaRztemp.Load(MyReaderARztemp)

        ' True when at least one row came back; with TOP 1 there is never more than one.
        If Not Convert.ToUInt32(tableaRztemp.Rows.Count) < 1 Then
            conObj.Close()

            Dim NameChap As String = ""
            Dim HodoodeAmel As String = ""
            Dim Sahe As String = ""
            Dim Goruhabantany As String = ""
            Dim Nazar As String = ""
            Dim Eslahi As String = ""
            Dim Book As String = ""

            ' With at most one row, the loop just copies that row's columns into the locals passed
            ' to the dialog later.
            For Each row As DataRow In tableaRztemp.Rows

                NameChap = row("Name").ToString()
                HodoodeAmel = row("ScopeImplementation").ToString()
                Sahe = row("FieldMastery").ToString()
                Goruhabantany = row("IntendedGroup").ToString()
                Nazar = row("ViewerComments").ToString()
                Eslahi = row("CorrectiveAction").ToString()
                Book = row("FlagSendBarBook").ToString()

            Next


            ' Only this exact flag text leads to the company-code check. Any other value,
            ' including an empty column, skips the dialog entirely.
            If Book = "ارسال به دفتر" Then
                Dim CompanyInf = context.CompanyInf.FirstOrDefault()
                Dim ref4 As String
                ref4 = "SELECT Top 1 id FROM  Bar_Faravari WHERE CodeSazmanBaseBarname = @CodeSazman ORDER By id DESC "
                Dim comRef44 As SqlCommand = New SqlCommand(ref4, conObj)
                ' The code is left-padded with zeros to seven characters and cut to its first
                ' seven before conversion. For example, "1234" becomes "0001234" and then 1234,
                ' while "123456789" becomes "1234567". A code that is not numeric makes CLng
                ' throw.
                comRef44.Parameters.AddWithValue("@CodeSazman", CLng(CompanyInf.SazmanCode.ToString().PadLeft(7, "0").Substring(0, 7).ToString))

                ' The connection was closed right after the first result was checked, so it has to
                ' be opened again for this second query.
                conObj.Open()
                Dim MyReaderARz4 As SqlDataReader = comRef44.ExecuteReader(CommandBehavior.CloseConnection)
                Dim tableaRz4 As DataTable = New DataTable()

                tableaRz4.Load(MyReaderARz4)

                ' A matching Bar_Faravari row means the dialog is skipped. Only an empty result
                ' shows it, with the six values copied above.
                If Not Convert.ToUInt32(tableaRz4.Rows.Count) < 1 Then

                Else
                    Dim NazarSanji = New NazarSanji

                    NazarSanji.ShowDialog(NameChap, HodoodeAmel, Sahe, Goruhabantany, Nazar, Eslahi)
                End If

                conObj.Close()
            End If

        End If

        conObj.Close()


    End Sub


    ''' <summary>
    ''' Inserts slashes into an eight-character date split 4/2/2, so "14020315" gives "1402/03/15".
    ''' Any other length, including Nothing (Len gives 0), comes back unchanged.
    ''' </summary>
    Public Shared Function tarikhSplit(text As String) As String

        Dim result = ""
        If Len(text) = 8 Then
            Dim Array1 As String()
            ReDim Array1(2)
            Dim j As String = text
            Dim part = ""
            ' Characters build up in part. It is stored and reset after indexes 3, 5 and 7, which
            ' end the first, second and third pieces.
            For i = 0 To 7

                part &= j(i)

                If i = 3 Then
                    Array1(0) = part
                    part = ""

                End If
                If i = 5 Then
                    Array1(1) = part
                    part = ""
                End If
                If i = 7 Then
                    Array1(2) = part
                    part = ""
                End If
            Next
            result = Array1(0) & "/" & Array1(1) & "/" & Array1(2)

            Return result
        Else
            Return text
        End If
    End Function

#End Region
#Region "ClickButtton"


    Private Sub btnRestore_Click(sender As Object, e As RoutedEventArgs)

        Dim msg = PersianMessageBox_Mhclass.Show("لطفا منتظر بمانید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)

    End Sub

    ''' <summary>
    ''' Forwards straight to Button_Zman_Click. Nothing is awaited, so the work runs synchronously
    ''' on the UI thread.
    ''' </summary>
    Private Async Sub BtnZamanServer_Click(sender As Object, e As RoutedEventArgs)
        Button_Zman_Click(sender, e)
    End Sub

    Private Sub lbltozihsherkat_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Process.Start("www.vendor.example")
    End Sub

    Private Sub btnListBime_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New ListBime()
        Dim res = win.ShowDialog()
    End Sub

    Private Sub btnKholaseMalli_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New KholaseMali()
        Dim res = win.ShowDialog()

    End Sub

    Private Sub BtnBarnameAutomatic_Click(sender As Object, e As RoutedEventArgs)

        Dim win = New HavaleZob
        win.ShowDialog()


    End Sub


    Private Sub BtnVaznNahai_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New Barnameh_list
        ' The same list window serves several menu entries, and its Tag ("3" here, "8" in the next
        ' handler) selects which. These values must match what Barnameh_list checks.
        win.Tag = "3"
        Dim res = win.ShowDialog()

    End Sub

    Private Sub BtnHesabdariBarname_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New Barnameh_list
        win.Tag = "8"
        win.ShowDialog()

    End Sub


    Private Sub btnTabdilEmail_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New FileFooladKarkhane
        win.ShowDialog()
    End Sub

    Private Sub btnNameAzadShode_Click(sender As Object, e As RoutedEventArgs)
        Dim Win = New FileFooladKarkhane_View
        Dim winres = Win.ShowDialog()

    End Sub


    Private Sub btnCityFoolad_Click(sender As Object, e As RoutedEventArgs)
        Dim Win = New Mobarake_City
        Dim Winres = Win.ShowDialog()

    End Sub


    Private Sub btnKalaFoolad_Click(sender As Object, e As RoutedEventArgs)
        Dim Win = New Mobarake_Kala
        Dim Winres = Win.ShowDialog()
    End Sub

    Private Sub btnMekanizm_Click(sender As Object, e As RoutedEventArgs)
        Dim Win = New Mobarake_Mekanizm
        Dim Winres = Win.ShowDialog()
    End Sub


    Private Sub btnNoghat_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New Mobarake_Noghat
        win.ShowDialog()
    End Sub

    Private Sub btnFileKanoon_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New FileKanoon()
        win.ShowDialog()
    End Sub


    Private Sub btnSabtBarnamehWord_Click(sender As Object, e As RoutedEventArgs)

        ' Any exception from PrintChap.sersabt is swallowed, so a failure shows the user no
        ' message.
        Try
            PrintChap.sersabt()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub btnElanBar_Click(sender As Object, e As RoutedEventArgs)
        Dim Win = New FileFooladSalon
        Win.ShowDialog()
    End Sub

    Private Sub btnDownGridCalculate_Click(sender As Object, e As RoutedEventArgs)
        ' The loading image and wait cursor are set before an empty background task starts. The
        ' continuation is scheduled on the context captured here, so ShowAboutApp runs on the UI
        ' thread once the task ends. This handler must therefore be called on the UI thread.
        IMGlOADING_Plase.Visibility = Visibility.Visible

        Mouse.OverrideCursor = Cursors.Wait
        Task.Factory.StartNew(Sub()


                              End Sub).ContinueWith(Sub(r)
                                                        ShowAboutApp()

                                                    End Sub, TaskScheduler.FromCurrentSynchronizationContext())

    End Sub


    ''' <summary>
    ''' Reads the first line of SqlCon.txt from the application folder. A leading "1" marks a server
    ''' and anything else a client, and the rest of the line decides the connection kind. Any
    ''' exception, such as an empty file or empty line, sets isServer to True and leaves
    ''' IstypeSqlInternet as it was.
    ''' </summary>
    Protected Sub CheckTypeServerOrClient()
        Try


            Dim path = AppDomain.CurrentDomain.BaseDirectory & "SqlCon.txt"
            If Not File.Exists(path) Then
                Dim resSqlConFile = PersianMessageBox_Mhclass.Show("فایل اتصال به پایگاه داده یافت نشد. برنامه در اتصال به اینترنت بسته خواهد شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                ' Shutdown only asks the application to end, so execution carries on. The
                ' StreamReader below then throws for the missing file, and the catch sets isServer
                ' to True.
                Application.Current.Shutdown()
            End If

            Dim StrPath As String

            Using Read As New StreamReader(path)
                StrPath = Read.ReadLine
            End Using

            ' An empty first line makes Substring throw, and an empty file leaves StrPath as
            ' Nothing. Both cases end in the catch.
            If StrPath.Substring(0, 1) <> "1" Then
                isServer = False
            Else
                isServer = True
            End If

            ' Contains is case-sensitive, so a host name written in other casing falls through to
            ' the office-machine check or the local case.
            If (StrPath.Contains("_E96.dyn.example") Or StrPath.Contains("_E552.dyn.example") Or StrPath.Contains("_E297.dyn.example") Or StrPath.Contains("main.dyn.example")) = True Then
                IstypeSqlInternet = "اینترنتی"
            Else
                ' This check runs only when none of the dynamic host names matched, so a line
                ' containing both kinds is classed by the host name.
                If StrPath.Contains("Office-PC") Then
                    IstypeSqlInternet = "شبکه"
                Else
                    ' Neither a known internet host nor the office machine name was found: a
                    ' database on this machine.
                    IstypeSqlInternet = "local"
                End If


            End If
        Catch ex As Exception
            isServer = True
        End Try


    End Sub

    Private Sub BtnbazargahTemp_Click(sender As Object, e As RoutedEventArgs)
        ' Hides the placeholder button and moves focus to the real one, so the next keyboard input
        ' goes there.
        BtnbazargahTemp.Visibility = Visibility.Hidden
        Btnbazargah.Focus()
    End Sub

    Private Sub Btnbazargah_Click(sender As Object, e As RoutedEventArgs)
        ' Process.Start with a web address relies on the shell to open it with the default
        ' handler. The other link buttons below work the same way.
        Dim url = Process.Start("www.market.example")

    End Sub

    Private Sub btnAnyDesk_Click(sender As Object, e As RoutedEventArgs)

        Try
            ' Starts a program bundled in the application folder. Any failure, such as the file
            ' being absent, is swallowed silently, and the next handler does the same for its
            ' program.
            Dim url = Process.Start(AppDomain.CurrentDomain.BaseDirectory & "Anydesk.exe")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnSupremo_Click(sender As Object, e As RoutedEventArgs)
        Try
            Process.Start(AppDomain.CurrentDomain.BaseDirectory & "Supremo.exe")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BtnTelegram1_Click(sender As Object, e As RoutedEventArgs)
        Process.Start("https://t.me/helpdesk1")
    End Sub

    Private Sub BtnTelgram2_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://t.me/helpdesk2")

    End Sub

    Private Sub BtnTelgram3_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://t.me/helpdesk3")

    End Sub

    Private Sub BtnIgap2_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://splus.ir/salesdesk2")

    End Sub

    Private Sub BtnIgap3_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://splus.ir/salesdesk3")

    End Sub
    Private Sub BtnIgap1_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://splus.ir/salesdesk")

    End Sub

    Private Sub BtnIgap4_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://splus.ir/supportline38")

    End Sub

    Private Sub BtnIgap5_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://splus.ir/supportline39")

    End Sub


    Private Sub btnkarkerd_Click(sender As Object, e As RoutedEventArgs)
        Dim Winkarkerd = New Karkerd()
        Winkarkerd.ShowDialog()
    End Sub

    Private Sub BtnTelgram4_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://t.me/helpdesk0")
    End Sub
    Private Sub BtnTelgram5_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://t.me/insurancedesk0")
    End Sub

    Private Sub btnMandegiriSefareshHavale_Click(sender As Object, e As RoutedEventArgs)

        Dim win2 = New MandegiriHavale()
        Dim res = win2.ShowDialog()

    End Sub

    Private Sub btnkholasemalivazni_Click(sender As Object, e As RoutedEventArgs)
        Dim winkholase = New KholaseMaliVazni()
        Dim res = winkholase.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each call flips changeColorValidateDate and paints validateday red or blue by the flag's
    ''' current value. Repeated calls therefore make the text alternate between the two colors.
    ''' </summary>
    Private Sub ChangeBrushValidateDate()
        If changeColorValidateDate Then


            validateday.Foreground = New SolidColorBrush(Colors.Red)

            changeColorValidateDate = False
        Else
            validateday.Foreground = New SolidColorBrush(Colors.Blue)
            changeColorValidateDate = True
        End If

    End Sub
    Private Sub btnDriverYekMasir_Click(sender As Object, e As RoutedEventArgs)
        Dim WinMasir = New DriverYekMasir
        WinMasir.ShowDialog()
    End Sub


    Private Sub btnTajmi_Click(sender As Object, e As RoutedEventArgs)

        Dim win = New ExportDataBarnameh()
        ' The full edition opens in import mode; the introductory edition, Nothing or any other
        ' value in export mode.
        If StateExportImport = "MaghadamatiExportImport" Then
            win.Tag = "Export"
        ElseIf StateExportImport = "KamelExportImport" Then
            win.Tag = "Import"
        Else
            win.Tag = "Export"
        End If
        Dim res = win.ShowDialog()


    End Sub

    Private Sub btnHelp_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New Help()
        win.ShowDialog()
    End Sub

    Private Sub BtnRemoveDasteBarnameh_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New RemoveDasteBarnameh
        win.ShowDialog()
    End Sub

    Private Sub BtnContact_Click(sender As Object, e As RoutedEventArgs)

        ' Same pattern as the about button: a loading image and wait cursor, then ShowSupport on
        ' the UI thread after an empty background task.
        imgLoadingSupport.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait
        Task.Factory.StartNew(Sub()


                              End Sub).ContinueWith(Sub(r)
                                                        ShowSupport()
                                                    End Sub, TaskScheduler.FromCurrentSynchronizationContext())

    End Sub

    ''' <summary>
    ''' Loads the whole ##Support global temporary table through the conObj connection. On success,
    ''' the reader's CloseConnection behavior ties closing the connection to the reader. On any
    ''' error the connection is closed and Nothing is returned, because WinRes is never assigned, so
    ''' callers must check for Nothing.
    ''' </summary>
    Public Function ReciveSupport() As DataTable
        Dim WinRes As DataTable
        Try


            Dim ref4 As String
            ref4 = "SELECT * FROM ##Support "
            Dim comRef44 As SqlCommand = New SqlCommand(ref4, conObj)

            conObj.Open()
            Dim MyReaderARz4 As SqlDataReader = comRef44.ExecuteReader(CommandBehavior.CloseConnection)
            Dim tableaRz4 As DataTable = New DataTable()

            tableaRz4.Load(MyReaderARz4)
            WinRes = tableaRz4

        Catch ex As Exception
            If conObj IsNot Nothing Then conObj.Close()
        End Try
        Return WinRes
    End Function
#End Region

    Private Sub BtnBarnamehPooyesh_Click(sender As Object, e As RoutedEventArgs)

        Dim CheckActiveVersion = context.ConfigApp.FirstOrDefault()
        ' The list opens only when pooyeshcountdate is not "ff". Otherwise the click does nothing
        ' and shows no message.
        If Not CheckActiveVersion.pooyeshcountdate = "ff" Then

            Dim win = New PooyeshList()
            win.ShowDialog()
        End If

    End Sub


    Private Sub BtnBale1_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://ble.ir/supportline38")
    End Sub

    Private Sub BtnBale2_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://ble.ir/supportline39")
    End Sub

    Private Sub BtnBale3_Click(sender As Object, e As RoutedEventArgs)
        Process.Start("https://ble.ir/supportline3")
    End Sub
    Private Sub BtnBale4_Click(sender As Object, e As RoutedEventArgs)
        Dim url = Process.Start("https://ble.ir/info_supportline")

    End Sub

    Private Sub BtnBale5_Click(sender As Object, e As RoutedEventArgs)

        Process.Start("https://ble.ir/insurance_line0")
    End Sub

    ''' <summary>
    ''' Token.Show returns a string. An empty result ends the handler; otherwise the string is
    ''' handed to the PrivateMessage dialog through its Tag.
    ''' </summary>
    Private Sub BtnTokenShow_Click(sender As Object, e As RoutedEventArgs)
        Dim msg As New PrivateMessage
        Dim Token = New Token
        Dim tokent = Token.Show
        If tokent = "" Then
            Exit Sub
        Else
            msg.Tag = tokent
            Dim resPrivateMSg = msg.ShowDialog()
        End If

    End Sub

    Private Sub btnTokenRefresh_Click(sender As Object, e As RoutedEventArgs)

        Dim Token = New Token
        Dim tokenDate = Token.DateValid("ExpDate")
        ' DateValid("ExpDate") gives the expiry date, or "Expired" or "Error", shown as at start.
        ' Any value that is not a known code is taken to be the validity date and shown as is.
        If tokenDate = "Expired" Or tokenDate = "Error" Then
            lblActiceDateToken.Content = "خطا"
        ElseIf tokenDate = "NotDone" Then

            ' "NotDone", "NotActive" and "NotValid" all produce this same label text; they differ
            ' only in the message box shown afterwards.
            lblActiceDateToken.Content = "توکن گرفته نشده است"
        ElseIf tokenDate = "NotActive" Then
            lblActiceDateToken.Content = "توکن گرفته نشده است"
        ElseIf tokenDate = "NotValid" Then
            lblActiceDateToken.Content = "توکن گرفته نشده است"
        ElseIf tokenDate = "BadRequest" Then
            lblActiceDateToken.Content = "اینترنت شما با اشکال مواجه است یا باید شماتوسط شرکت مجددا فعال گردید. روی علامت تعجب راهنمایی کلیک کنید و روش فعال کردن توکن را بازدید کنید"
        Else
            lblActiceDateToken.Content = "تاریخ اعتبار توکن با دستگاه جنابعالی تا " & tokenDate
        End If

        ' "NotActive" gets a message about contacting the manager. Every other result, including a
        ' valid date, gets the general advisory about when to use this button.
        If tokenDate = "NotActive" Then
            Dim resTokenInActive = PersianMessageBox_Mhclass.Show("در صورت تمایل برای فعالسازی توکن لطفا با مدیر مجموعه تماس بگیرید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
        Else

            Dim resToken = PersianMessageBox_Mhclass.Show("استفاده از این دکمه فقط در مواقعی توصیه میشود که نمیتوانید ارتباط موقت با اینترنت را برقرار نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.None)
        End If
    End Sub

    Private Sub btnchapoffline_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New PassChapOffline()
        Dim res = win.ShowDialog()
    End Sub

    ''' <summary>
    ''' Forwards straight to Button_mali_Click. Nothing is awaited, so it runs synchronously.
    ''' </summary>
    Private Async Sub btnstaus_cpmpany_Click(sender As Object, e As RoutedEventArgs)
        Button_mali_Click(sender, e)
    End Sub

    Private Sub btnDaste_systemi_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New DasteSystemi
        ' The Tag tells the DasteSystemi window which mode it was opened in, and it must match the
        ' value that window checks.
        win.Tag = "DasteSystemi"
        Dim res = win.ShowDialog()
    End Sub




End Class
