' Declares the state fields of a partial WPF window: an Entity Framework context, a number-to-text
' converter, a dispatcher timer, and request strings, counters and flags.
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
    ''' Stays Nothing until a QuateZaEntities context is assigned.
    ''' </summary>
    Private dbCtx As QuateZaEntities
    Dim num2text As JntNum2Text.Num2Text
    Dim CurrentPage As Integer
    ''' <summary>
    ''' A DispatcherTimer raises Tick on the window's dispatcher thread, so handlers may update
    ''' controls directly.
    ''' </summary>
    Dim timer As DispatcherTimer
    ''' <summary>
    ''' These four request strings start as Nothing, not empty strings.
    ''' </summary>
    Dim onlinefincodeReq As String
    Dim onlinedateReq As String
    Dim onlinebargirandeReq As String
    Dim onlineciitymaghsadReq As String
    Dim counterValue As Integer
    Dim _barnameh As Barnameh
    ''' <summary>
    ''' These Boolean flags start False.
    ''' </summary>
    Dim firstDateSearch As Boolean
    Dim firstDateSearch1 As Boolean
    Dim firstsaatSearch As Boolean
    Dim systemToken As String
    Dim flagedarje As Boolean
    Dim btnState As String
End Class
