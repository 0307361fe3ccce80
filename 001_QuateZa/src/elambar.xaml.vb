' A WPF window that keeps its own entity context and shares a set of string fields across the
' whole program.
Imports System.Net.NetworkInformation
Imports System.Windows
Imports System.Windows.Controls


Partial Public Class elambar
    Inherits System.Windows.Window

    Dim DB As New QuateZaEntities

    ''' <summary>
    ''' Both fields start as Nothing and must be assigned before use.
    ''' </summary>
    Private _dataTable As DataTable = Nothing
    Private _dataView As DataView = Nothing


    Private _isInitialized As Boolean

    ''' <summary>
    ''' These fields are Shared, so every window instance reads and writes the same values, and each
    ''' starts as an empty string rather than Nothing.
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
    ''' InitializeComponent loads the window's XAML, so its controls exist only after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
