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

    ''' <summary>
    ''' The loading image is shown before the work starts, so it can render before the report is
    ''' built.
    ''' </summary>
    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        IMGlOADING.Visibility = Visibility.Visible
        ' The continuation is scheduled on the captured UI synchronization context, so it can
        ' touch window controls; the first delegate runs on a pool thread and must not.
        Dim T = Task.Factory.StartNew(
            Sub()


            End Sub
                ).ContinueWith(Sub(p)
                                   ' The report is built and shown on the UI thread; the image is
                                   ' hidden only after PrintKholaseMali returns.
                                   PrintKholaseMali()
                                   IMGlOADING.Visibility = Visibility.Hidden
                               End Sub,
                               TaskScheduler.FromCurrentSynchronizationContext)
    End Sub

    ''' <summary>
    ''' Shows the summary report of the rows the last filter loaded (aa): one line per bill with
    ''' its fares, fees and driver account, and the filter range and company in the header.
    ''' </summary>
    Private Sub PrintKholaseMali()
        ' aa is Nothing before any filter has run, and that case becomes an empty list; OfType
        ' keeps only Sp_kholasemali_Result items.
        Dim rows = If(aa, Enumerable.Empty(Of Object)()).OfType(Of Sp_kholasemali_Result)().ToList()
        ' With no rows, only the warning is shown and no report is loaded.
        If rows.Count = 0 Then
            MhclassLib.PersianMessageBox_Mhclass.Show("رکوردی برای چاپ وجود ندارد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Return
        End If
        Dim dt As New DataTable("KholaseMali")
        ' Text columns; together with the Decimal columns that follow, their order must match the
        ' order of values in Rows.Add below.
        For Each column In {"tarikhsodoor", "ShomareSerialBarname", "namerando", "hooshmandvasile", "namefarestande", "sahamdar"}
            dt.Columns.Add(column)
        Next
        ' The amount columns are typed Decimal, so the report receives numbers rather than text.
        For Each column In {"kerayepaye", "kolkeraye", "pishkeraye", "haghsazman", "komision", "maliatkomision", "bime", "lazemoldaryaft", "daryafti", "bedehi"}
            dt.Columns.Add(column, GetType(Decimal))
        Next
        For Each r In rows
            ' A null amount is sent as 0, and the bill shows as number and serial together, for
            ' example "1234 / 56".
            dt.Rows.Add(r.TarikhSodoor, r.ShomareBarnameh & " / " & r.SerialBarnameh, r.NameDriver1 & " " & r.FamilyDriver1,
                        r.hooshmanVasile, r.NameSend & " " & r.FamilySend, r.sahamdarName,
                        If(r.KerayePaye, 0D), If(r.KolKeraye, 0D), If(r.PishKeraye, 0D), If(r.HaghSazman, 0D),
                        If(r.MeghdarKomisiomKham, 0D), If(r.MaliatKomisiomKham, 0D), If(r.MablaghBime, 0D),
                        If(r.MablaghLazenaldaryaftDriver, 0D), If(r.MablaghDaryaftiDriver, 0D), If(r.MablaghBedehiDriver, 0D))
        Next
        Try
            Dim report As New StiReport()
            report.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\KholaseMali\report.mrt")
            ' Compiled reports are cached under LocalAppData\Stimulsoft in a folder named for the
            ' runtime version.
            Dim folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Stimulsoft", Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
            Dim assemblyPath As String = IO.Path.Combine(folder, report.GetReportAssemblyCacheName())
            ' The first run compiles the template into the cache; later runs load the compiled
            ' assembly instead of compiling again.
            If IO.File.Exists(assemblyPath) Then
                report = StiReport.GetReportFromAssembly(assemblyPath, True)
            Else
                If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
                report.Compile(assemblyPath)
            End If
            ' With no company row, company is Nothing and the next line throws; the catch below
            ' shows that message.
            Dim company = db.CompanyInf.Select(Function(c) c).FirstOrDefault
            report("NameCompany") = company.Name.ToString
            report("CodeSazman") = company.SazmanCode.ToString()
            report("datefrom") = txtTarikhAz.Text
            report("dateto") = txtTarikhTa.Text
            report("timefrom") = txtSaatAz.Text
            report("timeto") = txtSaatTa.Text
            report.Dictionary.Synchronize()
            ' The rows are registered under the name "dataset", which the template's data source
            ' must use.
            report.RegData("dataset", dt)
            ' StiOptions are process-wide, so these viewer settings also apply to any later
            ' viewer.
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\Stimulsoft.Fa.xml")
            report.Show(True)
        Catch ex As Exception
            ' Any failure in loading, compiling, filling or showing the report ends here as a
            ' warning message.
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws InvalidOperationException unless the left mouse button is down, such
            ' as on a right click; the catch keeps that from escaping the handler.
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A click on the image closes the window.
    ''' </summary>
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
