' Computes summary totals from the rows of t and shows them in a Stimulsoft report, together with
' the filter values typed into the window. PrintReport first computes every total, packs them into
' one delimited string, and then loads or compiles the report template. It fills the report
' variables from the company record and the text boxes, and then opens the viewer. Amounts that
' belong to a whole barname are summed once per ShomareBarname, while the load columns are summed
' over every row.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.Entity
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components
Imports MhclassLib
Imports Xceed.Wpf.Toolkit
Imports System.IO

Partial Public Class KholaseMaliVazni
    Inherits Window

    Sub PrintReport()
        Dim sumBar As Long = 0
        Dim sumBarHooshmand As Long = 0
        Dim sumBarFarHasht As Long = 0
        Dim sumPishkeraye As Long = 0
        Dim sumKolkeraye As Long = 0

        ' Grouping by ShomareBarname and keeping only the first row of each group counts a
        ' barname's amounts once, even when several rows share that barname. For example, two rows
        ' with barname 5 and MeghdarKomisiomKham 100 each add 100, not 200.
        Dim jamMeghdarKomisionKham As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.MeghdarKomisiomKham)))
        Dim jamMaliatKomisionKham As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.MaliatKomisiomKham)))

        Dim jamKolBaKomision As Decimal
        Try
            ' The same one-row-per-barname list feeds this loop. Any exception inside the loop,
            ' such as a failed parse, replaces the whole total with 0 through the Catch block.
            Dim barnameList = t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).ToList()
            Dim total As Double = 0
            For Each item In barnameList.ToList()
                ' Barnames without kolkeraye add nothing to either branch.
                If IsNothing(item.kolkeraye) Then Continue For
                ' A flagged barname adds kolkeraye plus the raw commission and its tax, so
                ' kolkeraye 1000, commission 50 and tax 5 give 1055. An unflagged barname adds
                ' Pishkeraye and kolkeraye, so 300 and 1000 give 1300, and it is skipped when
                ' Pishkeraye is missing.
                If item.KolKerayeBaKomision = True Then
                    total += Double.Parse(CStr(item.kolkeraye.Value)) + Double.Parse(CStr(item.MeghdarKomisiomKham.Value)) + Double.Parse(CStr(item.MaliatKomisiomKham.Value))
                Else
                    If IsNothing(item.Pishkeraye) Then Continue For
                    total += Double.Parse(CStr(item.Pishkeraye)) + Double.Parse(CStr(item.kolkeraye.Value))
                End If
            Next
            jamKolBaKomision = CDec(total)
        Catch ex As Exception
            jamKolBaKomision = 0
        End Try

        Dim jamRiteBaKomision As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.RiteBaKomision)))
        Dim jamAvarezAzSoo As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.AvarezAzSoo_Vasile)))
        Dim jamAvarezBeSoo As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.AvarezBeSoo_Vasile)))
        ' CLng rounds the decimal sum to a whole number before it is stored in the Long.
        sumPishkeraye = CLng(Convert.ToDecimal(t.Select(Function(r) r).AsEnumerable().GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.Pishkeraye))))
        sumKolkeraye = CLng(Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).AsEnumerable().GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.kolkeraye))))
        Dim jamMeghdarKomision As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.MeghdarKomision)))
        Dim jamMaliatKomision As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.MaliatKomision)))
        Dim jamBimeh As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.Bimeh)))
        Dim jamRite As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.Rite)))
        Dim jamAvarezCarSahebi As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.AvarezAzSoo_CarSahebi)))
        ' Bar, BarHooshmand, BarFarHasht and Bar_Saman are not grouped, so every row's load is
        ' added, including rows that share a barname.
        sumBar = CLng(Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).Sum(Function(r) CDec(r.Bar))))
        sumBarHooshmand = CLng(Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).Sum(Function(r) CDec(r.BarHooshmand))))
        sumBarFarHasht = CLng(Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).Sum(Function(r) CDec(r.BarFarHasht))))
        Dim jamKerayeRanande As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.ShomareBarname).Select(Function(grp) grp.First()).Sum(Function(r) CDec(r.KerayeRanande)))
        Dim jamSaman As Decimal = Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).Sum(Function(r) CDec(r.Bar_Saman)))
        ' This is the number of distinct id_Vasile values, because each group becomes one count.
        Dim tedadVasile As Long = CLng(Convert.ToDecimal(t.AsEnumerable().Select(Function(r) r).GroupBy(Function(r) r.id_Vasile).Count()))

        Dim location As String = ""
        ' The sums are packed into one string of "#n=value" pairs numbered 1 to 18, each formatted
        ' with thousands separators and no decimals. For example, sumBar 12345 becomes
        ' "#2=12,345". The whole string is passed to the report as parameter1, so the template
        ' must split it using the same numbers.
        location = location & "#1=" & tedadVasile.ToString() & "#2=" & Convert.ToDecimal(sumBar).ToString("#,##0") &
                   "#3=" & Convert.ToDecimal(sumBarHooshmand).ToString("#,##0") &
                   "#4=" & Convert.ToDecimal(sumBarFarHasht).ToString("#,##0") &
                   "#5=" & Convert.ToDecimal(sumPishkeraye).ToString("#,##0") &
                   "#6=" & Convert.ToDecimal(sumKolkeraye).ToString("#,##0") &
                   "#7=" & Convert.ToDecimal(jamKerayeRanande).ToString("#,##0") &
                   "#8=" & Convert.ToDecimal(jamMeghdarKomisionKham).ToString("#,##0") &
                   "#9=" & jamRite.ToString("#,##0") &
                   "#10=" & jamMeghdarKomision.ToString("#,##0") &
                   "#11=" & jamMaliatKomision.ToString("#,##0") &
                   "#12=" & jamBimeh.ToString("#,##0") &
                   "#13=" & CLng(jamKolBaKomision).ToString("#,##0") &
                   "#14=" & jamMaliatKomisionKham.ToString("#,##0") &
                   "#15=" & jamRiteBaKomision.ToString("#,##0") &
                   "#16=" & Convert.ToDecimal(jamSaman).ToString("#,##0") &
                   "#17=" & jamAvarezAzSoo.ToString("#,##0") &
                   "#18=" & jamAvarezBeSoo.ToString("#,##0")


        ' The condition is constant, so this block runs on every call.
        If True Then
            Try
                Dim report As New StiReport()

                ' The template is loaded from the Reports folder under the application's base
                ' directory, and its cache name is computed from this loaded template.
                report.Load(AppDomain.CurrentDomain.BaseDirectory & "Reports\KholaseMaliyatVazni.mrt")

                ' The compiled-report cache lives under
                ' LocalApplicationData\StimulReports\<runtime version>. Each runtime version
                ' therefore gets its own folder of compiled assemblies.
                Dim userapppathdata = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                userapppathdata = Path.Combine(userapppathdata, "StimulReports")
                userapppathdata = Path.Combine(userapppathdata, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
                Dim fileapppathdata As String = Path.Combine(userapppathdata, report.GetReportAssemblyCacheName())

                ' When a compiled assembly already exists for this cache name, it replaces the
                ' loaded template and compilation is skipped. Otherwise the folder is created if
                ' needed, and the template is compiled to that path so the next call can reuse it.
                If File.Exists(fileapppathdata) Then
                    report = StiReport.GetReportFromAssembly(fileapppathdata, True)
                Else
                    If Directory.Exists(userapppathdata) = False Then
                        Dim dir As DirectoryInfo = Directory.CreateDirectory(userapppathdata)
                    End If

                    report.Compile(fileapppathdata)
                End If

                ' Only the first CompanyInf record is read. With no record, the company name and
                ' code variables are not assigned here.
                Dim Company = _db.CompanyInf.Select(Function(C) C).FirstOrDefault
                If Company IsNot Nothing Then
                    report("_CompanyName") = Company.Name.ToString()
                    report("_CompanyCode") = Company.SazmanCode.ToString()
                End If
                report("_DateFrom") = txtTarikhAz.Text
                report("_DateTo") = txtTarikhTa.Text
                report("_TimeFrom") = txtSaatAz.Text
                report("_TimeTo") = txtSaatTa.Text
                ' Only the family name box is tested. If it is empty, "----" is shown even when a
                ' first name was typed, and otherwise the result is "first/family".
                If txtsendfamily.Text <> "" Then
                    report("_Sender") = txtnamesender.Text & "/" & txtsendfamily.Text
                Else
                    report("_Sender") = "----"
                End If
                If txthooshmandriver.Text <> "" Then
                    report("_Hooshmand") = txthooshmandriver.Text
                Else
                    report("_Hooshmand") = "----"
                End If
                ' "----" appears only when both plate boxes are empty. If just one is filled, the
                ' result still contains the slash, for example "12A345/".
                If txtpelakvasile.Text = "" And txtserialvasile.Text = "" Then
                    report("_Pelak") = "----"
                Else
                    report("_Pelak") = txtpelakvasile.Text & "/" & txtserialvasile.Text
                End If
                If txtbargir.Text = "" Then
                    report("_bargir") = "----"
                Else
                    report("_bargir") = txtbargir.Text
                End If
                ' As with the sender, only the family box decides between "----" and
                ' "name/family".
                If txtsendfamilygirande.Text = "" Then
                    report("_GirandeName") = "----"
                Else
                    report("_GirandeName") = txtnameGirande.Text & "/" & txtsendfamilygirande.Text
                End If
                If txtshahrmaghsad.Text = "" Then
                    report("_namemaghsad") = "----"
                Else
                    report("_namemaghsad") = txtshahrmaghsad.Text
                End If
                If txtsahamdar.Text = "" Then
                    report("_namesahamdar") = "----"
                Else
                    report("_namesahamdar") = txtsahamdar.Text
                End If
                If txtCitySelect.Text = "" Then
                    report("_CityName") = "----"
                Else
                    report("_CityName") = txtCitySelect.Text
                End If
                If txtOstanSelect.Text = "" Then
                    report("_OstanName") = "----"
                Else
                    report("_OstanName") = txtOstanSelect.Text
                End If
                If txtkala.Text = "" Then
                    report("_KalaName") = "----"
                Else
                    report("_KalaName") = txtkala.Text
                End If
                If txtkalaTozih.Text = "" Then
                    report("_Tozihat") = "----"
                Else
                    report("_Tozihat") = txtkalaTozih.Text
                End If


                ' These two labels are copied as typed, with no "----" fallback.
                report("_lbl1") = txtsh1.Text
                report("_lbl2") = txtsh2.Text

                report("parameter1") = location

                ' Synchronize runs after every variable has been assigned and before the report is
                ' shown.
                report.Dictionary.Synchronize()

                ' Set the viewer's options
                StiOptions.Viewer.Windows.ShowPrintButton = True
                ' StiOptions settings are static, so these viewer choices also affect any other
                ' Stimulsoft viewer opened later in the process.
                StiOptions.Viewer.Windows.ShowOpenButton = False
                StiOptions.Viewer.Windows.ShowSaveButton = True
                StiOptions.Viewer.Windows.ShowBookmarksPanel = False
                StiOptions.Viewer.Windows.ShowSendEMailButton = False
                StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
                ' The Persian localization file is loaded again on every print, from the
                ' Localization folder under the base directory.
                StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Localization\fa.xml")

                ' View report
                report.Show(True)
            Catch ex As Exception
                ' Failures while loading, compiling, querying or showing end up here. Only the
                ' exception message is shown, and nothing is rethrown to the caller.
                PersianMessageBox_Mhclass.Show(ex.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End Try
        End If


    End Sub
End Class
