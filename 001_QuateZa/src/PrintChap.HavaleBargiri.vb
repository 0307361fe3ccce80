' Prints of the bill form and the bill lists (Barnameh_form.CloseAndInquiry, Barnameh_list.PrintHavale, PooyeshList.GridkalaSelect and .ChangeSazman),
' with the template, cache and viewer handling of FooladPrint and Digitalthermal.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Stimulsoft.Report
Imports MhclassLib

Partial Public Class PrintChap

    ''' <summary>
    ''' Prints the loading order (havale bargiri) of the waybill with this id: company, waybill,
    ''' driver, vehicle, first cargo line and latest receiver.
    ''' </summary>
    Public Shared Sub havaleBargiri(id As String)
        ' Any exception in this block ends the print before the viewer opens, and the Catch below
        ' shows its message. A missing waybill or an empty CompanyInf table raises one as soon as
        ' a member of the Nothing result is read.
        Try
            ' The context is disposed when the Using block ends, which is after ShowReport
            ' returns, so every query below runs while it is open.
            Using db As New QuateZaEntities
            ' The template path is relative to the program folder. LoadCompiled returns either the
            ' cached compiled report or a report it has just compiled.
            Dim report = LoadCompiled("Reports/HavaleBargiri.mrt")
            Dim barnameh = db.Barnameh.Where(Function(x) x.ID = id).FirstOrDefault
            Dim company = db.CompanyInf.FirstOrDefault
            ' Only the first Barnameh_Kala row of this waybill is printed. The ?. reads below
            ' leave the cargo parameters as Nothing when the waybill has no cargo line.
            Dim kala = db.Barnameh_Kala.Where(Function(x) x.ParentID = id).FirstOrDefault
            ' Sorting by ID descending and taking the first row picks the receiver with the
            ' highest ID. The ?. reads below cover a waybill that has no receiver.
            Dim girande = db.Barnameh_Girande.Where(Function(x) x.BarnamehID = barnameh.ID).OrderByDescending(Function(x) x.ID).FirstOrDefault
            report("NameShirkat") = company.Name
            ' The & operator treats Nothing as empty text, so a missing second phone leaves the
            ' text ending in " - ".
            report("TelShirkat") = company.Tel1 & " - " & company.Tel2
            report("AddressShirkat") = company.Address
            ' Serial and number are joined with " - ", so serial 12 and number 345 print as "12 -
            ' 345".
            report("NumBarnameh") = barnameh.SerialBarnameh & " - " & barnameh.ShomareBarnameh
            report("TarikhSodoor") = barnameh.TarikhSodoor
            report("Saat") = barnameh.saat
            report("NameDriver") = barnameh.NameDriver1 & " " & barnameh.FamilyDriver1
            report("CodeMelliDriver") = barnameh.CodeMelliDriver1
            report("MobileDriver") = barnameh.MobileDriver1
            report("ShGav") = barnameh.ShGavahinameDriver1
            ' The result has the layout plate,serial-city.
            report("PelakVasile") = barnameh.PelakVasile & "," & barnameh.SerialVasile & "-" & barnameh.CityPelakVasile
            report("NameVasile") = barnameh.NameVasileKarkhane & " " & barnameh.NameBargir
            report("Mabda") = barnameh.CitySend
            report("Maghsad") = girande?.City
            ' With no receiver, both parts are Nothing and & yields a single space.
            report("NameGirande") = girande?.Name & " " & girande?.Family
            report("Kala") = kala?.KalaAsli
            report("Vazn") = Convert.ToString(kala?.Vazn)
            report("TedadBaste") = Convert.ToString(kala?.TedadBaste)
            report("BasteBandi") = kala?.NameBasteBandi
            report("RadifBarbari") = kala?.RadifBarbari
            ShowReport(report)
            End Using
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the technical manager's form (modir fani) of the waybill with this id.
    ''' </summary>
    Public Shared Sub modirfani(id As String)
        Try
            Using db As New QuateZaEntities
            Dim report = LoadCompiled("Reports/ModirFani.mrt")
            Dim barnameh = db.Barnameh.Where(Function(x) x.ID = id).FirstOrDefault
            Dim company = db.CompanyInf.FirstOrDefault
            Dim kala = db.Barnameh_Kala.Where(Function(x) x.ParentID = id).FirstOrDefault
            report("NameSherkat") = company.Name
            report("ManagerTec") = company.ModirFanni
            report("State") = company.OstanName
            report("City") = company.CityName
            report("NumeroBarnameh") = barnameh.SerialBarnameh & "  " & barnameh.ShomareBarnameh
            report("DateOfSodor") = barnameh.TarikhSodoor
            report("Hour") = barnameh.saat
            report("CodeCounterDownload") = barnameh.CodeRahgiriBarnameh
            report("DriverName1") = barnameh.NameDriver1 & "  " & barnameh.FamilyDriver1
            report("NameCarrier") = barnameh.NameVasileKarkhane & " " & barnameh.NameBargir
            report("MarkazPelakFull") = barnameh.PelakVasile & " " & barnameh.CityPelakVasile & " " & barnameh.SerialVasile
            report("Kala") = kala?.KalaAsli
            ShowReport(report)
            End Using
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a template from the program folder, through the compiled copy cached per runtime
    ''' version as FooladPrint does.
    ''' </summary>
    Friend Shared Function LoadCompiled(template As String) As StiReport
        Dim report As New StiReport
        ' The template is loaded first because the cache file name is taken from the loaded
        ' report.
        report.Load(AppDomain.CurrentDomain.BaseDirectory & template)
        ' The cache folder is LocalApplicationData\Stimulsoft\ReportsCache\<runtime version>, so
        ' each CLR version keeps its own compiled assemblies.
        Dim cacheFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Stimulsoft\ReportsCache", RuntimeEnvironment.GetSystemVersion)
        Dim cacheFileName = Path.Combine(cacheFolder, report.GetReportAssemblyCacheName())
        ' A cached assembly is returned in place of the loaded template, which skips compiling.
        If File.Exists(cacheFileName) Then Return StiReport.GetReportFromAssembly(cacheFileName, True)
        ' CreateDirectory does nothing when the folder already exists. It must run before Compile
        ' writes the assembly into the folder.
        Directory.CreateDirectory(cacheFolder)
        ' Compile saves the assembly to cacheFileName, so the next call for the same template
        ' takes the branch above. On this first call the report that was just compiled is
        ' returned.
        report.Compile(cacheFileName)
        Return report
    End Function

    ''' <summary>
    ''' Opens the preview with the viewer options every print of PrintChap uses.
    ''' </summary>
    Friend Shared Sub ShowReport(report As StiReport)
        ' StiOptions values are Shared, so these settings stay in effect for every viewer opened
        ' later in the process.
        StiOptions.Viewer.Windows.ShowPrintButton = True
        StiOptions.Viewer.Windows.ShowOpenButton = False
        StiOptions.Viewer.Windows.ShowSaveButton = True
        StiOptions.Viewer.Windows.ShowBookmarksPanel = False
        StiOptions.Viewer.Windows.ShowSendEMailButton = False
        StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
        ' The Persian localization file is loaded from the program folder on every call, before
        ' the viewer opens.
        StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Localization/Persian.xml")
        report.Show(True)
    End Sub
End Class
