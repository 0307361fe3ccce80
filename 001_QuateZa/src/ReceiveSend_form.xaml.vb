Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.ComTypes
Imports System.Windows
Imports Newtonsoft.Json
Imports TextBlock = System.Windows.Controls.TextBlock

Partial Public Class ReceiveSend_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Each dialog instance creates its own data context, which lives as long as the window.
    ''' </summary>
    Dim context As New QuateZaEntities
    Private id As Long
    ''' <summary>
    ''' NameM and IdM are Shared, so every instance of this dialog reads and writes one pair of
    ''' values. They stay set after the window closes and carry over into the next instance.
    ''' </summary>
    Public Shared NameM As String
    Public Shared IdM As String
    Private moredyaftraving As Boolean = False
    Private moredyaftradmin As Boolean = False
    Private moredyaft_rightclick As Boolean = False
    Friend WithEvents DataGrid As System.Windows.Controls.DataGrid
    Friend WithEvents MenuRight As System.Windows.Controls.ContextMenu
    Friend WithEvents EstelamCodeMelli1 As System.Windows.Controls.MenuItem
    Friend WithEvents EstelamCodePosti1 As System.Windows.Controls.MenuItem
    Friend WithEvents MoveSender As System.Windows.Controls.MenuItem
    Friend WithEvents MoveGirande As System.Windows.Controls.MenuItem
    Friend WithEvents virayesh_rightclick As System.Windows.Controls.MenuItem
    Friend WithEvents btnDarj As System.Windows.Controls.Button
    Friend WithEvents btnUpdate As System.Windows.Controls.Button
    Friend WithEvents btnDelete As System.Windows.Controls.Button
    Friend WithEvents griddarj As System.Windows.Controls.Grid
    Friend WithEvents txtCodeEkhtesasi As System.Windows.Controls.TextBox
    Friend WithEvents txtCodeEghtesadi As System.Windows.Controls.TextBox
    Friend WithEvents btnbstan As System.Windows.Controls.Button
    Friend WithEvents btn As System.Windows.Controls.Button
    Friend WithEvents txtName As System.Windows.Controls.TextBox
    Friend WithEvents txtFamily As System.Windows.Controls.TextBox
    Friend WithEvents txtCodeMS As System.Windows.Controls.TextBox
    Friend WithEvents txtcity As System.Windows.Controls.TextBox
    Friend WithEvents btnCity As System.Windows.Controls.Button
    Friend WithEvents txtCodePosti As System.Windows.Controls.TextBox
    Friend WithEvents btnCodeposti As System.Windows.Controls.Button
    Friend WithEvents txtCodeAnbar As System.Windows.Controls.TextBox
    Friend WithEvents txtAddress As System.Windows.Controls.TextBox
    Friend WithEvents txtCodeTel As System.Windows.Controls.TextBox
    Friend WithEvents txtTel As System.Windows.Controls.TextBox
    Friend WithEvents txtMobile As System.Windows.Controls.TextBox
    Friend WithEvents txtsubcity As System.Windows.Controls.TextBox
    Friend WithEvents btnCodeMelli As System.Windows.Controls.Button
    Friend WithEvents txtnameSazmani As System.Windows.Controls.TextBox
    Friend WithEvents txtfamilysazmani As System.Windows.Controls.TextBox
    Friend WithEvents txtadress_sazmani As System.Windows.Controls.TextBox
    Friend WithEvents btnEstelam As System.Windows.Controls.Button
    Friend WithEvents txtemail As System.Windows.Controls.TextBox
    Friend WithEvents txtenzebati As System.Windows.Controls.TextBox
    Friend WithEvents txttarikhtavalod As System.Windows.Controls.TextBox
    Friend WithEvents txtcodemellimodiramel As System.Windows.Controls.TextBox
    Friend WithEvents txttelmodiramel As System.Windows.Controls.TextBox
    Friend WithEvents link As System.Windows.Controls.Button
    Friend WithEvents txtSearchfamily As System.Windows.Controls.TextBox
    Friend WithEvents BtnExport As System.Windows.Controls.Button
    Friend WithEvents txtSearchname As System.Windows.Controls.TextBox
    Friend WithEvents txtSearchcodeEkhtesasi As System.Windows.Controls.TextBox
    Friend WithEvents txtSearchCodeMelli As System.Windows.Controls.TextBox
    Friend WithEvents btnEmpty1 As System.Windows.Controls.Button
    Friend WithEvents btnEmpty2 As System.Windows.Controls.Button
    Friend WithEvents btnEmpty3 As System.Windows.Controls.Button
    Friend WithEvents btnEmpty4 As System.Windows.Controls.Button
    Friend WithEvents txtSearchCity As System.Windows.Controls.TextBox
    Friend WithEvents btnEmpty5 As System.Windows.Controls.Button
    Friend WithEvents txtSearchAddres As System.Windows.Controls.TextBox
    Friend WithEvents btnEmpty6 As System.Windows.Controls.Button
    Friend WithEvents txtSearchCodePosti As System.Windows.Controls.TextBox
    Friend WithEvents btnEmpty7 As System.Windows.Controls.Button
    Friend WithEvents txtSearchCodeAnbarz As System.Windows.Controls.TextBox
    Friend WithEvents btnEmpty8 As System.Windows.Controls.Button
    Friend WithEvents txtSearchMobile As System.Windows.Controls.TextBox
    Friend WithEvents btnEmptySearchMobile As System.Windows.Controls.Button
    Friend WithEvents txtSearchTel As System.Windows.Controls.TextBox
    Friend WithEvents btnEmptySearchTel As System.Windows.Controls.Button
    Friend WithEvents txtSearchId As System.Windows.Controls.TextBox
    Friend WithEvents btnEmpty9 As System.Windows.Controls.Button
    Friend WithEvents focuslbl As System.Windows.Controls.Label
    Friend WithEvents btnCopy As System.Windows.Controls.Button
    Friend WithEvents F1 As System.Windows.Controls.TextBox
    Friend WithEvents F2 As System.Windows.Controls.TextBox
    Friend WithEvents F3 As System.Windows.Controls.TextBox
    Friend WithEvents F4 As System.Windows.Controls.TextBox
    Friend WithEvents F5 As System.Windows.Controls.TextBox
    Friend WithEvents F6 As System.Windows.Controls.TextBox
    Friend WithEvents F7 As System.Windows.Controls.TextBox
    Friend WithEvents F8 As System.Windows.Controls.TextBox
    Friend WithEvents F9 As System.Windows.Controls.TextBox
    Friend WithEvents F11 As System.Windows.Controls.TextBox
    Friend WithEvents F10 As System.Windows.Controls.TextBox
    Friend WithEvents busyIndicator As Xceed.Wpf.Toolkit.BusyIndicator
    Friend WithEvents btnAbort As System.Windows.Controls.Button
    Friend WithEvents F13 As System.Windows.Controls.TextBox
    Friend WithEvents F12 As System.Windows.Controls.TextBox
    Friend WithEvents F14 As System.Windows.Controls.TextBox
    ''' <summary>
    ''' CheckOk is Shared and starts False. A value set by an earlier dialog stays until something
    ''' resets it.
    ''' </summary>
    Public Shared CheckOk As Boolean = False
    ''' <summary>
    ''' id_barnameh1 is Shared and starts as an empty string. It is not cleared when an instance
    ''' closes.
    ''' </summary>
    Public Shared id_barnameh1 As String = ""
    Private idmoredi As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the Shared NameM, so the value is the same whichever instance is asked, including
    ''' one that has already closed.
    ''' </summary>
    Public ReadOnly Property TextValue() As Object
        Get
            Return NameM
        End Get
    End Property
    ''' <summary>
    ''' Returns the Shared IdM, so the same instance-independence applies as for TextValue.
    ''' </summary>
    Public ReadOnly Property AdadValue() As Object
        Get
            Return IdM
        End Get
    End Property
    Private Sub Rectangle_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' DragMove throws InvalidOperationException unless the left mouse button is down, for
        ' example on a right-click. The empty Catch keeps that from escaping the handler, and the
        ' window simply does not move.
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Resetting CheckOk before closing means a caller reading it after this close always sees
        ' False. This holds even if an earlier instance left it True.
        CheckOk = False
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Same guard as Rectangle_MouseDown. Without it, a non-left click on the label would
        ' throw.
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Same guard as Rectangle_MouseDown.
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        ' Same reset as Image_MouseDown, so both close paths leave CheckOk False.
        CheckOk = False
        Me.Close()
    End Sub
    Private Sub ReceiveSend_form_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

    End Sub
End Class
