Imports System.Data.Entity
Imports System.Threading
Imports System.Windows.Threading
Imports MhClassLib.MhClass
Imports MhClassLib.Specific_funcMH
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components.TextFormats
Imports Stimulsoft.Report.Zones
Imports Xceed.Wpf.Toolkit.Core.Input
Imports Xceed.Wpf.Toolkit.Primitives
Imports Image = System.Windows.Controls.Image
Imports System.Data.SqlClient
Imports System.Net.Http

Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' Nothing assigns this context in this part of the class, so it stays Nothing until some other
    ''' member creates it. Any query through it before then throws a NullReferenceException.
    ''' </summary>
    Private dbCtx As QuateZaEntities
    ''' <summary>
    ''' Also Nothing until assigned. Class-level Dim fields are Private in Visual Basic.
    ''' </summary>
    Dim num2text As JntNum2Text.Num2Text
    ''' <summary>
    ''' Starts at 0, not 1. Page arithmetic that assumes the first page is 1 must set it first.
    ''' </summary>
    Dim CurrentPage As Integer
    ''' <summary>
    ''' A DispatcherTimer raises Tick on the dispatcher of the thread that created it. Handlers can
    ''' touch the window's controls without Invoke, but a long handler freezes the window.
    ''' </summary>
    Dim timer As DispatcherTimer
    ''' <summary>
    ''' These four strings start as Nothing, not as empty text.
    ''' </summary>
    Dim onlinefincodeReq As String
    Dim onlinedateReq As String
    Dim onlinebargirandeReq As String
    Dim onlineciitymaghsadReq As String
    ''' <summary>
    ''' Starts at 0 and has no upper bound here. Adding past Integer.MaxValue throws
    ''' OverflowException, because Visual Basic checks integer overflow by default.
    ''' </summary>
    Dim counterValue As Integer
    ''' <summary>
    ''' Nothing until a waybill is picked. Reading its members first throws.
    ''' </summary>
    Dim _barnameh As Barnameh
    ''' <summary>
    ''' These three flags start as False every time a new window is created. They do not carry over
    ''' between windows.
    ''' </summary>
    Dim firstDateSearch As Boolean
    Dim firstDateSearch1 As Boolean
    Dim firstsaatSearch As Boolean
    ''' <summary>
    ''' Starts as Nothing. Check for Nothing before sending it anywhere.
    ''' </summary>
    Dim systemToken As String
    ''' <summary>
    ''' Starts as False.
    ''' </summary>
    Dim flagedarje As Boolean
    ''' <summary>
    ''' Holds free text, so comparisons against it are case-sensitive under the default Option
    ''' Compare Binary.
    ''' </summary>
    Dim btnState As String

    ''' <summary>
    ''' WithEvents makes Handles clauses bind to whatever object this field holds. Assigning another
    ''' control moves those handlers to it, and setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents busyIndicator As Xceed.Wpf.Toolkit.BusyIndicator
    Friend WithEvents btnAbort As System.Windows.Controls.Button
    Friend WithEvents Countertxt As System.Windows.Controls.Label
    ''' <summary>
    ''' The date pickers come from the WPF Toolkit, while the time pickers at 45 and 47 come from
    ''' Xceed. Each date is held apart from its time, so a range needs both controls of each pair.
    ''' </summary>
    Friend WithEvents txtTarikhAz As Microsoft.Windows.Controls.DatePicker
    ''' <summary>
    ''' The Xceed TimePicker value is a nullable DateTime. Code reading it must handle an empty
    ''' picker.
    ''' </summary>
    Friend WithEvents txtSaatAz As Xceed.Wpf.Toolkit.TimePicker
    Friend WithEvents txtTarikhTa As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtSaatTa As Xceed.Wpf.Toolkit.TimePicker
    ''' <summary>
    ''' WPF CheckBox.IsChecked is a nullable Boolean. Treat Nothing separately from False when
    ''' reading these filters.
    ''' </summary>
    Friend WithEvents Ch_bedooneShomare As System.Windows.Controls.CheckBox
    Friend WithEvents Ch_OnlineShodeDarSazman As System.Windows.Controls.CheckBox
    Friend WithEvents CH_SabtMovaghat As System.Windows.Controls.CheckBox
    Friend WithEvents Ch_OnlinePooyesh As System.Windows.Controls.CheckBox
    Friend WithEvents Ch_OnlineMovadian As System.Windows.Controls.CheckBox
    Friend WithEvents BtnFilter As System.Windows.Controls.Button
    Friend WithEvents borderasli As System.Windows.Controls.Border
    Friend WithEvents txtRadif As System.Windows.Controls.TextBox
    Friend WithEvents txtShomareBarname As System.Windows.Controls.TextBox
    Friend WithEvents txtNameKala As System.Windows.Controls.TextBox
    Friend WithEvents txtNameKalaFari As System.Windows.Controls.TextBox
    Friend WithEvents txtcitysend As System.Windows.Controls.TextBox
    Friend WithEvents txtsendfamily As System.Windows.Controls.TextBox
    Friend WithEvents txtsendname As System.Windows.Controls.TextBox
    Friend WithEvents txtgirandecity As System.Windows.Controls.TextBox
    Friend WithEvents txtcitymaghsad As System.Windows.Controls.TextBox
    Friend WithEvents txtgirandenahai As System.Windows.Controls.TextBox
    Friend WithEvents txtdriverfamily As System.Windows.Controls.TextBox
    Friend WithEvents txtdrivername As System.Windows.Controls.TextBox
    Friend WithEvents txtcodemelliranande As System.Windows.Controls.TextBox
    Friend WithEvents txtpelak As System.Windows.Controls.TextBox
    Friend WithEvents txtnamebargir As System.Windows.Controls.TextBox
    Friend WithEvents txthooshmandvasile As System.Windows.Controls.TextBox
    Friend WithEvents txtsahamdar As System.Windows.Controls.TextBox
    Friend WithEvents txtFoolad As System.Windows.Controls.TextBox
    Friend WithEvents txtghabzBaskool As System.Windows.Controls.TextBox
    Friend WithEvents txtshenasesender As System.Windows.Controls.TextBox
    Friend WithEvents txtshenasegirande As System.Windows.Controls.TextBox
    Friend WithEvents txtdrivermob As System.Windows.Controls.TextBox
    Friend WithEvents txttokenserch As System.Windows.Controls.TextBox
    ''' <summary>
    ''' All grid columns and the context menu below act on whatever row this grid has selected.
    ''' </summary>
    Friend WithEvents datagrid As System.Windows.Controls.DataGrid
    ''' <summary>
    ''' These menu items are fields of their own, so each can have its own Handles clause. Removing
    ''' one from the markup breaks that binding.
    ''' </summary>
    Friend WithEvents MenuRight As System.Windows.Controls.ContextMenu
    Friend WithEvents PrintBarnamehA5 As System.Windows.Controls.MenuItem
    Friend WithEvents PrintDigital As System.Windows.Controls.MenuItem
    Friend WithEvents PrinthavaleZob As System.Windows.Controls.MenuItem
    Friend WithEvents PrinthavalefooladNew As System.Windows.Controls.MenuItem
    Friend WithEvents Printhavaleanbar As System.Windows.Controls.MenuItem
    Friend WithEvents PrintModirfani As System.Windows.Controls.MenuItem
    Friend WithEvents copybarnameh As System.Windows.Controls.MenuItem
    Friend WithEvents EbtalBarnameh As System.Windows.Controls.MenuItem
    Friend WithEvents RemoveBarnameh As System.Windows.Controls.MenuItem
    Friend WithEvents ReturnBarnameh As System.Windows.Controls.MenuItem
    Friend WithEvents sendsmsbtn As System.Windows.Controls.MenuItem
    Friend WithEvents sendemail As System.Windows.Controls.MenuItem
    Friend WithEvents sendelambar As System.Windows.Controls.MenuItem
    Friend WithEvents VaziatSafat As System.Windows.Controls.MenuItem
    Friend WithEvents movadianSend As System.Windows.Controls.MenuItem
    Friend WithEvents sabtnahai As System.Windows.Controls.MenuItem
    Friend WithEvents SazmanSG As System.Windows.Controls.MenuItem
    Friend WithEvents SabtNahaiAndEbtalBarnameh As System.Windows.Controls.MenuItem
    Friend WithEvents btntarazfoolad As System.Windows.Controls.MenuItem
    Friend WithEvents txtsender As System.Windows.Controls.TextBox
    Friend WithEvents txtelsender As System.Windows.Controls.TextBox
    Friend WithEvents txtmobilesender As System.Windows.Controls.TextBox
    Friend WithEvents txtmellisender As System.Windows.Controls.TextBox
    Friend WithEvents txtcodepostisender As System.Windows.Controls.TextBox
    Friend WithEvents txtadresssender As System.Windows.Controls.TextBox
    Friend WithEvents txtgirande As System.Windows.Controls.TextBox
    Friend WithEvents txttelgirande As System.Windows.Controls.TextBox
    Friend WithEvents txtmobilegirande As System.Windows.Controls.TextBox
    Friend WithEvents txtcodemelligirande As System.Windows.Controls.TextBox
    Friend WithEvents txtcodepostigirande As System.Windows.Controls.TextBox
    Friend WithEvents txtadressgirande As System.Windows.Controls.TextBox
    Friend WithEvents txtdriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtcodemellidriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtgavahinamedriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtmobiledriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtdriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtcodemellidriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtgavahinamedriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtmobiledriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtshabadriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtvasile As System.Windows.Controls.TextBox
    Friend WithEvents txthooshmandvasilebarnameh As System.Windows.Controls.TextBox
    Friend WithEvents txtbargirvasile As System.Windows.Controls.TextBox
    Friend WithEvents txtpelakvasile As System.Windows.Controls.TextBox
    Friend WithEvents txtserialvasile As System.Windows.Controls.TextBox
    Friend WithEvents txtonlinehavale As System.Windows.Controls.TextBox
    Friend WithEvents txtonlinebarname As System.Windows.Controls.TextBox
    Friend WithEvents txtkalaasli As System.Windows.Controls.TextBox
    Friend WithEvents txtkalafari As System.Windows.Controls.TextBox
    Friend WithEvents txtvaznavalie As System.Windows.Controls.TextBox
    Friend WithEvents txtvaznnahai As System.Windows.Controls.TextBox
    Friend WithEvents ch_nahaishode As System.Windows.Controls.CheckBox
    Friend WithEvents txtradifbarbari As System.Windows.Controls.TextBox
    Friend WithEvents txtkerayepaye As System.Windows.Controls.TextBox
    Friend WithEvents txtkolkeraye As System.Windows.Controls.TextBox
    Friend WithEvents txtdarsadkomision As System.Windows.Controls.TextBox
    Friend WithEvents txtkomision As System.Windows.Controls.TextBox
    Friend WithEvents txtmaliatkomision As System.Windows.Controls.TextBox
    Friend WithEvents txtarzeshkala As System.Windows.Controls.TextBox
    Friend WithEvents txtkolmablaghbime As System.Windows.Controls.TextBox
    Friend WithEvents txtmaliatbime As System.Windows.Controls.TextBox
    Friend WithEvents txtcodekarbar As System.Windows.Controls.TextBox
    Friend WithEvents txtnamekarbar As System.Windows.Controls.TextBox
    Friend WithEvents txtsahamdarbarname As System.Windows.Controls.TextBox
    Friend WithEvents txtpishkeraye As System.Windows.Controls.TextBox
    Friend WithEvents txttarikhbaskool As System.Windows.Controls.TextBox
    Friend WithEvents btnDarjSahamdar As System.Windows.Controls.Button
    Friend WithEvents btnDeleteSahamdar As System.Windows.Controls.Button
    Friend WithEvents btnUpdateKala As System.Windows.Controls.Button
    Friend WithEvents btnEmalVazn As System.Windows.Controls.Button
    Friend WithEvents txtshomarebaskool As System.Windows.Controls.TextBox
    Friend WithEvents txtLazemAldaryaft As System.Windows.Controls.TextBox
    Friend WithEvents txtDaryaftshode As System.Windows.Controls.TextBox
    Friend WithEvents txtBedehiRanande As System.Windows.Controls.TextBox
    Friend WithEvents btnEmalVazn_Copy As System.Windows.Controls.Button
    Friend WithEvents txtonlinePooyesh As System.Windows.Controls.TextBox
    Friend WithEvents btnChangeSazman As System.Windows.Controls.Button
    Friend WithEvents txtBargiri As System.Windows.Controls.TextBox
    Friend WithEvents txtBaskool As System.Windows.Controls.TextBox
    Friend WithEvents txtTakhlie As System.Windows.Controls.TextBox
    Friend WithEvents txtnamebank As System.Windows.Controls.TextBox
    Friend WithEvents txttoken As System.Windows.Controls.TextBox
    Friend WithEvents txtmovadian As System.Windows.Controls.TextBox
    Friend WithEvents txtmovadianEbtal As System.Windows.Controls.TextBox
    ''' <summary>
    ''' This is a Grid panel, not a window. Showing or hiding it means changing its Visibility.
    ''' </summary>
    Friend WithEvents SelectKala As System.Windows.Controls.Grid
    Friend WithEvents GridkalaSelect As System.Windows.Controls.DataGrid
    Friend WithEvents GridGirandeSelect As System.Windows.Controls.DataGrid
    ''' <summary>
    ''' An Image has no Click event. Closing must hang off mouse events such as MouseLeftButtonUp.
    ''' </summary>
    Friend WithEvents btnClosekala As System.Windows.Controls.Image
    Friend WithEvents lblSubject_Copy As System.Windows.Controls.Label
    Friend WithEvents lbltozih As System.Windows.Controls.Label
    Friend WithEvents lblBarnameh As System.Windows.Controls.Label
    Friend WithEvents lblTitle As System.Windows.Controls.Label
    ''' <summary>
    ''' This is a Border that holds the counter labels below. It is not the counterValue number at
    ''' 32.
    ''' </summary>
    Friend WithEvents counter As System.Windows.Controls.Border
    Friend WithEvents lblCounter As System.Windows.Controls.Label
    Friend WithEvents lblCounterTa As System.Windows.Controls.Label
    Friend WithEvents lblCounterBarnameh As System.Windows.Controls.Label
    Friend WithEvents lblCounterdetail As System.Windows.Controls.Label
    Friend WithEvents btnEbtalTaid As System.Windows.Controls.Button
    Friend WithEvents btnEbtalCancel As System.Windows.Controls.Button
    ''' <summary>
    ''' These two are plain images. Whether they appear depends only on their Visibility.
    ''' </summary>
    Friend WithEvents IMGlOADING As System.Windows.Controls.Image
    Friend WithEvents IMGlOADING1 As System.Windows.Controls.Image
End Class
