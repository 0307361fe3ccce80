' A WPF window that exposes two shared string values through read-only properties and can be
' dragged by mouse-down handlers calling DragMove. Its image and button close handlers both set
' the shared CheckOk flag to False before closing, so any code reading it afterwards sees False.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.ComTypes
Imports System.Windows
Imports Newtonsoft.Json
Imports TextBlock = System.Windows.Controls.TextBlock

Partial Public Class ReceiveSend_form
    Inherits System.Windows.Window

    Dim context As New QuateZaEntities
    Private id As Long
    ''' <summary>
    ''' NameM and IdM are Shared, so their values outlive any one window and are visible to every
    ''' instance.
    ''' </summary>
    Public Shared NameM As String
    Public Shared IdM As String
    Private moredyaftraving As Boolean = False
    Private moredyaftradmin As Boolean = False
    Private moredyaft_rightclick As Boolean = False
    Public Shared CheckOk As Boolean = False
    Public Shared id_barnameh1 As String = ""
    Private idmoredi As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the shared NameM rather than per-instance state.
    ''' </summary>
    Public ReadOnly Property TextValue() As Object
        Get
            Return NameM
        End Get
    End Property
    Public ReadOnly Property AdadValue() As Object
        Get
            Return IdM
        End Get
    End Property
    Private Sub Rectangle_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' DragMove throws when the left mouse button is not pressed, such as on a right-click, and
        ' the empty Catch swallows that.
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        CheckOk = False
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        CheckOk = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' The handler body is empty, so closing is never cancelled here.
    ''' </summary>
    Private Sub ReceiveSend_form_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

    End Sub
End Class
