' Builds and shows a Stimulsoft report from the rows the form has gathered. Button3_Click loads
' the report template, or reuses an already compiled copy of it. It then fills report variables
' with company details, the date range and the p1…p24 fields, and turns each non-null item of aa
' into a row of an untyped DataTable registered as "Table". jam() is called before the p fields
' are read, so whatever they hold at that point is what the report prints.
Imports System.Data
Imports System.Drawing.Printing
Imports System.IO
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports System.Runtime.InteropServices
Imports Stimulsoft.Report.Design

Partial Public Class KholaseMali
    Inherits System.Windows.Window

    ''' <summary>
    ''' The p1…p24 strings are copied one by one into report variables in Button3_Click. The mapping
    ''' is not in numeric order: for example, p12 feeds jam_fl1 and p13 feeds TARKH_AZ.
    ''' </summary>
    Dim p1 As String
    Dim p2 As String
    Dim p3 As String
    Dim p4 As String
    Dim p5 As String
    Dim p6 As String
    Dim p7 As String
    Dim p8 As String
    Dim p9 As String
    Dim p10 As String
    Dim p11 As String
    Dim p12 As String
    Dim p13 As String
    Dim p14 As String
    Dim p15 As String
    Dim p16 As String
    Dim p17 As String
    Dim p18 As String
    Dim p19 As String
    Dim p20 As String
    Dim p21 As String
    Dim p22 As String
    Dim p23 As String
    Dim p24 As String

    ''' <summary>
    ''' Returns early with an information message when the grid has no rows. In that case no report
    ''' is loaded or compiled.
    ''' </summary>
    Private Sub Button3_Click()

        If datagrid.Items.Count = "0" Then
            Dim result As System.Windows.MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("داده جهت نمایش وجود ندارد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
            Return
        End If

        Dim report As Stimulsoft.Report.StiReport = New StiReport()

        report.Load(AppDomain.CurrentDomain.BaseDirectory & "\Report\khlaseMali\KholaseMali2.mrt")

        Dim userAppData = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim AppPath As String = System.IO.Path.Combine(userAppData, "Stimulsoft")
        Dim dotNetVersionPath As String =
      System.IO.Path.Combine(AppPath, Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
        ' The cache path is keyed by the runtime version and the template's assembly cache name,
        ' under LocalApplicationData\Stimulsoft. A different runtime therefore gets its own
        ' compiled copy.
        Dim report1 As String = System.IO.Path.Combine(dotNetVersionPath, report.GetReportAssemblyCacheName())

        If IO.File.Exists(report1) Then
            ' The report variable is replaced by the instance loaded from the compiled assembly.
            ' All later variable assignments and data registration go to that instance, not to the
            ' template loaded above.
            report = Stimulsoft.Report.StiReport.GetReportFromAssembly(report1, True)
        Else
            If Not IO.Directory.Exists(dotNetVersionPath) Then
                IO.Directory.CreateDirectory(dotNetVersionPath)
            End If
            ' Compile writes the assembly to report1, so the next click takes the cached branch
            ' instead of compiling again.
            report.Compile(report1)
        End If

        Dim Company As CompanyInf = (From c In db.CompanyInf Select c).FirstOrDefault()

        If Company IsNot Nothing Then
            report("CompName") = Company.Name
            report("CompAddress") = Company.Address & "   تلفن: " & Company.Tel1
        End If
        report("Tarikhaz") = txtTarikhAz.Text
        report("Tarikhta") = txtTarikhTa.Text

        Dim dt As New DataTable()

        Dim col_Level As New DataColumn("Level")
        Dim col_Code As New DataColumn("Code")
        Dim col_Name As New DataColumn("Name")
        Dim col_Fld1 As New DataColumn("Fld1")
        Dim col_Fld2 As New DataColumn("Fld2")
        Dim col_Fld3 As New DataColumn("Fld3")
        Dim col_Fld4 As New DataColumn("Fld4")
        Dim col_Fld5 As New DataColumn("Fld5")
        Dim col_Fld6 As New DataColumn("Fld6")
        Dim col_Fld7 As New DataColumn("Fld7")
        Dim col_Fld8 As New DataColumn("Fld8")
        Dim col_Fld9 As New DataColumn("Fld9")

        dt.Columns.Add(col_Level)
        dt.Columns.Add(col_Code)
        dt.Columns.Add(col_Name)
        dt.Columns.Add(col_Fld1)
        dt.Columns.Add(col_Fld2)
        dt.Columns.Add(col_Fld3)
        dt.Columns.Add(col_Fld4)
        dt.Columns.Add(col_Fld5)
        dt.Columns.Add(col_Fld6)
        dt.Columns.Add(col_Fld7)
        dt.Columns.Add(col_Fld8)
        dt.Columns.Add(col_Fld9)

        ' Items are late-bound Objects, so members such as Level and Fld10 are resolved at run
        ' time. An item lacking one of them fails inside the loop.
        Dim query As IEnumerable(Of Object)
        query = aa

        Dim oQuery = From np In query
                     Where np IsNot Nothing _
                     Select np

        query = oQuery.AsQueryable()

        jam()

        For Each item As Object In query
            Dim row2 As DataRow = dt.NewRow
              row2("Level") = item.Level
              row2("Code") = item.Code
              ' Name and Fld1 each join two source members with a space. Every later column then
              ' takes the next source field, shifted by one: column Fld2 gets item.Fld3, and so on
              ' up to column Fld9, which gets item.Fld10.
              row2("Name") = item.Name & " " & item.Family
              row2("Fld1") = item.Fld1 & " " & item.Fld2
              row2("Fld2") = item.Fld3
              row2("Fld3") = item.Fld4
              row2("Fld4") = item.Fld5
              row2("Fld5") = item.Fld6
              row2("Fld6") = item.Fld7
              row2("Fld7") = item.Fld8
              row2("Fld8") = item.Fld9
              row2("Fld9") = item.Fld10

              dt.Rows.Add(row2)

        Next


        ' Report and report are the same variable, since Visual Basic names are case-insensitive.
        Report("SHU") = p1
        Report("NAV") = p2
        Report("TAR_SOD") = p3
        Report("FOJRI") = p4
        Report("VAZ") = p5
        Report("OzviateHeat") = p6
        Report("OzviatNaz") = p7
        Report("SharikNaze") = p8
        Report("naore") = p9
        Report("MAA_JRS") = p10
        Report("TARKH_TA") = p11
        Report("TARKH_AZ") = p13
        Report("jam_fl4") = p14
        Report("jam_fl7") = p15
        Report("jam_fl8") = p16
        Report("jam_fl1") = p12
        Report("jam_fl2") = p17
        Report("jam_fl3") = p18
        Report("jam_fl6") = p19
        Report("jam_fl9") = p20
        Report("jam_fl10") = p21
        Report("jam_fl5") = p22
        Report("jam_fl11") = p23
        Report("jam_fl12") = p24

        ' The dictionary is synchronized before RegData registers dt under "Table", the name the
        ' template's data source is expected to use.
        Report.Dictionary.Synchronize()

        Report.RegData("Table", dt)

        ' These StiOptions settings are global rather than per report, so they also apply to any
        ' other viewer opened later in the application.
        StiOptions.Viewer.Windows.ShowPrintButton = True
        StiOptions.Viewer.Windows.ShowOpenButton = False
        StiOptions.Viewer.Windows.ShowSaveButton = True
        StiOptions.Viewer.Windows.ShowBookmarksPanel = False
        StiOptions.Viewer.Windows.ShowSendEMailButton = False
        StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

        StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "\Report\localization\fa.xml")

        Report.Show(True)

    End Sub

End Class
