' Handles the main window's buttons for checking the server time, querying a company status
' through Sazman, cancelling a pending Sazman request, and refreshing local user passwords and
' activity data. Each handler turns busyIndicator on before its work and off afterwards, so that
' indicator is the state the handlers share. The two Sazman handlers await a tuple whose second
' item holds an error text, which is empty on success. The two update handlers run their work with
' Task.Run and report the outcome through a continuation scheduled on the UI context.
Imports Stimulsoft.Report.Dictionary



Imports System.Data.SqlClient
Imports Stimulsoft.Base
Imports System.Security.Cryptography
Imports Stimulsoft.Report.Components
Imports Microsoft.Web.WebView2.Wpf

Imports System.Threading.Tasks
Imports System.Net.Http
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

Imports System.Net.WebRequestMethods
Imports HtmlAgilityPack
Imports System.Management
Imports System.Web
Imports System.Windows.Forms

Imports Microsoft.Web.WebView2.Core

Imports System.IO.Compression
Imports System.Data.SqlClient.SqlDataReader
Imports System.Xml.Serialization
Imports MhClasslib.PersianMessageBox_Mhclass
Imports MhClassLib
Imports MD.PersianDateTime
Imports System.Windows.Interop
Imports System.Data.Common
Imports System.Threading.Thread
Imports System.Net.Mail
Imports System.Windows.Threading
Imports System.Web.Services.Description
Imports System.Windows.Documents.DocumentStructures


Imports System.Globalization.CultureInfo
Imports System.CodeDom
Imports System.Diagnostics.Eventing
Imports System.Text.RegularExpressions.Regex
Imports System.ServiceModel
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.Windows
Imports Stimulsoft.Base.Winforms
Imports System.Data.Entity
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports System.Data.Entity.Core.Common.CommandTrees.ExpressionBuilder
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' The Await resumes on the UI thread, so busyIndicator and the message box can be used
    ''' directly once ZamanServer returns.
    ''' </summary>
    Private Async Sub Button_Zman_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim fullTime = Await Sazman.ZamanServer()
        busyIndicator.IsBusy = False
        ' A non-empty second item means the request failed. In that case the handler shows that
        ' text with an error icon and calls Sazman.Abort before returning.
        If fullTime.Item2 <> "" Then
            MhClassLib.PersianMessageBox_Mhclass.Show("خطا در دریافت زمان از سرور" & vbNewLine & fullTime.Item2, "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MsgMhIcon.Error)
            Sazman.Abort()
            busyIndicator.IsBusy = False
        Else
            Dim time = fullTime.Item1
            ' The local clock is read after the server has replied and is formatted with the
            ' current culture. The message then shows both times together so the user can compare
            ' them.
            Dim systemTime = Now.ToString
            MhClassLib.PersianMessageBox_Mhclass.Show("زمان سرور: " & time & vbNewLine & "زمان سیستم: " & systemTime, "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
        End If
    End Sub
    Private Async Sub Button_mali_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        ' This follows the same pattern as the time check. When the second item is empty, the
        ' first item is shown unchanged as the status message.
        Dim result = Await Sazman.status_complany()
        busyIndicator.IsBusy = False
        If result.Item2 <> "" Then
            MhClassLib.PersianMessageBox_Mhclass.Show("خطا در دریافت زمان از سرور" & vbNewLine & result.Item2, "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MsgMhIcon.Error)
            Sazman.Abort()
            busyIndicator.IsBusy = False
        Else
            MhClassLib.PersianMessageBox_Mhclass.Show(result.Item1, "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Cancels the Sazman request and hides the indicator straight away, without waiting for the
    ''' awaiting handler to resume.
    ''' </summary>
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub
    Private Sub account_Mali_L_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim result As Boolean
        ' UpdatePassword_L runs on a thread-pool thread and writes result, which both lambdas
        ' capture. The continuation is scheduled on the UI context, so it can safely hide
        ' busyIndicator and show the message box. ContinueWith runs even when the task faults, so
        ' an exception leaves result at False and the error message appears.
        Task.Run(Sub() result = UpdatePassword_L()).ContinueWith(
            Sub()
                busyIndicator.IsBusy = False
                If result = True Then
                    MhClassLib.PersianMessageBox_Mhclass.Show("رمز کاربر کاریران بروز شد", "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
                Else
                    MhClassLib.PersianMessageBox_Mhclass.Show("خطایی در بروز کردن رمز کاربر کارکرد رخ داده است" & vbNewLine & "برای بررسی به خطا نگاری مراجعه کنید", "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                End If
            End Sub, TaskScheduler.FromCurrentSynchronizationContext())
    End Sub

    Private Sub UpdateTarikhFaaliat_L_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim result As String = Nothing
        ' This calls the parameterless UpdateTarikhFaaliat_L_Click overload, not this handler, which
        ' returns "0" (no data to update), "1" (saved) or "2" (failed). If it throws, result stays
        ' Nothing and the Case Else branch reports the error.
        Task.Run(Sub() result = UpdateTarikhFaaliat_L_Click()).ContinueWith(
            Sub()
                ' The indicator is hidden before any message appears, on every outcome, including
                ' a faulted task that left result at Nothing.
                busyIndicator.IsBusy = False
                ' Only "0" and "1" get their own messages. "2", Nothing and any other value all show
                ' the same error.
                Select Case result
                    Case "0"
                        MhClassLib.PersianMessageBox_Mhclass.Show("داده ای برای بروز رسانی یافت نشد", "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Case "1"
                        MhClassLib.PersianMessageBox_Mhclass.Show("تاریخ آخرین فراخوانی و کدفعالیت کاربران محلی بروزرسانی شد", "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
                    Case "2"
                        MhClassLib.PersianMessageBox_Mhclass.Show("خطای در بروزرسانی !", "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Case Else
                        MhClassLib.PersianMessageBox_Mhclass.Show("خطای در بروزرسانی !", "", MhClassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhClassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                End Select
            End Sub, TaskScheduler.FromCurrentSynchronizationContext())
    End Sub
End Class
