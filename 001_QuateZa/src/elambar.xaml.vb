Imports System.Net.NetworkInformation
Imports System.Windows
Imports System.Windows.Controls


Partial Public Class elambar
    Inherits System.Windows.Window

    ''' <summary>
    ''' One entity context per window, created with the window and kept for its whole lifetime.
    ''' </summary>
    Dim DB As New QuateZaEntities

    ''' <summary>
    ''' Stays Nothing until data is loaded, so check for Nothing before use.
    ''' </summary>
    Private _dataTable As DataTable = Nothing
    Private _dataView As DataView = Nothing

    Friend WithEvents busyIndicator As Xceed.Wpf.Toolkit.BusyIndicator
    Friend WithEvents btnAbort As System.Windows.Controls.Button
    Friend WithEvents txtTarikhAz As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtTarikhTa As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents BtnFilter As System.Windows.Controls.Button
    Friend WithEvents BtnPrint As System.Windows.Controls.Button
    Friend WithEvents Counter As System.Windows.Controls.Label
    Friend WithEvents txtcodemelli As System.Windows.Controls.TextBox
    Friend WithEvents txthooshmandnavgan As System.Windows.Controls.TextBox
    Friend WithEvents Ch_1 As System.Windows.Controls.RadioButton
    Friend WithEvents Ch_2 As System.Windows.Controls.RadioButton
    Friend WithEvents Ch_3 As System.Windows.Controls.RadioButton
    Friend WithEvents Ch_4 As System.Windows.Controls.RadioButton
    Friend WithEvents borderasli As System.Windows.Controls.Border
    Friend WithEvents txtTarikhSanad As System.Windows.Controls.TextBox
    Friend WithEvents datagrid As System.Windows.Controls.DataGrid
    Friend WithEvents lblTitle As System.Windows.Controls.Label
    Friend WithEvents IMGlOADING As System.Windows.Controls.Image

    Private _isInitialized As Boolean

    ''' <summary>
    ''' Shared fields keep one copy per process, so they outlive this window and another elambar
    ''' instance overwrites them. They start as empty strings rather than Nothing.
    ''' </summary>
    Public Shared licenseNr As String = ""
    Public Shared driverInfo_nationalCode As String = ""
    Public Shared vehicleInfo_smartCard As String = ""
    Public Shared orderInfo_goodsInfo_code As String = ""
    Public Shared orderInfo_goodsCost As String = ""
    Public Shared orderInfo_senderAddress_cityCode As String = ""
    Public Shared orderInfo_receiverAddress_cityCode As String = ""
    Public Shared orderInfo_senderAddress_CityName As String = ""
    Public Shared orderInfo_receiverAddress_CityName As String = ""
    Public Shared driver2NationalCode As String = ""
    Public Shared weightKala As String = ""
    Public Shared status As String = ""
    Public Shared NoveKol As String = ""

    ''' <summary>
    ''' The XAML controls are Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
