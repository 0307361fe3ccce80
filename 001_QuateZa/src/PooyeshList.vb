Imports System.Net.Http
Imports System.Windows
Imports System.Windows.Controls

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated>
Partial Public Class PooyeshList
    Inherits Window

    ''' <summary>
    ''' Starts as Nothing, so any member that queries or saves through it needs it assigned first.
    ''' </summary>
    Private db As QuateZaEntities
    Dim tozih As JntNum2Text.Num2Text
    Dim yearCode As Integer

    ''' <summary>
    ''' A DispatcherTimer raises Tick on the UI thread, so its handler can update the controls below
    ''' directly, but long work there freezes the window.
    ''' </summary>
    Private stateTimer As System.Windows.Threading.DispatcherTimer

    ''' <summary>
    ''' These String fields start as Nothing, not an empty string. VB's = operator treats Nothing as
    ''' equal to "", but calling a method such as Length or Trim on them throws.
    ''' </summary>
    Dim Noe As String
    Dim NoeTarikh As String
    Dim TarikhNoe As Integer
    ''' <summary>
    ''' Stays Nothing until something assigns it, so code that reads it must check for Nothing.
    ''' </summary>
    Dim currentBarnameh As Barnameh
    Dim SelectType As String
    Dim Selectradif As String
    Dim Selectserial As String

    ''' <summary>
    ''' These flags start as False.
    ''' </summary>
    Dim radioamani As Boolean
    Dim radioBastankar As Boolean
    Dim ch_mostaajel As Boolean

    ''' <summary>
    ''' With WithEvents, assigning a new instance to one of these fields moves any Handles-clause
    ''' handlers onto that instance. Setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents busyIndicator As Xceed.Wpf.Toolkit.BusyIndicator
    Friend WithEvents btnAbort As Button
    Friend WithEvents Countertxt As Label
    ''' <summary>
    ''' This is the WPF Toolkit DatePicker, not System.Windows.Controls.DatePicker. The full name is
    ''' needed because the imported namespace also has a DatePicker type.
    ''' </summary>
    Friend WithEvents txtTarikhAz As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtSaatAz As Xceed.Wpf.Toolkit.TimePicker
    Friend WithEvents txtTarikhTa As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtSaatTa As Xceed.Wpf.Toolkit.TimePicker
    Friend WithEvents Ch_bedooneShomare As CheckBox
    Friend WithEvents CH_SabtMovaghat As CheckBox
    Friend WithEvents CH_Kamel As CheckBox
    Friend WithEvents CH_Naghes As CheckBox
    Friend WithEvents Ch_OnlinePooyesh As CheckBox
    Friend WithEvents BtnFilter As Button
    Friend WithEvents borderasli As Border
    Friend WithEvents txtID As TextBox
    Friend WithEvents txtShomareBarname As TextBox
    Friend WithEvents txtSerialBarnameh As TextBox
    Friend WithEvents txtRadifBarbariSearch As TextBox
    Friend WithEvents txtSharhKala As TextBox
    Friend WithEvents txtVaznAvalieS As TextBox
    Friend WithEvents txtVaznNahaiS As TextBox
    Friend WithEvents txtShomareSefaresh As TextBox
    Friend WithEvents txtRadifSefaresh As TextBox
    Friend WithEvents txtShomareHavaleZob As TextBox
    Friend WithEvents txtShomareDastoorMalek As TextBox
    Friend WithEvents txtShomareHavaleMalek As TextBox
    Friend WithEvents txtShomareGhabzBaskool As TextBox
    Friend WithEvents txtTarikhGhabzBaskool As TextBox
    Friend WithEvents txtCodeRahgiriOnlinePooyesh As TextBox
    ''' <summary>
    ''' The window has three DataGrid fields, so code that reads a selection must name the right
    ''' grid.
    ''' </summary>
    Friend WithEvents datagrid As DataGrid
    Friend WithEvents MenuRight As ContextMenu
    Friend WithEvents SendPooyesh As MenuItem
    Friend WithEvents txtsender As TextBox
    Friend WithEvents txtelsender As TextBox
    Friend WithEvents txtmobilesender As TextBox
    Friend WithEvents txtmellisender As TextBox
    Friend WithEvents txtcodepostisender As TextBox
    Friend WithEvents txtadresssender As TextBox
    Friend WithEvents txtgirande As TextBox
    Friend WithEvents txttelgirande As TextBox
    Friend WithEvents txtmobilegirande As TextBox
    Friend WithEvents txtcodemelligirande As TextBox
    Friend WithEvents txtcodepostigirande As TextBox
    Friend WithEvents txtadressgirande As TextBox
    Friend WithEvents txtdriver1 As TextBox
    Friend WithEvents txthooshmanddriver1 As TextBox
    Friend WithEvents txtgavahinamedriver1 As TextBox
    Friend WithEvents txtmobiledriver1 As TextBox
    Friend WithEvents txtdriver2 As TextBox
    Friend WithEvents txthooshmandriver2 As TextBox
    Friend WithEvents txtgavahinamedriver2 As TextBox
    Friend WithEvents txtmobiledriver2 As TextBox
    Friend WithEvents txtvasile As TextBox
    Friend WithEvents txthooshmandvasilebarnameh As TextBox
    Friend WithEvents txtbargirvasile As TextBox
    Friend WithEvents txtpelakvasile As TextBox
    Friend WithEvents txtserialvasile As TextBox
    Friend WithEvents txtonlinehavale As TextBox
    Friend WithEvents txtonlinebarname As TextBox
    Friend WithEvents txtonlinebime As TextBox
    Friend WithEvents txtkalaasli As TextBox
    Friend WithEvents txtkalafari As TextBox
    Friend WithEvents txtvaznavalie As TextBox
    Friend WithEvents txtvaznnahai As TextBox
    Friend WithEvents ch_nahaishode As CheckBox
    Friend WithEvents txtradifbarbari As TextBox
    Friend WithEvents txtkerayepaye As TextBox
    Friend WithEvents txtkolkeraye As TextBox
    Friend WithEvents txtdarsadkomision As TextBox
    Friend WithEvents txtkomision As TextBox
    Friend WithEvents txtmaliatkomision As TextBox
    Friend WithEvents txtarzeshkala As TextBox
    Friend WithEvents txtkolmablaghbime As TextBox
    Friend WithEvents txtmaliatbime As TextBox
    Friend WithEvents txtcodekarbar As TextBox
    Friend WithEvents txtnamekarbar As TextBox
    Friend WithEvents txtsahamdarbarname As TextBox
    Friend WithEvents txtpishkeraye As TextBox
    Friend WithEvents txttarikhbaskool As TextBox
    Friend WithEvents btnDarjSahamdar As Button
    Friend WithEvents btnDeleteSahamdar As Button
    Friend WithEvents btnUpdateKala As Button
    Friend WithEvents btnEmalVazn As Button
    Friend WithEvents txtshomarebaskool As TextBox
    Friend WithEvents txtLazemAldaryaft As TextBox
    Friend WithEvents txtDaryaftshode As TextBox
    Friend WithEvents txtBedehiRanande As TextBox
    Friend WithEvents btnEmalVazn_Copy As Button
    Friend WithEvents txtonlinePooyesh As TextBox
    Friend WithEvents btnChangeSazman As Button
    Friend WithEvents txtBargiri As TextBox
    Friend WithEvents txtBaskool As TextBox
    Friend WithEvents txtTakhlie As TextBox
    Friend WithEvents btnReciveMalek As Button
    Friend WithEvents SelectKala As Grid
    Friend WithEvents GridkalaSelect As DataGrid
    Friend WithEvents GridGirandeSelect As DataGrid
    Friend WithEvents btnClosekala As Image
    Friend WithEvents lblSubject_Copy As Label
    Friend WithEvents lbltozih As Label
    Friend WithEvents lblBarnameh As Label
    Friend WithEvents lblTitle As Label
    Friend WithEvents counter As Border
    Friend WithEvents lblCounter As Label
    Friend WithEvents lblCounterBarnameh As Label
    Friend WithEvents btnEbtalTaid As Button
    Friend WithEvents btnEbtalCancel As Button
    Friend WithEvents IMGlOADING As Image
    Friend WithEvents IMGlOADING1 As Image
End Class
