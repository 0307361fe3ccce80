' Builds and shows a financial summary report. Totals are computed from the result set t, the
' form's filter text boxes are passed in as report variables, and detail rows come from tt loaded
' into a DataTable. The StiReport template is compiled once into an assembly cached under the
' user's local application data folder, in a subfolder per runtime version, and that assembly is
' reused on later calls. The method reads the fields t, tt and db and the form's text boxes, so
' these must be filled before it runs. It also narrows the shared tt field to rows whose
' Kerayehsodoor is True.
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Export
Imports System.IO
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports MhclassLib
Imports System.Runtime.InteropServices
Imports Stimulsoft.Report.Controls
Imports System.Runtime.CompilerServices
Imports Xceed.Wpf.Toolkit

Partial Public Class KholaseMaliVazni
    Inherits System.Windows.Window

    ''' <summary>
    ''' Works in four stages: sum the totals, load or compile the report, set the report variables
    ''' from the filters, then register the detail DataTable and open the viewer.
    ''' </summary>
    Private Sub ShowReport()
        ' When the grid's item count equals the number parsed from the txtredirectmes1 resource,
        ' only the txtredirectmes2 message is shown and no report is built.
        If datagrid.Items.Count = CDbl(My.Resources.txtredirectmes1) Then
            PersianMessageBox_Mhclass.Show(My.Resources.txtredirectmes2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Else
            ' These four are Int64 but receive Decimal values, so VB rounds to the nearest integer
            ' with ties going to even; a total of 2.5 is stored as 2.
            Dim jam_pishkeraye As Int64 = 0
            Dim jam_kerayehmigirand As Int64 = 0
            Dim jam_havalehmigirand As Int64 = 0
            Dim jam_sayerKerayehAvarez As Int64 = 0
            ' Declared as Object, so these hold boxed Decimals and are converted back with
            ' Convert.ToDecimal when formatted.
            Dim jam_kerayeh_do_tarafeh As Object
            Dim jam_hagsazman As Object
            Dim jam_hazineyeBiroon As Decimal
            Dim jam_sayerBedehkariBastanekar As Decimal
            Dim jam_HazineyeEnteghal As Decimal
            Dim jam_bastanekarHazineyeMishavad As Decimal
            Dim jam_havalepardakhtmishavad As Decimal
            Dim jam_mandeh As Decimal
            Dim JamKolKerayehKhalazBaKomision As Decimal
            Dim jam_SayerBedehkariMoshtari As Decimal
            Dim jam_BedehkarHazineyeMishavad As Decimal
            Dim jam_SayerHazayenDaryafty As Decimal
            Dim jam_BastanakarPardakhtMishavad As Decimal
            Dim jam_SayerHazayen As Decimal
            Dim jam_hazineyeDaryafty As Decimal

            ' Grouping by ShomareBarname and taking each group's first row counts per-waybill
            ' amounts once, even when a waybill spans several rows. For example, waybill 100 on
            ' two rows with 500 each plus waybill 101 with 300 sums to 800, not 1300.
            jam_hazineyeBiroon = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.HazaneBiroonDarMabdae))
            jam_SayerBedehkariMoshtari = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.SayerBedehkariMoshtari))
            Try
                ' Uses the same one-row-per-waybill list, so each waybill adds to the total
                ' exactly once.
                Dim listBarname As List(Of Sp_MaliVazni_Result) = t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).ToList
                Dim MablaghGirvande As Double = 0
                For Each item In listBarname.ToList
                    If item.KolKerayeBaKomision = True Then
                        ' With commission included, the waybill adds kolkeraye plus the commission
                        ' and its tax. For example, 1000 + 50 + 5 adds 1055; otherwise it adds
                        ' Pishkeraye + kolkeraye.
                        MablaghGirvande += Double.Parse(item.kolkeraye) + Double.Parse(item.MeghdarKomisiomKham) + Double.Parse(item.MaliatKomisiomKham)
                    Else
                        MablaghGirvande += Double.Parse(item.Pishkeraye) + Double.Parse(item.kolkeraye)
                    End If
                Next
                JamKolKerayehKhalazBaKomision = MablaghGirvande
            Catch ex As Exception

                ' If any value fails to parse, the whole total falls back to 0 and the error text
                ' is shown. The remaining totals and the report still go ahead.
                JamKolKerayehKhalazBaKomision = 0
                PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            End Try
            jam_BedehkarHazineyeMishavad = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.BedehkarHazineyeMishavad))
            jam_SayerHazayenDaryafty = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.SayerHazayenDaryafty))
            jam_BastanakarPardakhtMishavad = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.bastanakarPardakhtMishavad))
            jam_kerayeh_do_tarafeh = Convert.ToDecimal(t.Select(Function(x) x).AsEnumerable.GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.kerayehdotarafeh))
            ' Unlike the grouped sums, HaghSazman is summed over every row, so a waybill appearing
            ' on three rows contributes three times.
            jam_hagsazman = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).Sum(Function(x) x.HaghSazman))
            jam_HazineyeEnteghal = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.HazineyeEnteghal))
            jam_bastanekarHazineyeMishavad = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.bastanekarHazineyeMishavad))
            jam_havalepardakhtmishavad = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.havalepardakhtmishavad))
            jam_sayerBedehkariBastanekar = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.SayerBedehkariBastanakar))
            jam_mandeh = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.mandeh))
            ' These four totals are also taken over all rows rather than one row per waybill.
            jam_pishkeraye = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).Sum(Function(x) x.Pishkeraye))
            jam_kerayehmigirand = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).Sum(Function(x) x.kerayehmigirand))
            jam_havalehmigirand = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).Sum(Function(x) x.havalehmigirand))
            jam_SayerHazayen = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).Sum(Function(x) x.SayerHazayen))
            jam_hazineyeDaryafty = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname.ToString).Select(Function(g) g.First).Sum(Function(x) x.hazineyedaryafty))
            ' Counts distinct waybill numbers, grouping on the raw value rather than its string
            ' form.
            Dim tedadkol As Int64 = Convert.ToDecimal(t.AsEnumerable.Select(Function(x) x).GroupBy(Function(x) x.ShomareBarname).Count)
            Dim txttedad As String

            txttedad = ""
            ' The summary is one string of resource labels alternating with totals formatted by
            ' Strformat, in a fixed order that the report's txtJam variable displays as is. The
            ' commission total is passed through CLng first, so 1055.5 becomes 1056.
            txttedad = txttedad & My.Resources.txtrepcountbarname & tedadkol.ToString & My.Resources.txtKerayehVaghei_Montagheleshodeh &
                Convert.ToDecimal(jam_pishkeraye).ToString(My.Resources.Strformat) & My.Resources.txtHavalehVaghei_Montagheleshodeh &
                Convert.ToDecimal(jam_kerayehmigirand).ToString(My.Resources.Strformat) & My.Resources.txtHavalehVaghei_Doreh &
                Convert.ToDecimal(jam_havalehmigirand).ToString(My.Resources.Strformat) & My.Resources.txtHavalehVaghei_PasAzKasr &
                Convert.ToDecimal(jam_kerayeh_do_tarafeh).ToString(My.Resources.Strformat) & My.Resources.txtTaarifPayeh &
                Convert.ToDecimal(jam_hagsazman).ToString(My.Resources.Strformat) & My.Resources.txtTaarifNovsanHaghSazman &
                Convert.ToDecimal(jam_SayerHazayen).ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsanSayerHazayen &
                Convert.ToDecimal(jam_hazineyeBiroon).ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsan_HaghizniBiroon &
                jam_sayerBedehkariBastanekar.ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsanSayer_Bedehkari_Bastankar &
                jam_HazineyeEnteghal.ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsan_Hazinehaye_Enteghal_Ensheabha_Moghadari &
                jam_bastanekarHazineyeMishavad.ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsanBastanekar_Hazineh_Mishavad &
                jam_havalepardakhtmishavad.ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsanHavaleh_Pardakht_Mishavad &
                CLng(JamKolKerayehKhalazBaKomision).ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsanSayerBedehkariMoshtari &
                jam_SayerBedehkariMoshtari.ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsanBedehkar_Hazineh_Mishavad &
                jam_BedehkarHazineyeMishavad.ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsanHazineh_Daryafty &
                Convert.ToDecimal(jam_hazineyeDaryafty).ToString(My.Resources.Strformat) & My.Resources.txtKerayehNovsan_Sayer_Hazayen_Daryafty &
                jam_SayerHazayenDaryafty.ToString(My.Resources.Strformat) & My.Resources.txtDaryaftNovsanMablaghKerayehVaghei &
                jam_BastanakarPardakhtMishavad.ToString(My.Resources.Strformat)

            ' The template is loaded from the application folder even on cached runs, because its
            ' assembly cache name determines the cache file path.
            Dim report As New StiReport
            report.Load(AppDomain.CurrentDomain.BaseDirectory & My.Resources.TmpPathPelaokReportKholaseMalivazni)
            Dim mypath As String
            mypath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            mypath = System.IO.Path.Combine(mypath, My.Resources.TmpPathmhmoamd)
            mypath = System.IO.Path.Combine(mypath, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
            ' The path has the form LocalApplicationData\TmpPathmhmoamd\runtime version\cache
            ' name. Including the runtime version keeps assemblies compiled under different
            ' runtimes apart.
            Dim fileAddress As String = System.IO.Path.Combine(mypath, report.GetReportAssemblyCacheName)

            ' A cached assembly replaces the loaded template entirely. Otherwise the folder is
            ' created if needed and the template is compiled to that path, so the next call takes
            ' this branch.
            If (System.IO.File.Exists(fileAddress)) Then
                report = StiReport.GetReportFromAssembly(fileAddress, True)
            Else
                If (Not System.IO.Directory.Exists(mypath)) Then
                    Dim dir As DirectoryInfo = System.IO.Directory.CreateDirectory(mypath)
                End If
                report.Compile(fileAddress)
            End If

            ' Assumes the CompanyInf table has at least one row; only the first row's name and
            ' code are shown.
            Dim CompanyInf = (From x In db.CompanyInf).FirstOrDefault()

            report.Item(My.Resources.txtSazmanName) = CompanyInf.Name.ToString()
            report.Item(My.Resources.txtSazmanCode) = CompanyInf.SazmanCode.ToString()

            report.Item(My.Resources.txtRepportTarikhAz) = txtTarikhAz.Text
            report.Item(My.Resources.txtRepportTarikhTa) = txtTarikhTa.Text
            report.Item(My.Resources.txtSaatAz) = txtSaatAz.Text
            report.Item(My.Resources.txtSaatTa) = txtSaatTa.Text

            ' Empty filters are shown as the txtempty placeholder. The sender is tested on the
            ' family name only, and when it is present it is joined to the first name with the
            ' Txt2Dot separator.
            If txtsendfamily.Text <> "" Then
                report.Item(My.Resources.Txtsender) = txtnamesender.Text & My.Resources.Txt2Dot & txtsendfamily.Text
            Else
                report.Item(My.Resources.Txtsender) = My.Resources.txtempty
            End If
            If txthooshmandriver.Text <> "" Then
                report.Item(My.Resources.txthooshmandriver) = txthooshmandriver.Text
            Else
                report.Item(My.Resources.txthooshmandriver) = My.Resources.txtempty
            End If
            ' The vehicle placeholder is used only when both plate and serial are empty; otherwise
            ' the two are joined with two spaces.
            If txtpelakvasile.Text = "" And txtserialvasile.Text = "" Then
                report.Item(My.Resources.txtKharedarname) = My.Resources.txtempty
            Else
                report.Item(My.Resources.txtKharedarname) = txtpelakvasile.Text & "  " & txtserialvasile.Text
            End If
            If txtbargir.Text = "" Then
                report.Item(My.Resources.txtbargir) = My.Resources.txtempty
            Else
                report.Item(My.Resources.txtbargir) = txtbargir.Text
            End If
            ' As with the sender, only the receiver's family name decides whether the placeholder
            ' is used.
            If txtsendfamilygirande.Text = "" Then
                report.Item(My.Resources.Txtsendergirande) = My.Resources.txtempty
            Else
                report.Item(My.Resources.Txtsendergirande) = txtnameGirande.Text & My.Resources.Txt2Dot & txtsendfamilygirande.Text
            End If
            If txtshahrmaghsad.Text = "" Then
                report.Item(My.Resources.Txtshahrmaghsad) = My.Resources.txtempty
            Else
                report.Item(My.Resources.Txtshahrmaghsad) = txtshahrmaghsad.Text
            End If
            If txtsahamdar.Text = "" Then
                report.Item(My.Resources.Txtsahamdar) = My.Resources.txtempty
            Else
                report.Item(My.Resources.Txtsahamdar) = txtsahamdar.Text
            End If
            If txtCitySelect.Text = "" Then
                report.Item(My.Resources.lblCity) = My.Resources.txtempty
            Else
                report.Item(My.Resources.lblCity) = txtCitySelect.Text
            End If
            If txtOstanSelect.Text = "" Then
                report.Item(My.Resources.lblostan) = My.Resources.txtempty
            Else
                report.Item(My.Resources.lblostan) = txtOstanSelect.Text
            End If
            If txtkala.Text = "" Then
                report.Item(My.Resources.txtKala) = My.Resources.txtempty
            Else
                report.Item(My.Resources.txtkala) = txtkala.Text
            End If
            If txtkalaTozih.Text = "" Then
                report.Item(My.Resources.txtkalaTozih) = My.Resources.txtempty
            Else
                report.Item(My.Resources.txtkalaTozih) = txtkalaTozih.Text
            End If
            ' These three variables are set without any empty check; txtJam receives the summary
            ' string built above.
            report.Item(My.Resources.txtSh0) = txtsh1.Text
            report.Item(My.Resources.Txtsh1) = txtsh2.Text
            report.Item(My.Resources.txtJam) = txttedad


            ' The columns are named by resource strings, and rows are filled by those same names,
            ' so the template's data source must use identical column names.
            Dim dt As New DataTable()
            Dim kol1 As New DataColumn(My.Resources.txTarikhSodoor)
            Dim kol2 As New DataColumn(My.Resources.txtshomareBarname)
            Dim kol5 As New DataColumn(My.Resources.txtmabdakhabar)
            Dim kol6 As New DataColumn(My.Resources.txtColBargir)
            Dim kol7 As New DataColumn(My.Resources.txtVasile)
            Dim kol8 As New DataColumn(My.Resources.Txtkerayehpaye)
            Dim kol9 As New DataColumn(My.Resources.txtBimeKala)
            Dim kol10 As New DataColumn(My.Resources.txtBimehSahamdaran)
            Dim kol11 As New DataColumn(My.Resources.txtkolkolkeraye)
            Dim kol12 As New DataColumn(My.Resources.txtHavalehVaghei)
            Dim kol13 As New DataColumn(My.Resources.txtkerayehtarkibi)
            Dim kol14 As New DataColumn(My.Resources.txtColKala)


            dt.Columns.Add(kol1)
            dt.Columns.Add(kol2)
            dt.Columns.Add(kol5)
            dt.Columns.Add(kol6)
            dt.Columns.Add(kol7)
            dt.Columns.Add(kol8)
            dt.Columns.Add(kol9)
            dt.Columns.Add(kol10)
            dt.Columns.Add(kol11)
            dt.Columns.Add(kol12)
            dt.Columns.Add(kol13)
            dt.Columns.Add(kol14)

            ' Reassigns the shared tt field after filtering in memory. Calling ShowReport again
            ' applies the same predicate, so the row set stays the same.
            tt = tt.AsEnumerable.Where(Function(x) x.Kerayehsodoor = True).AsQueryable
            For Each c In tt
                Dim nr As System.Data.DataRow = dt.NewRow()
                nr(My.Resources.txTarikhSodoor) = c.tarikhsodoor
                nr(My.Resources.txtshomareBarname) = c.ShomareBarname
                nr(My.Resources.txtmabdakhabar) = c.GirandeCityName
                nr(My.Resources.txtColBargir) = c.nameBargir

                ' Builds a display form of the plate that starts with the codedorost1 prefix. A
                ' plate of any other length, with no vrgh1 marker, stays an empty string.
                Dim txtpelaktarkibi As String = ""
                Try
                    Dim pelak As String = c.pelakVasile
                    ' A five-character plate is kept whole after the prefix.
                    If pelak.Length = 5 Then

                        txtpelaktarkibi = My.Resources.codedorost1 & pelak
                    End If
                    ' A six-character plate splits as 2+1+3 and is reassembled number, letter,
                    ' leading pair; for example "12A345" becomes prefix, pnum22("345"), "A",
                    ' pnum22("12").
                    If pelak.Length = 6 Then

                        Dim pishShomare As String = pelak.Substring(0, 2).ToString
                        Dim namad As String = pelak.Substring(2, 1).ToString
                        Dim shomare As String = pelak.Substring(3, 3).ToString
                        txtpelaktarkibi = My.Resources.codedorost1 & pnum22(shomare) & namad & pnum22(pishShomare)
                    End If
                    ' Checked after the length tests, so a plate containing vrgh1 overrides them
                    ' and splits as 2+3+3 characters.
                    If Not pelak.IndexOf(My.Resources.vrgh1) = -1 Then
                        Dim pishShomare As String = pelak.Substring(0, 2).ToString
                        Dim namad As String = pelak.Substring(2, 3).ToString
                        Dim shomare As String = pelak.Substring(5, 3).ToString
                        txtpelaktarkibi = My.Resources.codedorost1 & pnum22(shomare) & namad & pnum22(pishShomare)
                    End If
                Catch ex As Exception

                    ' A null plate, or one too short for the Substring calls, ends up here and the
                    ' raw plate value is used unchanged.
                    txtpelaktarkibi = c.pelakVasile
                End Try
                nr(My.Resources.txtVasile) = txtpelaktarkibi


                nr(My.Resources.Txtkerayehpaye) = c.KerayePaye
                nr(My.Resources.txtBimeKala) = c.BimeKala
                nr(My.Resources.txtBimehSahamdaran) = c.HaghSazman
                nr(My.Resources.txtkolkolkeraye) = c.sahamdarName
                ' The txtHavalehVaghei column is always left blank; the other cells copy record
                ' fields as they are.
                nr(My.Resources.txtHavalehVaghei) = ""
                nr(My.Resources.txtkerayehtarkibi) = c.NameasliKala
                nr(My.Resources.txtColKala) = c.Namekalafarei
                dt.Rows.Add(nr)

            Next

            ' Synchronize runs before RegData so that the dictionary matches the compiled report,
            ' and the table is then registered under the tarkibatVaMojodyAnbar73 name.
            report.Dictionary.Synchronize()
            report.RegData(My.Resources.tarkibatVaMojodyAnbar73, dt)
            ' These viewer options are static settings, so they also apply to any other Stimulsoft
            ' viewer opened later in the process.
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & My.Resources.TmpPathStiOptions)
            ' Localization is loaded from the application folder just before the report is shown,
            ' so the viewer uses it.
            report.Show(True)
        End If
    End Sub
End Class
