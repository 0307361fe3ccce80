Imports System.Data.Entity
Imports System.Management
Imports System.Threading.Tasks
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports QuateZa.SmsSender
Imports System.Net.WebRequestMethods
Imports RestSharp
Imports System.Drawing.Printing
Imports Stimulsoft.Report
Imports System.Data.Entity.Migrations
Imports System.Transactions
Imports System.Web.Mail
Imports System.Net.Mail
Imports Stimulsoft.Report.Mvc
Imports System.Data.SqlClient

Partial Public Class KholaseMali
    Inherits System.Windows.Window

    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        IMGlOADING.Visibility = Visibility.Visible
        ' The continuation is scheduled on the captured UI synchronization context, so it can
        ' touch window controls; the first delegate runs on a pool thread and must not.
        Dim T = Task.Factory.StartNew(
            Sub()


            End Sub
                ).ContinueWith(Sub(p)

                               End Sub,
                               TaskScheduler.FromCurrentSynchronizationContext)
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws InvalidOperationException unless the left mouse button is down, such
            ' as on a right click; the catch keeps that from escaping the handler.
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub
    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)


        Try
            ' Same left-button rule as the rectangle handler.
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)


        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
End Class
