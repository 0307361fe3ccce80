' Imports for a WPF window that lists records of type Sp_BarnameListKol_Result. On load, it logs
' the user action, sets a default date range and a title chosen from Me.Tag, and optionally
' restores the previous filter values. It then runs the filter once. The filter query runs on a
' background task, and its result is handled back on the UI thread. Closing the window copies the
' filter fields into shared MainWindow fields, which the next Loaded reads back, but only while
' the Pishfarz flag Ch_SabetBoodanFiltering is True.
Imports System.ComponentModel
Imports System.Data.Entity
Imports JntNum2Text
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Data.Entity.Infrastructure
Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' Context owned by this window and read only in Closing; Loaded uses its own separate context
    ''' for the same Pishfarz lookup.
    ''' </summary>
    Private dbcontext As New QuateZaEntities
    ''' <summary>
    ''' Shared across every instance of this window, so opening a second list window shares these
    ''' results; BtnFilter_Click clears t before each reload.
    ''' </summary>
    Public Shared t As IEnumerable(Of Sp_BarnameListKol_Result) = Nothing
    Public Shared tt As IEnumerable(Of Sp_BarnameListKol_Result) = Nothing

    Dim txtNum2Text As New Num2Text
    Dim _PrevControl As Boolean = False
    Dim _Search As Boolean = True
    ''' <summary>
    ''' Set to True right after a filter task has been started.
    ''' </summary>
    Dim SearchRadifLostFocuse As Boolean = False
    Dim OldValueRadif As String = ""
    ''' <summary>
    ''' Set to True at the end of Loaded, just before the first filter runs.
    ''' </summary>
    Dim enableShowScroll As Boolean = False
    Dim lastScrollName As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Saving here and restoring in Loaded keeps the filter values across separate openings of the
    ''' window while the Pishfarz flag is set.
    ''' </summary>
    Private Sub Barnameh_list_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim x = dbcontext.Pishfarz.Select(Function(p) p).FirstOrDefault

        If x.Ch_SabetBoodanFiltering = True Then
            MainWindow.RadifBarbari = txtRadif.Text
            MainWindow.ShomareBarnameh = txtShomareBarname.Text
            MainWindow.nameKala = txtNameKala.Text
            MainWindow.nameKalaFari = txtNameKalaFari.Text
            MainWindow.ShahrMabda = txtcitysend.Text
            MainWindow.ShahrMaghsad = txtcitymaghsad.Text
            MainWindow.GirandeNahai = txtgirandenahai.Text
            MainWindow.Ranande = txtdrivername.Text
            MainWindow.RanandeFamily = txtdriverfamily.Text
            MainWindow.codemelliRannade = txtcodemelliranande.Text
            MainWindow.ShomarePelak = txtpelak.Text
            MainWindow.HooshmandVasile = txthooshmandvasile.Text
            MainWindow.Sahamdar = txtsahamdar.Text
            ' Both dates are saved even when empty; Loaded restores them only when at least one of
            ' them is non-empty.
            MainWindow.TarikhAz = txtTarikhAz.Text
            MainWindow.TarikhTa = txtTarikhTa.Text
            MainWindow.shenasesender = txtshenasesender.Text
            MainWindow.shenasegirande = txtshenasegirande.Text
            MainWindow.drivermob = txtdrivermob.Text
            MainWindow.tokenSingle = txttokenserch.Text
            MainWindow.sendname = txtsendname.Text
            MainWindow.sendfamily = txtsendfamily.Text
            MainWindow.namebargir = txtnamebargir.Text
        End If


        ' Exceptions from stopping the timer are swallowed so that closing is never blocked.
        Try
            timer.Stop()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Barnameh_list_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Escape first dismisses the SelectKala panel if it is visible; only a second Escape
        ' closes the window.
        If e.Key = Key.Escape Then
            Try
                If SelectKala.Visibility = Visibility.Visible Then
                    SelectKala.Visibility = Visibility.Hidden
                Else
                    Me.Close()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Runs the SaveLog_UserActions SQL text on each load; the affected-row count is ignored.
        Dim c = dbcontext.Database.ExecuteSqlCommand(SaveLog_UserActions)
        btnChangeSazman.Content = ChangeSazman
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long


        ' The default time range covers the whole day.
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"
        ' The default date range is the last 15 days in the Persian calendar, from today minus 15
        ' days up to today.
        Dim d As New Arash.PersianDate(Now())
        txtTarikhAz.Text = d.AddDays(-15).ToString()
        txtTarikhTa.Text = d.ToString()

        ' Each Tag test is a separate If rather than ElseIf, so a later match would overwrite the
        ' title; this first case is the only one that leaves MenuRight visible.
        If Me.Tag = Havaleh_Sar_Resid Then
            Title = Havaleh_Sadar_Nashode
            lblTitle.Content = Havaleh_Sadar_Nashode
        End If

        If Me.Tag = Dar_Masir Then
            Title = Dar_Masir_title
            lblTitle.Content = Dar_Masir_title
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Dar_mabda Then
            Title = Dar_mabda_title
            lblTitle.Content = Dar_mabda_title
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Resid_be_maghsad Then
            Title = Resid_be_maghsad_title
            lblTitle.Content = Resid_be_maghsad_title
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Tayid_Zoodhange Then
            Title = Tayid_Zoodhange_Title
            lblTitle.Content = Tayid_Zoodhange_Title
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Tayid_dirkard Then
            Title = Tayid_dirkard_title
            lblTitle.Content = Tayid_dirkard_title
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Dar_entezar_tayid_maghsad Then
            Title = Dar_entezar_tayid_maghsad_title
            lblTitle.Content = Dar_entezar_tayid_maghsad_title
            MenuRight.Visibility = Visibility.Hidden
        End If


        ' From here on the titles are literal strings rather than named constants.
        If Me.Tag = BargiriMovafagh Then
            Title = "بارگیری موفق"
            lblTitle.Content = "بارگیری موفق"
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = BargiriNotMovafagh Then
            Title = "بارگیری ناموفق"
            lblTitle.Content = "بارگیری ناموفق"
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Havaleh_Sadar_shode Then
            Title = "حواله صادر شده"
            lblTitle.Content = "حواله صادر شده"
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Havaleh_dar_entezar Then
            Title = "حواله در انتظار تایید"
            lblTitle.Content = "حواله در انتظار تایید"
            MenuRight.Visibility = Visibility.Hidden
        End If


        If Me.Tag = ToMasdaBozorgtar Then
            Title = "حواله بزرگتر از حد مجاز"
            lblTitle.Content = "حواله بزرگتر از حد مجاز"
            MenuRight.Visibility = Visibility.Hidden
        End If

        If Me.Tag = Ha_Bargiri Then
            Title = "های بارگیری"
            lblTitle.Content = "های بارگیری"
            MenuRight.Visibility = Visibility.Hidden
        End If

        Dim dbconetxt As New QuateZaEntities()
        ' Takes only the first Pishfarz row as the settings record.
        Dim x = dbconetxt.Pishfarz.Select(Function(p) p).FirstOrDefault

        If x.Ch_SabetBoodanFiltering = True Then
            txtRadif.Text = MainWindow.RadifBarbari
            txtShomareBarname.Text = MainWindow.ShomareBarnameh
            txtNameKala.Text = MainWindow.nameKala
            txtNameKalaFari.Text = MainWindow.nameKalaFari
            txtcitysend.Text = MainWindow.ShahrMabda
            txtcitymaghsad.Text = MainWindow.ShahrMaghsad
            txtgirandenahai.Text = MainWindow.GirandeNahai
            txtdrivername.Text = MainWindow.Ranande
            txtdriverfamily.Text = MainWindow.RanandeFamily
            txtcodemelliranande.Text = MainWindow.codemelliRannade
            txtpelak.Text = MainWindow.ShomarePelak
            txthooshmandvasile.Text = MainWindow.HooshmandVasile
            txtsahamdar.Text = MainWindow.Sahamdar
            txtshenasesender.Text = MainWindow.shenasesender
            txtshenasegirande.Text = MainWindow.shenasegirande
            txtdrivermob.Text = MainWindow.drivermob
            txttokenserch.Text = MainWindow.tokenSingle
            txtsendname.Text = MainWindow.sendname
            txtsendfamily.Text = MainWindow.sendfamily
            txtnamebargir.Text = MainWindow.namebargir
            ' A restored date range replaces the 15-day default only if some date was saved, so a
            ' first opening keeps the default.
            If MainWindow.TarikhAz <> "" Or MainWindow.TarikhTa <> "" Then
                txtTarikhAz.Text = MainWindow.TarikhAz
                txtTarikhTa.Text = MainWindow.TarikhTa
            End If
        End If

        enableShowScroll = True

        ' Triggers the initial load through the same handler as the filter button, so first
        ' display and manual filtering share one path.
        BtnFilter_Click(sender, e)

    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        ' Clearing the shared results first means no earlier result set remains in t while the new
        ' query runs.
        t = Nothing
        IMGlOADING.Visibility = Visibility.Visible

        ' Sets a wait cursor for the whole application; it stays until OverrideCursor is reset.
        Mouse.OverrideCursor = Cursors.Wait

        ' LoadFilterData runs on a thread-pool task, and FilterDataLoaded is scheduled on the
        ' captured UI synchronization context so it can update controls; the task is not awaited,
        ' so this handler returns at once.
        Dim c = Task.Factory.StartNew(AddressOf LoadFilterData).ContinueWith(AddressOf FilterDataLoaded, TaskScheduler.FromCurrentSynchronizationContext)
        ' This is set as soon as the task is started, before any data has arrived.
        SearchRadifLostFocuse = True
    End Sub


End Class
