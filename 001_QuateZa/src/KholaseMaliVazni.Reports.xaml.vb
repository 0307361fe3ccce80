Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Data.Entity
Imports MhclassLib
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms
Imports System.Windows.Threading
Imports MD.PersianDateTime
Imports Xceed.Wpf.Toolkit.Primitives
Imports Stimulsoft.Report
Imports Stimulsoft.Base

Partial Public Class KholaseMaliVazni
    Inherits System.Windows.Window

    ''' <summary>
    ''' Runs on the UI thread after the filter's first task: loads the grid, then hides the loading
    ''' image and gives back the cursor, also when the load fails, whose error is shown.
    ''' </summary>
    Private Sub ShowFilterResult(ByVal ts As Task)
        Try
            pross()
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Finally
            IMGlOADING.Visibility = Visibility.Collapsed
            Mouse.OverrideCursor = Nothing
        End Try
    End Sub

    ''' <summary>Final fares of every bill shown, settled at 100 percent.</summary>
    Private Sub p_Krayehayeinahiee_Tanzimi_100Darsadii()
        dataTanzimi = Mohasebat.Tanzimi(tt, 100D)
        ShowMaliVazniReport("Tanzimi100Darsadi.mrt", dataTanzimi)
    End Sub

    ''' <summary>Final fares of the bills loaded from a warehouse.</summary>
    Private Sub p_Krayehayeinahiee_Tanzimi_AzAnbar()
        dataTanzimi = Mohasebat.Tanzimi(tt.Where(AddressOf Mohasebat.AzAnbar), 100D)
        ShowMaliVazniReport("TanzimiAzAnbar.mrt", dataTanzimi)
    End Sub

    ''' <summary>Final fares of the bills loaded straight at the origin, not from a warehouse.</summary>
    Private Sub p_Krayehayeinahiee_Tanzimi_MostaghimAzMabda()
        dataTanzimi = Mohasebat.Tanzimi(tt.Where(Function(r) Not Mohasebat.AzAnbar(r)), 100D)
        ShowMaliVazniReport("TanzimiMostaghimAzMabda.mrt", dataTanzimi)
    End Sub

    ''' <summary>Each driver's work on the bills weighed finally.</summary>
    Private Sub p_Karkard_TashiM_VazNahayi()
        ShowMaliVazniReport("KarkardVaznNahayi.mrt", Mohasebat.KarkardVaznNahayi(tt))
    End Sub

    ''' <summary>Each warehouse's bills and costs.</summary>
    Private Sub p_Mosavabat_Anbar()
        ShowMaliVazniReport("MosavabatAnbar.mrt", Mohasebat.MosavabatAnbar(tt))
    End Sub

    ''' <summary>
    ''' Shows one report of Report\KholaseMaliVazni with the company and the filter range in its
    ''' header and the table as its "dataset", cached compiled the way PrintWithFilter does.
    ''' </summary>
    Private Sub ShowMaliVazniReport(ByVal fileName As String, ByVal dt As DataTable)
        Try
            Dim report As New StiReport()
            report.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\KholaseMaliVazni\" & fileName)
            Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Stimulsoft", RuntimeEnvironment.GetSystemVersion())
            Dim assemblyPath As String = Path.Combine(folder, report.GetReportAssemblyCacheName())
            If File.Exists(assemblyPath) Then
                report = StiReport.GetReportFromAssembly(assemblyPath, True)
            Else
                If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
                report.Compile(assemblyPath)
            End If
            Dim company = db.CompanyInf.Select(Function(p) p).FirstOrDefault
            report("NameCompany") = company.Name.ToString
            report("CodeSazman") = company.SazmanCode.ToString()
            report("datefrom") = txtTarikhAz.Text
            report("dateto") = txtTarikhTa.Text
            report("timefrom") = txtSaatAz.Text
            report("timeto") = txtSaatTa.Text
            report.Dictionary.Synchronize()
            report.RegData("dataset", dt)
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\Stimulsoft.Fa.xml")
            report.Show(True)
        Catch ex As Exception
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

End Class
