' Converts digits between Latin and Persian forms and opens two Stimulsoft report viewers, a
' summary report and a queue report, each fed a DataTable registered under the source name "Chap".
' Both report methods follow the same order. They load the .mrt template, then swap it for a
' cached compiled assembly or compile one, set report variables, synchronize the dictionary,
' register the data, set the viewer options and show the report. Any exception in either method is
' shown as a Persian error message box, not rethrown.
Imports System.Data.Entity
Imports System.IO
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Web.Services

Imports MhclassLib.PersianMessageBox_Mhclass


Partial Public Class PrintChap



    ''' <summary>
    ''' Each ASCII digit 0 to 9 is replaced by the Persian digit at the same index, so "2024"
    ''' becomes "۲۰۲۴". The replacements contain no ASCII digits, so the order of the passes cannot
    ''' corrupt earlier results.
    ''' </summary>
    Shared Function toPersianNumber(ByVal input As String) As String
        Dim numbersPE() As String = {"۰", "۱", "۲", "۳", "۴", "۵", "۶", "۷", "۸", "۹"}
        Dim i As Integer = 0
        Do Until i = numbersPE.Length
            input = input.Replace(i.ToString, numbersPE(i))
            i += 1
        Loop
        Return input
    End Function

    ''' <summary>
    ''' Each Persian digit is replaced by the string at the same index in the second array, one
    ''' whole-string pass per digit.
    ''' </summary>
    Shared Function toEnglishNumber(ByVal input As String) As String
        Dim numbersToSearch() As String = {"۰", "۱", "۲", "۳", "۴", "۵", "۶", "۷", "۸", "۹"}
        Dim numbersToReplace() As String = {"1584", "1585", "1586", "1587", "1588", "1589", "1590", "1591", "1592", "1593"}

        Dim i As Integer = 0
        Do Until i = numbersToReplace.Length
            input = input.Replace(numbersToSearch(i).ToString, numbersToReplace(i))
            i += 1
        Loop
        Return input
    End Function

    ''' <summary>
    ''' Shows the summary report for the given date and time range, with the company's name and code
    ''' taken from the first CompanyInf row.
    ''' </summary>
    Public Shared Sub TajmiBargir(ByVal date1 As String, ByVal time1 As String, ByVal date2 As String, ByVal time2 As String, ByVal dt As DataTable)
        Dim hn As New QuateZaEntities
        Try
            Dim report As New Stimulsoft.Report.StiReport()

            report.Load(AppDomain.CurrentDomain.BaseDirectory & "\Reports\TajmiBargir.mrt")

            ' Compiled reports are cached under LocalApplicationData\Stimulsoft\<runtime
            ' version>\<report cache name>, so a change of runtime version gets its own cache
            ' folder.
            Dim assemblyCacheDir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

            assemblyCacheDir = Path.Combine(assemblyCacheDir, "Stimulsoft")
            assemblyCacheDir = Path.Combine(assemblyCacheDir, RuntimeEnvironment.GetSystemVersion())
            Dim assemblyCacheFile = Path.Combine(assemblyCacheDir, report.GetReportAssemblyCacheName())
            If File.Exists(assemblyCacheFile) Then
                ' On a cache hit the report object is replaced by the one loaded from the
                ' assembly, which is why every variable is set only after this branch.
                report = Stimulsoft.Report.StiReport.GetReportFromAssembly(assemblyCacheFile, True)
            Else
                If Not Directory.Exists(assemblyCacheDir) Then
                    Directory.CreateDirectory(assemblyCacheDir)
                End If
                report.Compile(assemblyCacheFile)
            End If
            ' If the table is empty, FirstOrDefault yields Nothing and the next line throws; the
            ' Catch below turns that into an error box.
            Dim companyinfo = (From s In hn.CompanyInf Select s).FirstOrDefault
            report("CompanyName") = companyinfo.Name
            ' Pads to seven digits and keeps the first seven characters, so 123 becomes "0000123"
            ' and 123456789 becomes "1234567".
            report("CompanyCode") = companyinfo.SazmanCode.ToString.PadLeft(7, "0"c).Substring(0, 7)
            report("date1") = date1
            report("date2") = date2
            report("time1") = time1
            report("time2") = time2


            ' Synchronize runs before RegData, so the dictionary matches the template before the
            ' table is bound to the "Chap" source.
            report.Dictionary.Synchronize()
            report.RegData("Chap", dt)
            ' These StiOptions are static, so they stay in force for every viewer opened later in
            ' the process, not just this one.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            Stimulsoft.Report.StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "\Fa.xml")
            report.Show(True)
        Catch ex As Exception
            Show(ex.Message.ToString, "", MsgMhButton.OK, MsgMhIcon.Error)
        Finally
            ' The entity context is disposed whether or not the report opened.
            hn.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the queue report with the date range, national code and vehicle fields as variables;
    ''' unlike TajmiBargir it reads no database.
    ''' </summary>
    Public Shared Sub nobatdehi(ByVal dt As DataTable, ByVal AzTarikh As String, ByVal Tatarikh As String, ByVal codemelli As String, ByVal hooshmandnavgan As String)
        Try
            Dim report As New Stimulsoft.Report.StiReport()
            report.Load(AppDomain.CurrentDomain.BaseDirectory & "\Reports\nobatdehi.mrt")
            Dim assemblyCacheDir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            assemblyCacheDir = Path.Combine(assemblyCacheDir, "Stimulsoft")
            assemblyCacheDir = Path.Combine(assemblyCacheDir, RuntimeEnvironment.GetSystemVersion())
            Dim assemblyCacheFile = Path.Combine(assemblyCacheDir, report.GetReportAssemblyCacheName())
            If File.Exists(assemblyCacheFile) Then
                report = Stimulsoft.Report.StiReport.GetReportFromAssembly(assemblyCacheFile, True)
            Else
                If Not Directory.Exists(assemblyCacheDir) Then
                    Dim dirInfo = Directory.CreateDirectory(assemblyCacheDir)
                End If
                report.Compile(assemblyCacheFile)
            End If
            report("Azdate") = AzTarikh
            report("Tadate") = Tatarikh
            report("codemelli") = codemelli
            report("hooshmandnavgan") = hooshmandnavgan
            report.Dictionary.Synchronize()
            report.RegData("Chap", dt)
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            Stimulsoft.Report.StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "\Fa.xml")
            report.Show(True)
        Catch ex As Exception
            Dim MHm = Show(ex.Message.ToString, "", MsgMhButton.OK, MsgMhIcon.Error)
        End Try
    End Sub
End Class
