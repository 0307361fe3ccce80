' Holds the per-window state of a WPF window: untyped slots for query results and for vehicle,
' receiver and goods data, plus string and flag fields and a counter. Three Shared members keep
' values at class level, so they are visible to every instance of the window.
Imports System.Data.SqlClient
Imports System.Data.EntityClient
Imports System.IO.File
Imports Stimulsoft.Report
Imports System.Net.WebSockets
Imports System.Web.Script.Serialization
Imports QuateZa.SendSMS2
Imports System.Data

Imports Drawing = System.Drawing
Imports Newtonsoft.Json
Imports System.ServiceModel
Imports System.ServiceModel.Description

Imports System.Net.Http
Imports System.IO.Compression.ZipFile
Imports Stimulsoft.Base


Imports System.Web

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.UI.WebControls
Imports Xceed.Wpf.Toolkit
Imports PersianDate
Imports NobatClient

Imports MD.PersianDateTime
Imports Microsoft.Win32
Imports System.Windows.Media
Imports nPKTB

Imports JntNum2Text
Imports System.Web.UI.WebControls.Table

Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Imports System.Drawing.Color
Imports System.Windows.Controls.ToolTip
Imports System.Windows

Imports EntityState = System.Data.Entity.EntityState
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Partial Public Class Barnameh_form
    Inherits Window
    ''' <summary>
    ''' Declared as Object, so any value can be stored here, but readers must cast it or rely on
    ''' late binding to reach its members.
    ''' </summary>
    Dim queryResult1 As Object
    Dim queryResult2 As Object
    Dim queryResult3 As Object

    ''' <summary>
    ''' Boolean fields start as False until code sets them.
    ''' </summary>
    Dim flag1 As Boolean
    ''' <summary>
    ''' String fields hold Nothing until assigned. VB's = operator treats Nothing as equal to "",
    ''' but calling a method on it throws a NullReferenceException.
    ''' </summary>
    Dim textValue1 As String
    Dim textValue2 As String
    Dim textValue3 As String
    Dim textValue4 As String
    Dim textValue5 As String
    Dim textValue6 As String
    Dim textValue7 As String
    Dim textValue8 As String
    Dim textValue9 As String
    Dim textValue10 As String
    Dim textValue11 As String
    Dim textValue12 As String
    Dim textValue13 As String
    Dim textValue14 As String
    Dim textValue15 As String

    ''' <summary>
    ''' Public, so code outside the window can read or overwrite this value.
    ''' </summary>
    Public mee As String
    Dim flag2 As Boolean

    Dim flag3 As Boolean

    Dim textValue16 As String
    Dim textValue17 As String
    Dim textValue18 As String

    ''''' khodroha

    Dim vehicleData1 As Object
    Dim vehicleData2 As Object
    Dim vehicleData3 As Object
    Dim vehicleData4 As Object

    ''''' khodroha


    '''' gerande

    Dim receiverData1 As Object
    Dim receiverData2 As Object
    Dim receiverData3 As Object
    Dim receiverData4 As Object

    '''' gerande

    ''''' kalaha

    Dim goodsData1 As Object
    Dim goodsData2 As Object
    Dim goodsData3 As Object
    Dim goodsData4 As Object

    ''''' kalaha


    Dim textValue19 As String

    Dim flag4 As Boolean

    ''' <summary>
    ''' Starts at 0. With default overflow checking, incrementing past Integer.MaxValue throws an
    ''' OverflowException.
    ''' </summary>
    Dim counterValue As Integer

    Dim textValue20 As String

    ''''''update barname
    Public Shared txtinput_driver1_codemelli_update_value As Int64
    ''' <summary>
    ''' Shared, so a value written through one window instance is seen by all others and outlasts
    ''' the window that set it. It defaults to 0.
    ''' </summary>
    Public Shared txtinput_driver2_codemelli_update_value As Int64
    ''' <summary>
    ''' Shared like the two fields above, but it holds Nothing until a value is assigned.
    ''' </summary>
    Public Shared txtinput_navgan_hooshmand_update_value As String

End Class
