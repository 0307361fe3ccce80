' Shows two Stimulsoft reports in the viewer. Each method loads an .mrt template and looks for a
' compiled copy in a cache folder under local application data, named by runtime version and the
' report's cache name. It loads that copy if it exists, or compiles and saves one on first use. It
' then sets report variables, applies the viewer toolbar options and Persian localization, and
' shows the report. The first method takes its data and strings from the caller, while sersabt
' reads today's Persian date and the company record itself.
Imports System.Runtime.InteropServices
Imports Stimulsoft.Report
Imports MD.PersianDateTime
Imports MhclassLib

Partial Public Class PrintChap
    ''' <summary>
    ''' The dt table is registered under the name dtSearch, so the template's data source must use
    ''' that name.
    ''' </summary>
    Public Shared Sub FileFooladKarkhane(ByVal dt As DataTable, ByVal namePage As String, ByVal zaman As String)
        Dim db As QuateZaEntities = New QuateZaEntities()
        Try
            Dim report As New StiReport
            report.Load(AppDomain.CurrentDomain.BaseDirectory + "Pages\Report\Chaps\rptFooladKarkhane.mrt")
            Dim dir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            dir = System.IO.Path.Combine(dir, "Stimulsoft")
            ' Keying the folder by runtime version keeps an assembly compiled under another
            ' runtime from being loaded.
            dir = System.IO.Path.Combine(dir, RuntimeEnvironment.GetSystemVersion())
            Dim sgrcFilePath As String = System.IO.Path.Combine(dir, report.GetReportAssemblyCacheName())
            ' A cached assembly replaces the template loaded above, and later calls reuse the
            ' compiled copy.
            If System.IO.File.Exists(sgrcFilePath) Then
                report = StiReport.GetReportFromAssembly(sgrcFilePath, True)
            Else
                ' The folder must exist before Compile can write the assembly into it.
                If Not System.IO.Directory.Exists(dir) Then
                    Dim dirif As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(dir)
                End If
                report.Compile(sgrcFilePath)
            End If

            report("zaman") = zaman
            report("namePage") = namePage
            report.Dictionary.Synchronize()
            report.RegData("dtSearch", dt)
            ' StiOptions settings are shared, so they also apply to any viewer opened later in the
            ' process.
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory + "Report\fa.xml")
            report.Show(True)

        Catch ex As Exception

            ' Any failure, such as a missing template or a compile error, ends here with the
            ' exception text, and the caller gets no error back.
            Dim mm = PersianMessageBox_Mhclass.Show(ex.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Finally
            ' This runs on both the success and the failure path.
            db.Dispose()
        End Try

    End Sub
    Public Shared Sub sersabt()
        Dim db As QuateZaEntities = New QuateZaEntities()
        Try
            Dim report As New StiReport
            report.Load(AppDomain.CurrentDomain.BaseDirectory + "Pages\Report\Chaps\rptSersabt.mrt")
            Dim dir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            dir = System.IO.Path.Combine(dir, "Stimulsoft")
            dir = System.IO.Path.Combine(dir, RuntimeEnvironment.GetSystemVersion())
            Dim sgrcFilePath As String = System.IO.Path.Combine(dir, report.GetReportAssemblyCacheName())
            If System.IO.File.Exists(sgrcFilePath) Then
                report = StiReport.GetReportFromAssembly(sgrcFilePath, True)
            Else
                If Not System.IO.Directory.Exists(dir) Then
                    Dim dirif As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(dir)
                End If
                report.Compile(sgrcFilePath)
            End If

            Dim datex As String
            ' Today's date in the Persian calendar, date part only.
            Dim Dnow = New PersianDateTime(Now).ToString(PersianDateTimeFormat.Date)
            datex = Convert.ToString(Dnow)


            ' With no OrderBy, the database decides which row comes first. If the table is empty,
            ' company is Nothing and the next lines throw, which the Catch reports.
            Dim company = db.CompanyInf.Select(Function(x) x).FirstOrDefault()
            report("zaman") = datex
            report("nameakhz") = Convert.ToString(company.Name)
            report("sazkh") = Convert.ToString(company.SazmanCode)
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory + "Report\fa.xml")
            report.Show(True)

        Catch ex As Exception

            Dim mm = PersianMessageBox_Mhclass.Show(ex.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Finally
            db.Dispose()
        End Try
    End Sub
End Class
