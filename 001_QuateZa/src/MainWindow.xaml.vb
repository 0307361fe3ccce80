Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports Newtonsoft.Json
Imports System.Net.Http
Imports QuateZa.Classes
Imports System.IO.Compression
Imports Stimulsoft.Report
Imports System.Security.Cryptography
Imports Microsoft.Windows.Controls.Ribbon
Imports System.Management
Imports Arash.PersianDateControls
Imports System.Data.Entity
Imports System.Windows.Media.Animation
Imports HtmlAgilityPack
Imports Microsoft.Web.WebView2.Wpf
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json.Linq

Partial Public Class MainWindow
    Inherits Window

#Region "Declaration"
    ''' <summary>
    ''' Built once with the window and kept for as long as the window lives. Every member of this
    ''' class that reads or writes through db shares this one instance, along with whatever it has
    ''' already loaded.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' These strings start as Nothing, not as empty text, until code assigns them. Any read that
    ''' can happen before that must allow for Nothing.
    ''' </summary>
    Dim datecurrent1 As String
    Dim datactivesystem As String
    Dim groupuserName As String
    Dim grouppassword As String
    Dim datecurrtenosystem As String
    Dim serialnumber As String
    Dim codesazman As String
    Dim datactivebime As String
    Dim datactivetoken As String
    Dim datactivemovadian As String
    Dim datactivemobile As String
    Dim namecompany As String
    Dim noskhefeli As String
    ''' <summary>
    ''' Unlike conObj, this connection belongs to a single window instance and is Nothing until
    ''' assigned.
    ''' </summary>
    Dim conNews As SqlConnection
    ''' <summary>
    ''' Both flags start as False, so anything that reads them before they are set sees the
    ''' not-active state.
    ''' </summary>
    Dim Isactive As Boolean
    Dim Isactivedate As Boolean
    ''' <summary>
    ''' These are public so code outside this window can set them. They are plain fields with no
    ''' change notification, so setting one does not by itself update anything on screen.
    ''' </summary>
    Public changeColorValidateDate As Boolean
    Public cheshmakzanactivedate As Boolean
    ''' <summary>
    ''' Typed as Object, so the compiler does not check what is stored here or how it is read.
    ''' </summary>
    Dim _quickSearchBoxText As Object
#End Region

#Region "Controls"
    ''' <summary>
    ''' With WithEvents, a Handles clause on one of these fields is attached to whatever object the
    ''' field holds at that moment. Assigning a different control moves the handlers to it. A field
    ''' that is never assigned stays Nothing, and its handlers never fire.
    ''' </summary>
    Friend WithEvents busyIndicator As Xceed.Wpf.Toolkit.BusyIndicator
    Friend WithEvents btnAbort As System.Windows.Controls.Button
    Friend WithEvents BtnSodoorBarnameh1 As RibbonButton
    Friend WithEvents BtnListBarnameh1 As RibbonButton
    Friend WithEvents BtnCopyBarnameh1 As RibbonButton
    Friend WithEvents BtnListHavale1 As RibbonButton
    Friend WithEvents btnBarnameMasrafi1 As RibbonButton
    Friend WithEvents btnAccount As RibbonButton
    Friend WithEvents btnBackup As RibbonButton
    Friend WithEvents btnRestore As RibbonButton
    Friend WithEvents btnClose As RibbonButton
    Friend WithEvents tokenSupport As RibbonButton
    Friend WithEvents btnSabtBarnamehWord As RibbonMenuItem
    Friend WithEvents btnBarnameMasrafi As RibbonMenuItem
    Friend WithEvents btnTozihatBarname As RibbonMenuItem
    Friend WithEvents btnprintsetting As RibbonMenuItem
    Friend WithEvents btnSettingCopyBarnameh As RibbonMenuItem
    Friend WithEvents btnPishfarzha As RibbonMenuItem
    Friend WithEvents TarifBime As RibbonMenuItem
    Friend WithEvents btnInsuranceCompany As RibbonMenuItem
    Friend WithEvents btntarefeKeraye As RibbonMenuItem
    Friend WithEvents tarefeKeraye2 As RibbonMenuItem
    Friend WithEvents btnPackage As RibbonMenuItem
    Friend WithEvents btnKala As RibbonMenuItem
    Friend WithEvents btnVasileName As RibbonMenuItem
    Friend WithEvents btnBargir As RibbonMenuItem
    Friend WithEvents btnNumberingCities As RibbonMenuItem
    Friend WithEvents btnAnbarKind As RibbonMenuItem
    Friend WithEvents btnTabdilEmail As RibbonMenuItem
    Friend WithEvents btnElanBar As RibbonMenuItem
    Friend WithEvents btnNameAzadShode As RibbonMenuItem
    Friend WithEvents btnCityFoolad As RibbonMenuItem
    Friend WithEvents btnKalaFoolad As RibbonMenuItem
    Friend WithEvents btnMekanizm As RibbonMenuItem
    Friend WithEvents btnNoghat As RibbonMenuItem
    Friend WithEvents btnreceive_send As RibbonButton
    Friend WithEvents btndriver As RibbonButton
    Friend WithEvents btnVasileHaml As RibbonButton
    Friend WithEvents BtnSefaresh As RibbonButton
    Friend WithEvents BtnHavale As RibbonButton
    Friend WithEvents BtnSetBarname2pooyesh As RibbonButton
    Friend WithEvents BtnSodoorBarnameh As RibbonButton
    Friend WithEvents BtnListBarnameh As RibbonButton
    Friend WithEvents BtnCopyBarnameh As RibbonButton
    Friend WithEvents BtnListHavale As RibbonButton
    Friend WithEvents BtnBarnameAutomatic As RibbonButton
    Friend WithEvents BtnHesabdariBarname As RibbonButton
    Friend WithEvents BtnRemoveDasteBarnameh As RibbonButton
    Friend WithEvents BtnBarnamehPooyesh As RibbonButton
    Friend WithEvents Btnnobatdehi_elambar As RibbonButton
    Friend WithEvents BtnPrintModirFani As RibbonApplicationMenuItem
    Friend WithEvents btnControlAjza As RibbonApplicationMenuItem
    Friend WithEvents btnSoorathesab As RibbonButton
    Friend WithEvents btnHavaleBargiri As RibbonApplicationMenuItem
    Friend WithEvents btnPrintZob As RibbonApplicationMenuItem
    Friend WithEvents btnPrintFoolad As RibbonApplicationMenuItem
    Friend WithEvents btnPrintRasmi As RibbonApplicationMenuItem
    Friend WithEvents btnPrintSystem As RibbonApplicationMenuItem
    Friend WithEvents btnPrintBatele As RibbonButton
    Friend WithEvents btnListBime As RibbonButton
    Friend WithEvents btnKholaseMalli As RibbonButton
    Friend WithEvents btnkarkerd As RibbonButton
    Friend WithEvents btnPrintBrisano As RibbonButton
    Friend WithEvents btnMandegiriSefareshHavale As RibbonButton
    Friend WithEvents btnkholasemalivazni As RibbonButton
    Friend WithEvents btnDriverYekMasir As RibbonButton
    Friend WithEvents btnDaste_systemi As RibbonApplicationMenuItem
    Friend WithEvents btnDaste_MohrModirFani As RibbonApplicationMenuItem
    Friend WithEvents btnDaste_MoayeneFani As RibbonApplicationMenuItem
    Friend WithEvents btnFileSazman As RibbonButton
    Friend WithEvents btnFileKanoon As RibbonButton
    Friend WithEvents BtnestelamDriver As RibbonButton
    Friend WithEvents btnestelamnavgan As RibbonButton
    Friend WithEvents BtnestelamDriver_day As RibbonButton
    Friend WithEvents Btnestelamnavgan_day As RibbonButton
    Friend WithEvents BtnestelamDriver10_day As RibbonButton
    Friend WithEvents Btnestelamnavgan10_day As RibbonButton
    Friend WithEvents Btnvalidation_identify As RibbonButton
    Friend WithEvents BtnFish_Sazman As RibbonButton
    Friend WithEvents BtnRetrievalBarnameh As RibbonButton
    Friend WithEvents BtnZamanServer As RibbonButton
    Friend WithEvents btnAnyDesk As RibbonButton
    Friend WithEvents btnSupremo As RibbonButton
    Friend WithEvents btnTeamViewer As RibbonButton
    Friend WithEvents BtnBale1 As RibbonApplicationMenuItem
    Friend WithEvents BtnBale2 As RibbonApplicationMenuItem
    Friend WithEvents BtnBale3 As RibbonApplicationMenuItem
    Friend WithEvents BtnBale4 As RibbonApplicationMenuItem
    Friend WithEvents BtnBale5 As RibbonApplicationMenuItem
    Friend WithEvents btnHelp As RibbonButton
    Friend WithEvents btnDorsan As RibbonButton
    Friend WithEvents btnTajmi As RibbonButton
    Friend WithEvents taghvim As Arash.PersianDateControls.PersianCalendar
    Friend WithEvents lbluser As System.Windows.Controls.Label
    Friend WithEvents lbldate As System.Windows.Controls.Label
    Friend WithEvents lbltime As System.Windows.Controls.Label
    Friend WithEvents lblActiceDate As System.Windows.Controls.Label
    Friend WithEvents lblActiceDateBime As System.Windows.Controls.Label
    Friend WithEvents BtnTokenShow As System.Windows.Controls.Button
    Friend WithEvents lblActiceDateToken As System.Windows.Controls.Label
    Friend WithEvents lblActiveMovadian As System.Windows.Controls.Label
    Friend WithEvents lblActiveMobile As System.Windows.Controls.Label
    Friend WithEvents validateday As System.Windows.Controls.TextBlock
    Friend WithEvents leftbutton As System.Windows.Controls.StackPanel
    Friend WithEvents btnEstelamOnline_L As System.Windows.Controls.Button
    Friend WithEvents btnEstelamNavgan_L As System.Windows.Controls.Button
    Friend WithEvents btnDriverToday_L As System.Windows.Controls.Button
    Friend WithEvents btnNavganToday_L As System.Windows.Controls.Button
    Friend WithEvents btnDriver10Day_L As System.Windows.Controls.Button
    Friend WithEvents btnNavgan10Day_L As System.Windows.Controls.Button
    Friend WithEvents btnEtebarSanji_L As System.Windows.Controls.Button
    Friend WithEvents btnEtebarSanjiOnline_L As System.Windows.Controls.Button
    Friend WithEvents btnRefreshTime As System.Windows.Controls.Button
    Friend WithEvents btnstaus_cpmpany As System.Windows.Controls.Button
    Friend WithEvents btnTokenRefresh As System.Windows.Controls.Button
    Friend WithEvents btnradtaeid As System.Windows.Controls.Button
    Friend WithEvents Btnbazargah As System.Windows.Controls.Button
    Friend WithEvents ImgBazargah As System.Windows.Controls.Image
    Friend WithEvents rightPic As System.Windows.Controls.StackPanel
    Friend WithEvents BtnContact As System.Windows.Controls.Button
    Friend WithEvents btnebar1 As System.Windows.Controls.Button
    Friend WithEvents btnDownGridCalculate As System.Windows.Controls.Button
    Friend WithEvents btnChangeDateTime As System.Windows.Controls.Button
    Friend WithEvents btnChangeNetwork As System.Windows.Controls.Button
    Friend WithEvents lblCodeSazman As System.Windows.Controls.Label
    Friend WithEvents lblNameCompany As System.Windows.Controls.Label
    Friend WithEvents lblNoskhefeli As System.Windows.Controls.Label
    Friend WithEvents lblTedadServer As System.Windows.Controls.Label
    Friend WithEvents lblTedadClient As System.Windows.Controls.Label
    Friend WithEvents btnsms As System.Windows.Controls.Button
    Friend WithEvents btnMovadianEbtal As System.Windows.Controls.Button
    Friend WithEvents btnMovadian As System.Windows.Controls.Button
    ''' <summary>
    ''' This is the WPF WebBrowser control, not a WebView2 control, even though the WebView2
    ''' namespaces are imported above.
    ''' </summary>
    Friend WithEvents web As System.Windows.Controls.WebBrowser
    Friend WithEvents rightcompany As System.Windows.Controls.StackPanel
    Friend WithEvents GridCalculate As System.Windows.Controls.WrapPanel
    Friend WithEvents lblHazineSemahe As System.Windows.Controls.Label
    Friend WithEvents lblBedehkari As System.Windows.Controls.Label
    Friend WithEvents lblBestankari As System.Windows.Controls.Label
    Friend WithEvents lblGhabelPardakht As System.Windows.Controls.Label
    Friend WithEvents imgLoading As System.Windows.Controls.Image
    Friend WithEvents imgLoadingSupport As System.Windows.Controls.Image
    Friend WithEvents imgLoadingsms As System.Windows.Controls.Image
    Friend WithEvents IMGlOADING_Plase As System.Windows.Controls.Image
    Friend WithEvents BtnbazargahTemp As System.Windows.Controls.Button
    Friend WithEvents imgLoading_Copy As System.Windows.Controls.Image
    ''' <summary>
    ''' Like the controls above, this Border is reached through its field. Code that hides or shows
    ''' it must run on the UI thread, as with every WPF element.
    ''' </summary>
    Friend WithEvents etmamcharje As System.Windows.Controls.Border
    Friend WithEvents lblzamanbaghimandecharje As System.Windows.Controls.Label
    Friend WithEvents btntaeed As System.Windows.Controls.Button
#End Region

End Class
