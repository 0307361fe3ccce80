' Main window code that opens the application's modal forms from ribbon buttons and shortcut keys,
' and pulls service credentials and an activation value from an online SQL Server table into the
' local ConfigApp record. Each sync routine looks up the SettingOnlineServerDB row whose
' numberconfirm matches NoConfirm. It copies selected columns into the first ConfigApp entity of
' the shared context and writes them with SaveChanges. The two sync button handlers run that work
' on a background task and hide the busy indicator in a continuation scheduled back on the UI
' thread. Errors in the sync routines are caught, and they surface only as return values or are
' dropped.
Imports System.ComponentModel
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports System.Threading.Tasks
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Input

Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Entity context created with the window and shared by every sync routine here. Each routine
    ''' reads the first ConfigApp row through it, and edits reach the database only when SaveChanges
    ''' is called.
    ''' </summary>
    Private context As New QuateZaEntities
    ''' <summary>
    ''' Confirmation number used as the numberconfirm key. It is trimmed for the SQL parameter, and
    ''' UpdateTarikhFaaliat_L_Click also parses it as an Int32.
    ''' </summary>
    Private NoConfirm As String
    ''' <summary>
    ''' Connection used only by ServiceReciveDBOnline in this file; it is opened there and closed in
    ''' that method's Finally block.
    ''' </summary>
    Private conCloudy As SqlConnection
    ''' <summary>
    ''' Shared across instances and handed to dialogs through their Tag. ServiceReciveDBOnline
    ''' declares a local of the same name, so that method never changes this field.
    ''' </summary>
    Public Shared username As String

    ''' <summary>
    ''' Reads username and pass from the matching online row, encrypts each with
    ''' CodingWindows.Encrypt and stores them in ConfigApp.PooyeshUsername and PooyeshPassword. Any
    ''' failure is swallowed and nothing is saved, for example when no row matches (the column
    ''' access after a False Read throws) or when no ConfigApp row exists.
    ''' </summary>
    Sub ServiceReciveDBOnline()
        Try
            Dim sql1 As New String("SELECT * FROM SettingOnlineServerDB WHERE numberconfirm=@numberconfirm")
            Dim cmd As SqlCommand = New SqlCommand(sql1, conCloudy)
            cmd.Parameters.AddWithValue("@numberconfirm", Trim(NoConfirm))
            conCloudy.Open()
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            ' Only the first matching row is used. The result of Read is not checked, so an empty
            ' result shows up as an exception on the next line.
            dr.Read()
            Dim username = dr("username")
            Dim pass = dr("pass")

            dr.Close()
            ' If the ConfigApp table is empty, res is Nothing and the next assignment throws into
            ' the Catch.
            Dim res As ConfigApp = context.ConfigApp.FirstOrDefault()
            res.PooyeshUsername = CodingWindows.Encrypt(username, True)
            res.PooyeshPassword = CodingWindows.Encrypt(pass, True)
            Dim i As Integer = context.SaveChanges()
        Catch ex As Exception

        Finally
            ' Runs on success and failure alike, so the connection is not left open for the next
            ' call. The Nothing check covers a field that was never assigned.
            If conCloudy IsNot Nothing Then conCloudy.Close()
        End Try
    End Sub
    Private Sub timeShow()
        ' 24-hour clock: a quarter past two in the afternoon shows as 14:15:00.
        lbltime.Content = Now.ToString("HH:mm:ss")
    End Sub
    Private Sub Moshakhasat_Click(sender As Object, e As RoutedEventArgs)
        Dim winmoshakhasat As New Moshakhasat()
        ' Passes the shared username to the dialog through Tag.
        winmoshakhasat.Tag = username
        winmoshakhasat.ShowDialog()
    End Sub
    Private Sub Window_Closing(sender As Object, e As CancelEventArgs)

    End Sub

    Private Sub Ostan_Click(sender As Object, e As RoutedEventArgs)
        Dim win = New Ostanha()
        win.ShowDialog()
    End Sub

    Private Sub Cityha_click(sender As Object, e As RoutedEventArgs)
        Dim win As New Cityha()
        Dim result As Boolean? = win.ShowDialog()

    End Sub

    Private Sub RibbonButton_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub btnBargir_Click(sender As Object, e As RoutedEventArgs)
        Dim winBargir As Bargir_form = New Bargir_form()
        Dim result As Boolean? = winBargir.ShowDialog()
    End Sub

    Private Sub btnKala_Click(sender As Object, e As RoutedEventArgs)
        Dim kala As Kala_form = New Kala_form()
        kala.ShowDialog()
    End Sub

    Private Sub btnInsuranceCompany_Click(sender As Object, e As RoutedEventArgs)
        Dim winInsuranceCompany As InsuranceCompany_form = New InsuranceCompany_form()
        winInsuranceCompany.ShowDialog()
    End Sub

    Private Sub btnVasileName_Click(sender As Object, e As RoutedEventArgs)
        Dim winVasileName As VasileName_form = New VasileName_form()
        Dim result As Boolean? = winVasileName.ShowDialog()
    End Sub

    Private Sub btnNumberingCities_Click(sender As Object, e As RoutedEventArgs)
        Dim winNumberingCities As NumberingCities_form = New NumberingCities_form()
        Dim result As Boolean? = winNumberingCities.ShowDialog()
    End Sub

    Private Sub btnPackage_Click(sender As Object, e As RoutedEventArgs)

        Dim formPackage As Package_form = New Package_form()
        Dim result As Boolean? = formPackage.ShowDialog()
    End Sub

    Private Sub btnAnbarKind_Click(sender As Object, e As RoutedEventArgs)
        Dim winAnbarKind As AnbarKind_form = New AnbarKind_form()
        Dim result As Boolean? = winAnbarKind.ShowDialog()
    End Sub

    Private Sub btnBarnameMasrafi_Click(sender As Object, e As RoutedEventArgs)
        Dim barnameMasrafi As BarnameMasrafi1 = New BarnameMasrafi1()
        Dim result As Boolean? = barnameMasrafi.ShowDialog()
    End Sub

    Private Sub btnTozihatBarname_Click(sender As Object, e As RoutedEventArgs)
        Dim tozihatBarnameMasrafi As TozihatBarname_form = New TozihatBarname_form()
        tozihatBarnameMasrafi.ShowDialog()
    End Sub

    Private Sub btntarefeKeraye_Click(sender As Object, e As RoutedEventArgs)
        Dim tarefeKeraye As TarefeKeraye_form = New TarefeKeraye_form()
        tarefeKeraye.ShowDialog()
    End Sub
    Private Sub TarifBime_Click(sender As Object, e As RoutedEventArgs)
        Dim tarifbime_ = New TarifBime_form()
        Dim result As Boolean? = tarifbime_.ShowDialog()
    End Sub
    Private Sub tarefeKeraye2_Click(sender As Object, e As RoutedEventArgs)
        Dim tarefeKeraye2 As TarefeKeraye2_form = New TarefeKeraye2_form()
        Dim result As Boolean? = tarefeKeraye2.ShowDialog()
    End Sub
    Private Sub btnreceive_send_Click(sender As Object, e As RoutedEventArgs)
        Dim receivesends As ReceiveSend_form = New ReceiveSend_form()
        Dim result As Boolean? = receivesends.ShowDialog()
    End Sub

    Private Sub btndriver_Click(sender As Object, e As RoutedEventArgs)
        Dim driver As Driver_form = New Driver_form()
        Dim result As Boolean? = driver.ShowDialog()
    End Sub

    Private Sub btnVasileHaml_Click(sender As Object, e As RoutedEventArgs)
        Dim navgan As Navgan_form = New Navgan_form()
        Dim result As Boolean? = navgan.ShowDialog()
    End Sub

    Private Sub BtnSefaresh_Click(sender As Object, e As RoutedEventArgs)

        Dim winSefaresh As Sefaresh_form = New Sefaresh_form()
        Dim result As Boolean? = winSefaresh.ShowDialog()
    End Sub

    Private Sub BtnHavale_Click(sender As Object, e As RoutedEventArgs)
        Dim winhavales As HavaleKarkhane_form = New HavaleKarkhane_form()
        Dim result As Boolean? = winhavales.ShowDialog()
    End Sub

    Private Sub BtnSodoorBarnameh_Click(sender As Object, e As RoutedEventArgs)

        Dim barnameh As Barnameh_form = New Barnameh_form()
        Dim result As Boolean? = barnameh.ShowDialog()
    End Sub


    Private Sub btnPishfarzha_Click(sender As Object, e As RoutedEventArgs)
        Dim barnameh = New PishfarzBarnameh()
        Dim result As Boolean? = barnameh.ShowDialog()
    End Sub

    Private Sub btnEstelamOnline_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamDriver = New EstelamDriver()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnEstelamNavgan_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamNavgan = New EstelamNavgan()
        Dim result As Boolean? = win.ShowDialog()
    End Sub
    Private Sub btnDriverToday_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamDriverToday = New EstelamDriverToday()
        win.ShowDialog()
    End Sub
    Private Sub btnNavganToday_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamNavganToday = New EstelamNavganToday()
        Dim result As Boolean? = win.ShowDialog()
    End Sub
    Private Sub btnEtebarSanji_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamCode = New EstelamCode()
        win.ShowDialog()
    End Sub

    Private Sub btnDriver10Day_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamDriver10Day = New EstelamDriver10Day()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnNavgan10Day_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamNavgan10Day = New EstelamNavgan10Day()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnEtebarSanjiOnline_L_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamCodeOnline = New EstelamCodeOnline()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    ''' <summary>
    ''' Barnameh_list is reused by several buttons, and the string in Tag picks its mode: "0" here,
    ''' "1" for the copy button, and "9" to "16" for the print and control buttons below.
    ''' </summary>
    Private Sub BtnListBarnameh_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "0"
        win.ShowDialog()
    End Sub

    Private Sub BtnListHavale_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Havale_list = New Havale_list()

        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub BtnRetrievalBarnameh_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamBarname = New EstelamBarname()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnSettingCopyBarnameh_Click(sender As Object, e As RoutedEventArgs)

        Dim win As PishfarzCopyBarnameh_form = New PishfarzCopyBarnameh_form()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub BtnCopyBarnameh_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        ' Same list window as the list button, opened with Tag "1"; F12 also reaches this handler.
        win.Tag = "1"
        win.ShowDialog()
    End Sub

    Private Sub BtnFish_Sazman_Click_1(sender As Object, e As RoutedEventArgs)
        Dim Fishvarizi As Fishvarizi_form = New Fishvarizi_form()
        Dim result As Boolean? = Fishvarizi.ShowDialog()
    End Sub

    Private Sub btnAccount_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Account_form = New Account_form()
        ' The account window receives the current shared username via Tag.
        win.Tag = username
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnBackup_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Backup = New Backup()
        win.Tag = "1"
        ' Setting Owner ties the backup dialog to the main window, so it stays above the main
        ' window and is minimized with it.
        win.Owner = Me
        Dim res = win.ShowDialog()
        If res Then
        Else

        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub btnFileSazman_Click(sender As Object, e As RoutedEventArgs)
        Dim win As FileSazman = New FileSazman()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnprintsetting_Click(sender As Object, e As RoutedEventArgs)
        Dim res As SettingPrint_form = New SettingPrint_form()
        Dim result As Boolean? = res.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the same window as btnEstelamOnline_L_Click. The handlers from here through
    ''' Btnvalidation_identify_Click open the same windows as the _L handlers above, for a second
    ''' set of buttons.
    ''' </summary>
    Private Sub BtnestelamDriver_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamDriver = New EstelamDriver()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnestelamnavgan_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamNavgan = New EstelamNavgan()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub BtnestelamDriver_day_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamDriverToday = New EstelamDriverToday()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub Btnestelamnavgan_day_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamNavganToday = New EstelamNavganToday()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub BtnestelamDriver10_day_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamDriver10Day = New EstelamDriver10Day()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub Btnestelamnavgan10_day_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamNavgan10Day = New EstelamNavgan10Day()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub Btnvalidation_identify_Click(sender As Object, e As RoutedEventArgs)
        Dim win As EstelamCodeOnline = New EstelamCodeOnline()
        win.ShowDialog()
    End Sub

    Private Sub BtnPrintModirFani_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        ' Tag "9" selects another mode of the same list window; the handlers below use "10" to
        ' "16" the same way.
        win.Tag = "9"
        win.ShowDialog()
    End Sub

    Private Sub btnControlAjza_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "10"
        Dim res As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnSoorathesab_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "11"
        win.ShowDialog()
    End Sub

    Private Sub btnHavaleBargiri_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "12"
        Dim res As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnPrintBatele_Click(sender As Object, e As RoutedEventArgs)
        Dim win As New PrintBarnamehBatele()
        win.ShowDialog()
    End Sub

    Private Sub btnPrintRasmi_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "13"
        win.ShowDialog()
    End Sub

    Private Sub btnPrintSystem_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "14"
        win.ShowDialog()
    End Sub

    Private Sub btnPrintZob_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "15"
        Dim res As Boolean? = win.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shortcuts are checked in the preview (tunnelling) phase, so they fire before the focused
    ''' control handles the key. Ctrl+F8 issues a new barnameh, Shift+F8 opens the list, and F12
    ''' opens the copy list whatever modifiers are held. The checks are separate Ifs, so
    ''' Ctrl+Shift+F8 opens the issue form and then the list form once the first is closed, because
    ''' each ShowDialog blocks until its window closes.
    ''' </summary>
    Private Sub MainWindow_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.F8 And (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) Then
            BtnSodoorBarnameh_Click(sender, e)
        End If
        If e.Key = Key.F8 And (Keyboard.IsKeyDown(Key.LeftShift) Or Keyboard.IsKeyDown(Key.RightShift)) Then
            BtnListBarnameh_Click(sender, e)
        End If
        If e.Key = Key.F12 Then
            BtnCopyBarnameh_Click(sender, e)
        End If
    End Sub

    Private Sub btnPrintBrisano_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Brisano_form = New Brisano_form()
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    Private Sub btnPrintFoolad_Click(sender As Object, e As RoutedEventArgs)
        Dim win As Barnameh_list = New Barnameh_list()
        win.Tag = "16"
        Dim result As Boolean? = win.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies the online service ids and passwords for barname, havale, bime and darayi from the
    ''' matching row into ConfigApp, encrypting each value, then saves. Each assignment has its own
    ''' Try, so a missing column or a value Encrypt rejects skips only that field while the rest are
    ''' still copied. Returns True after SaveChanges. Returns False if opening, querying or saving
    ''' throws, including when no ConfigApp row exists. It runs on a background thread when started
    ''' from btnUpdatePassword_L_Click.
    ''' </summary>
    Public Function UpdatePassword_L() As Boolean
        Try
            Dim sql5 As New String("SELECT * FROM SettingOnlineServerDB WHERE numberconfirm=@numberconfirm")
            ' The connection is opened before the command is built, and both Return paths close
            ' it.
            conObj.Open()
            Dim cmd As SqlCommand = New SqlCommand(sql5, conObj)
            cmd.Parameters.AddWithValue("@numberconfirm", Trim(NoConfirm))
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            ' Read's result is ignored. With no matching row, every column access below throws and
            ' is caught, so the save still runs with unchanged values and the function returns
            ' True.
            dr.Read()
            Dim res As ConfigApp = (From x In context.ConfigApp
                                    Select x).FirstOrDefault()
            Try
                res.BarnameOnlineId = CodingWindows.Encrypt(dr("barnameGService"), True)
            Catch ex As Exception

            End Try
            Try
                res.BarnameOnlinePass = CodingWindows.Encrypt(dr("barnamePass"), True)
            Catch ex As Exception

            End Try
            Try
                res.HavaleOnlineId = CodingWindows.Encrypt(dr("HavaleONservice"), True)
            Catch ex As Exception

            End Try
            Try
                res.HavaleOnlinePass = CodingWindows.Encrypt(dr("HavalePass"), True)
            Catch ex As Exception

            End Try
            Try
                res.BimeOnlineId = CodingWindows.Encrypt(dr("BimeGservice"), True)
            Catch ex As Exception

            End Try
            Try
                res.BimeOnlinePass = CodingWindows.Encrypt(dr("BimePass"), True)
            Catch ex As Exception

            End Try
            Try
                res.DarayiOnlineId = CodingWindows.Encrypt(dr("DarayiONservice"), True)
            Catch ex As Exception

            End Try
            Try
                res.DarayiOnlinePass = CodingWindows.Encrypt(dr("DarayiPass"), True)
            Catch ex As Exception

            End Try
            Try
                res.DarayiOnlinePass = CodingWindows.Encrypt(dr("GeneralBankPass"), True)
            Catch ex As Exception

            End Try
            Try
                res.DarayiOnlinePass = CodingWindows.Encrypt(dr("DarayiMarkazi"), True)
            Catch ex As Exception

            End Try


            ' Persists, in one call, every field assignment above that succeeded.
            Dim i As Integer = context.SaveChanges()
            conObj.Close()
            Return True
        Catch ex As Exception
            conObj.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the busy indicator and runs UpdatePassword_L on a thread-pool task. The indicator is
    ''' hidden in a continuation scheduled on the UI synchronization context, because busyIndicator
    ''' may only be touched from the UI thread. The Boolean result is not inspected.
    ''' </summary>
    Private Sub btnUpdatePassword_L_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim resTask = Task.Factory.StartNew(AddressOf UpdatePassword_L).ContinueWith(Sub(x)
                                                                                         busyIndicator.IsBusy = False
                                                                                     End Sub, TaskScheduler.FromCurrentSynchronizationContext())
    End Sub

    ''' <summary>
    ''' Recomputes ConfigApp.ActiveDate from its current value and NoConfirm, saves it, then shows
    ''' the row's darayiDate on lblActiceDate. Returns "0" when the recompute throws: ActiveDate or
    ''' NoConfirm is not an integer, the arithmetic overflows, or no ConfigApp row exists. Returns
    ''' "1" on success and "2" when opening, querying or saving fails.
    ''' </summary>
    Public Function UpdateTarikhFaaliat_L_Click() As String
        Try
            Dim sql6 As New String("SELECT * FROM SettingOnlineServerDB WHERE numberconfirm=@numberconfirm")
            conObj.Open()
            Dim cmd As SqlCommand = New SqlCommand(sql6, conObj)
            cmd.Parameters.AddWithValue("@numberconfirm", Trim(NoConfirm))
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            Dim res1 = dr.Read()
            Dim res As ConfigApp = (From x In context.ConfigApp
                                    Select x).FirstOrDefault()
            Try
                Dim a As Decimal

                ' Slashes are stripped, the digits are read as an integer, NoConfirm is added and
                ' the sum is doubled. For ActiveDate "12/34" and NoConfirm "10" this gives (1234 +
                ' 10) * 2 = 2488, which is converted back to a string on assignment. The
                ' arithmetic is done in Int32, so a result past Int32.MaxValue throws
                ' OverflowException and the function returns "0".
                a = (Convert.ToInt32(res.ActiveDate.Replace("/", "")) + Convert.ToInt32(NoConfirm)) * 2
                res.ActiveDate = a
            Catch ex As Exception
                conObj.Close()
                Return "0"
            End Try

            ' The recomputed value is saved before darayiDate is read, so a missing column or row
            ' there does not undo it.
            Dim i As Integer = context.SaveChanges()
            Try
                Dim darayiDate As String = dr("darayiDate").ToString
                ' Dispatcher.Invoke is needed because this code runs on the background task; it
                ' sets the label synchronously on the UI thread. A failure here is ignored and the
                ' function still returns "1".
                Dispatcher.Invoke(Sub() lblActiceDate.Content = "تاریخ اعتبار : " & darayiDate)
            Catch ex As Exception

            End Try
            conObj.Close()

            Return "1"
        Catch ex As Exception
            conObj.Close()
            Return "2"
        End Try

    End Function

    ''' <summary>
    ''' Runs UpdateTarikhFaaliat_L_Click off the UI thread, then clears the busy indicator on the UI
    ''' thread when the task completes, as btnUpdatePassword_L_Click does.
    ''' </summary>
    Private Sub btnUpdateTarikhFaaliat_L_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim a = ""
        Dim resTask = Task.Factory.StartNew(AddressOf UpdateTarikhFaaliat_L_Click).ContinueWith(Sub(x)
                                                                                                    busyIndicator.IsBusy = False
                                                                                                    Select Case a
                                                                                                        Case "1"
                                                                                                    End Select

                                                                                                End Sub, TaskScheduler.FromCurrentSynchronizationContext())
    End Sub
    ''' <summary>
    ''' Runs the C_ routines in a fixed order. Only nazarform is guarded: an exception from any C_
    ''' call stops the remaining ones and reaches the caller, while one from nazarform is ignored.
    ''' </summary>
    Sub ReciveDBOnline_UpdateDB()

        C_InsuranceCompany()
        C_NumberCity()
        C_Ostan()
        C_Package()
        C_Cites()
        C_Kala()
        C_Bargir()
        C_VasileName()
        C_Khataha()
        Try
            nazarform()
        Catch ex As Exception

        End Try
    End Sub

End Class
