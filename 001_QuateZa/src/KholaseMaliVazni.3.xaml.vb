' Builds and shows a printable summary report of totals for the records loaded into the window.
' ChapKholaseMali stops with an error box when the datagrid is empty. Otherwise it computes totals
' from t and packs them into one block of tagged text. It then loads a Stimulsoft template,
' reusing a compiled copy from a per-user cache when one exists, and copies header values from the
' window's text boxes. A detail table is built from tt after keeping only rows whose hssaskerayeb
' is zero, registered as the report's "data" source, and shown in a viewer whose button options
' are set globally.
Imports System.Data.Entity
Imports System.IO
Imports MhclassLib
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Print
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Base
Imports System.Security
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data
Imports System.ServiceModel
Imports System.Windows.Threading
Imports Stimulsoft.Report.Components
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class KholaseMaliVazni
    Inherits System.Windows.Window

    ''' <summary>
    ''' Every step runs in one fixed sequence. The cached-report swap must come before any report
    ''' variable is assigned, because loading from the cache replaces the report object.
    ''' </summary>
    Private Sub ChapKholaseMali()

        ' Count is compared with the string "0", which VB converts to a number; when the grid
        ' holds no items only the error box is shown and nothing else runs.
        If datagrid.Items.Count = "0" Then
            Dim Result = PersianMessageBox_Mhclass.Show("هیچ رکوردی برای چاپ وجود ندارد",
                "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Else

            ' state6 to state8 are Long, so the three sums assigned to them below are rounded by
            ' CLng before formatting.
            Dim state6 As Long = 0
            Dim state7 As Long = 0
            Dim state8 As Long = 0
            ' Grouping by sahamdarName and taking each group's first row counts a value once per
            ' distinct sahamdarName, not once per row. With three rows for A holding 100 each and
            ' one row for B holding 50, the sum is 150, not 350. Most totals below use the same
            ' pattern.
            Dim state10 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.KerayePayeHonari)
            Dim state11 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.kerayeFarttargon)
            Dim state14 As Decimal
            Try
                ' Each distinct sahamdarName contributes one row. Where KolKerayeBaKomision is
                ' True, kolkeraye + MeghdarKomisiomKham + MaliatKomisiomKham are added (1000 + 50
                ' + 5 = 1055); otherwise Pishkeraye + kolkeraye.
                Dim lst = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).
            Select(Function(k) k.FirstOrDefault).ToList
                Dim jam As Double = 0
                For Each item In lst.ToList
                    If item.KolKerayeBaKomision = True Then
                        ' Each value goes through CStr and Double.Parse, so both steps use the
                        ' current culture; a nullable with no value throws from .Value.
                        jam += Double.Parse(CStr(item.kolkeraye.Value)) + Double.Parse(CStr(item.MeghdarKomisiomKham.Value)) + Double.Parse(CStr(item.MaliatKomisiomKham.Value))
                    Else
                        jam += Double.Parse(CStr(item.Pishkeraye)) + Double.Parse(CStr(item.kolkeraye.Value))
                    End If
                Next
                state14 = CDec(jam)
            Catch ex As Exception
                ' Any failure in the loop, such as a missing nullable value or an unparsable
                ' string, sets this total to zero and shows the message, but printing still goes
                ' on.
                state14 = 0
                PersianMessageBox_Mhclass.Show("خطا: " & ex.Message,
                    "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End Try
            Dim state17 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.janbiTrupieboorokhoroj)
            Dim state18 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.MeghdareKarmozd)
            Dim state20 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.Komision)
            Dim state21 = t.Select(Function(i) i).AsEnumerable.GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.KhodroHasanBarat)
            ' state22 sums over every row of t without grouping, so repeated sahamdarName rows all
            ' count.
            Dim state22 = t.AsEnumerable.Select(Function(i) i).Sum(Function(i) i.janbiTrupieKhoroj)
            Dim state23 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.SayerKosoorat)
            Dim state24 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.Maliat)
            Dim state25 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.TarefbarPayeayekolkeraye)
            Dim state26 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.MaliatarzeshAfzoode)
            Dim state27 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.maliatTozie)
            ' These three totals and state28 also use every row; CLng rounds to the nearest whole
            ' number, sending halves to the even neighbour, and throws when a value is outside the
            ' Long range.
            state6 = CLng(t.AsEnumerable.Select(Function(i) i).Sum(Function(i) i.Takhfif))
            state7 = CLng(t.AsEnumerable.Select(Function(i) i).Sum(Function(i) i.BarayAvarezGomrok))
            state8 = CLng(t.AsEnumerable.Select(Function(i) i).Sum(Function(i) i.tarefEzazieVazni))
            Dim state28 = t.AsEnumerable.Select(Function(i) i).Sum(Function(i) i.AvarezGomrok)
            Dim state29 = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(g) g.sahamdarName).Select(Function(k) k.FirstOrDefault).Sum(Function(i) i.Pishkeraye)

            ' cnt is the number of distinct GharardadID values, not the number of rows.
            Dim cnt As Long = t.AsEnumerable.Select(Function(i) i).GroupBy(Function(i) i.GharardadID).Count
            Dim state32 = ""


            ' The totals are packed into one text of tag pairs, one per line, which is passed to
            ' the report as variable X4. Which total lands in which tag is set only by these
            ' lines, so moving a state variable to another line changes what the template reads.
            ' N0 adds group separators and drops decimals in the current culture, e.g. 1234567
            ' becomes 1,234,567 under an English culture.
            state32 &= "<PishFactorRecords>" & cnt.ToString & "</PishFactorRecords>" & Environment.NewLine
            state32 &= "<jamKolkeraye>" & state6.ToString("N0") & "</jamKolkeraye>" & Environment.NewLine
            state32 &= "<jamdkolBarpaye>" & state7.ToString("N0") & "</jamdkolBarpaye>" & Environment.NewLine
            state32 &= "<jamkolfartargon>" & state8.ToString("N0") & "</jamkolfartargon>" & Environment.NewLine
            state32 &= "<jamkolPish>" & state21.ToString("N0") & "</jamkolPish>" & Environment.NewLine
            state32 &= "<jamkolKerayeHonari>" & state22.ToString("N0") & "</jamkolKerayeHonari>" & Environment.NewLine
            state32 &= "<jamkolkerayeFartTargonTT>" & state28.ToString("N0") & "</jamkolkerayeFartTargonTT>" & Environment.NewLine
            state32 &= "<jamkolBrg>" & state10.ToString("N0") & "</jamkolBrg>" & Environment.NewLine
            state32 &= "<jamkolkerayeBarayekhroj>" & state26.ToString("N0") & "</jamkolkerayeBarayekhroj>" & Environment.NewLine
            state32 &= "<jamkolkerayeMozd>" & state23.ToString("N0") & "</jamkolkerayeMozd>" & Environment.NewLine
            state32 &= "<jamkolkomision>" & state24.ToString("N0") & "</jamkolkomision>" & Environment.NewLine
            state32 &= "<jamkolkerayeKhodroHasan>" & state25.ToString("N0") & "</jamkolkerayeKhodroHasan>" & Environment.NewLine
            ' state14 is Decimal, so it is converted with CLng here to get the same rounding and
            ' format as the Long totals.
            state32 &= "<jamkolkerayeJanebiTarop>" & CLng(state14).ToString("N0") & "</jamkolkerayeJanebiTarop>" & Environment.NewLine
            state32 &= "<jamkolkerayeSayerKesourat>" & state11.ToString("N0") & "</jamkolkerayeSayerKesourat>" & Environment.NewLine
            state32 &= "<jamkolkerayeMaliyat>" & state17.ToString("N0") & "</jamkolkerayeMaliyat>" & Environment.NewLine
            state32 &= "<jamkoltafavot>" & state29.ToString("N0") & "</jamkoltafavot>" & Environment.NewLine
            state32 &= "<jamarzeshSE>" & state18.ToString("N0") & "</jamarzeshSE>" & Environment.NewLine
            state32 &= "<jamMaliyRemz>" & state20.ToString("N0")

            Dim report As New StiReport
            report.Load(AppDomain.CurrentDomain.BaseDirectory & "\Reportnew\Rpt\reportMaliKol.mrt")

            ' The compiled report is cached per user under
            ' LocalApplicationData\Stimulsoft\<runtime version>, so running on a different .NET
            ' runtime uses a new folder and triggers a fresh compile.
            Dim cacheDir = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            cacheDir = Path.Combine(cacheDir, "Stimulsoft")
            cacheDir = Path.Combine(cacheDir, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion)
            Dim fileAddress = Path.Combine(cacheDir, report.GetReportAssemblyCacheName())
            ' On first use the template is compiled into the cache file. Later calls replace the
            ' report object with one loaded from that assembly, which is why all variables are
            ' assigned only after this block.
            If Not File.Exists(fileAddress) Then
                If Not Directory.Exists(cacheDir) Then Directory.CreateDirectory(cacheDir)
                report.Compile(fileAddress)
            Else
                report = StiReport.GetReportFromAssembly(fileAddress, True)
            End If
            ' Only the first CompanyInf row is read, and at least one must exist, because scc.Name
            ' is dereferenced directly.
            Dim scc = (From sc In db.CompanyInf Select sc).FirstOrDefault
            report("T5") = scc.Name.ToString

            report("T6") = scc.SazmanCode.ToString


            report("DateAz") = txtTarikhAz.Text
            report("DateTa") = txtTarikhTa.Text
            report("SaatAz") = txtSaatAz.Text
            report("SaatTa") = txtSaatTa.Text
            ' The test is on the family box alone: when it is empty nameSefati is blank even if a
            ' name was typed.
            If txtsendfamily.Text <> "" Then
                report("nameSefati") = txtnamesender.Text & "(" & txtsendfamily.Text
            Else
                report("nameSefati") = ""

            End If

            If txthooshmandriver.Text <> "" Then
                report("MojodiVasileNagliye") = txthooshmandriver.Text
            Else
                report("MojodiVasileNagliye") = ""

            End If

            ' The plate line is blank only when both plate and serial are empty; with just one of
            ' them filled, the literal text between them is still printed.
            If txtpelakvasile.Text = "" And txtserialvasile.Text = "" Then
                report("pelakVasile") = ""

            Else
                report("pelakVasile") = txtpelakvasile.Text & "دارای سریال " & txtserialvasile.Text
            End If

            If txtbargir.Text = "" Then
                report("BarGir") = ""
            Else
                report("BarGir") = txtbargir.Text
            End If

            ' As with the sender, only the family box decides whether the receiver line is
            ' printed.
            If txtsendfamilygirande.Text = "" Then
                report("girandeMasoul") = ""
            Else
                report("girandeMasoul") = txtnameGirande.Text & "(" & txtsendfamilygirande.Text
            End If

            If txtshahrmaghsad.Text = "" Then
                report("ShahrMaghsad") = ""
            Else
                report("ShahrMaghsad") = txtshahrmaghsad.Text
            End If
            If txtsahamdar.Text = "" Then
                report("sahamdarC") = ""

            Else
                report("sahamdarC") = txtsahamdar.Text
            End If

            If txtCitySelect.Text = "" Then
                report("CityMaghsad") = ""
            Else
                report("CityMaghsad") = txtCitySelect.Text
            End If

            If txtOstanSelect.Text = "" Then
                report("OstanMaghsad") = ""
            Else
                report("OstanMaghsad") = txtOstanSelect.Text
            End If
            If txtkala.Text = "" Then
                report("kalaname") = ""
            Else
                report("kalaname") = txtkala.Text
            End If

            If txtkalaTozih.Text = "" Then
                report("KalaTozih") = ""
            Else
                report("KalaTozih") = txtkalaTozih.Text
            End If
            report("S1") = txtsh1.Text
            report("S2") = txtsh2.Text
            report("X4") = state32

            ' The columns are created without a type, so DataColumn makes each one String and the
            ' values assigned below are stored as text.
            Dim table As New DataTable

            Dim c1 As New DataColumn("tarikhsodoor")
            Dim c2 As New DataColumn("Shomare_bar")
            Dim c3 As New DataColumn("Girande")
            Dim c4 As New DataColumn("Bargir")
            Dim c5 As New DataColumn("VasileNagliye")
            Dim c6 As New DataColumn("BimeVasile")
            Dim c7 As New DataColumn("TakhfifLoading")
            Dim c8 As New DataColumn("HagheSazman")
            Dim c9 As New DataColumn("sahamdar")
            Dim c10 As New DataColumn("AvarezGomrok")

            table.Columns.Add(c1)
            table.Columns.Add(c2)
            table.Columns.Add(c3)
            table.Columns.Add(c4)
            table.Columns.Add(c5)
            table.Columns.Add(c6)
            table.Columns.Add(c7)
            table.Columns.Add(c8)
            table.Columns.Add(c9)
            table.Columns.Add(c10)
            ' The filter runs in memory after AsEnumerable, and its result is assigned back to tt
            ' itself, so anything reading tt later sees only rows whose hssaskerayeb is zero; a
            ' row whose hssaskerayeb has no value throws from .Value.
            tt = tt.AsEnumerable.Where(Function(i) i.hssaskerayeb.Value = 0).AsQueryable


            For Each it50 In tt
                Dim row2 As DataRow = table.NewRow()

                row2("tarikhsodoor") = it50.tarikhsodoor
                row2("Shomare_bar") = it50.ShomareBarname
                row2("Girande") = it50.GirandeCityName
                row2("Bargir") = it50.nameBargir

                ' fartargoon stays empty for a plate whose length is neither 5 nor 6 and that does
                ' not contain the word tested below.
                Dim fartargoon As String = ""
                Try
                    Dim pf = it50.pelakVasile
                    If pf.Length = 5 Then
                        fartargoon = " -- " & pf
                    End If
                    ' A six-character plate is split into its first two characters, its third, and
                    ' its last three, and is printed with the last three first: "12X345" gives "
                    ' -- " & ConvertNum("345") & "X" & ConvertNum("12").
                    If pf.Length = 6 Then
                        Dim a As String = pf.Substring(0, 2).ToString
                        Dim k As String = pf.Substring(2, 1).ToString
                        Dim d As String = pf.Substring(3, 3).ToString
                        fartargoon = " -- " & ConvertNum(d) & k & ConvertNum(a)
                    End If
                    ' This check runs after the length checks and overrides them. It takes
                    ' characters 0–1, 2–4 and 5–7, so a matching plate shorter than eight
                    ' characters throws.
                    If pf.IndexOf("ایران") > -1 Then
                        Dim a As String = pf.Substring(0, 2).ToString
                        Dim k As String = pf.Substring(2, 3).ToString
                        Dim d As String = pf.Substring(5, 3).ToString
                        fartargoon = " -- " & ConvertNum(d) & k & ConvertNum(a)
                    End If
                Catch ex As Exception
                    ' Any exception, including one from a plate that is Nothing, falls back to the
                    ' raw plate text.
                    fartargoon = it50.pelakVasile
                End Try
                row2("VasileNagliye") = fartargoon

                row2("BimeVasile") = it50.KerayePaye
                row2("TakhfifLoading") = it50.BimeKala
                row2("HagheSazman") = it50.HaghSazman
                row2("sahamdar") = it50.sahamdarName
                ' AvarezGomrok is always written as an empty string.
                row2("AvarezGomrok") = ""


                table.Rows.Add(row2)
            Next


            report.Dictionary.Synchronize()

            ' The table is registered under the name "data", which is the name the template's data
            ' source must use.
            report.RegData("data", table)
            ' StiOptions settings are static, so they apply to every Stimulsoft viewer opened
            ' later in the process, not only this one.
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Fa.xml")
            ' The True argument asks Stimulsoft to show the viewer as a dialog window.
            report.Show(True)

        End If

    End Sub


End Class
