' Builds and shows a Stimulsoft summary report for the rows listed in the window's data grid.
' PrintHolocaustTitr first reads t to compute money and weight totals, most of them counted once
' per ShomareBarname. It joins those totals into one summary string. It then loads the report
' layout, reusing a compiled copy cached per runtime version, and passes the filter text boxes and
' the summary as report variables. Finally it filters the tt field in place, turns each remaining
' row into a DataTable row, registers that table as "dt", sets the global viewer options and shows
' the report.
#Region " Option Statements "

Option Explicit On

#End Region

#Region " Imports Statements "

Imports System.IO
Imports System.Runtime.InteropServices
Imports MhclassLib
Imports Stimulsoft.Report

#End Region


Partial Public Class KholaseMaliVazni
    Inherits System.Windows.Window





    Private Sub PrintHolocaustTitr()

        ' Count is compared with the string "0", which Option Strict Off allows by conversion.
        ' When the grid is empty the user only gets a message, and no totals or report are built.
        If datagrid.Items.Count = "0" Then
            PersianMessageBox_Mhclass.Show("اطلاعاتی برای نمایش یافت نشد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            Exit Sub
        End If

        Dim goodPriceTotal As Int64 = 0
        Dim serviceCostTotal As Int64 = 0
        Dim AnbardariTotal As Int64 = 0
        Dim ZaroratCostTotal As Int64 = 0
        ' Grouping by ShomareBarname and taking each group's first row counts per-waybill values
        ' once, however many rows a waybill has. For example, a waybill on three rows, each with
        ' kolkeraye 500, adds 500 rather than 1500. Every total that uses this
        ' GroupBy/FirstOrDefault chain follows the same rule.
        Dim sumKerayeTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.kolkeraye))
        Dim SumPishKerayeTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.Pishkeraye))

        Dim PishKerayeEmtiazi As Decimal = 0

        ' Builds PishKerayeEmtiazi from the same one-row-per-waybill set as the totals above.
        ' Parsing is done with Double and the result is assigned to a Decimal at the end.
        Try
            Dim tempPishKerayeAvarez = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).ToList
            Dim sumPishKerayeEmtiazi As Double = 0
            For Each item As Sp_MaliVazni_Result In tempPishKerayeAvarez.ToList
                ' Worked example: with kolkeraye 1000, MeghdarKomisiomKham 100 and
                ' MaliatKomisiomKham 9, a flagged waybill adds 1109. An unflagged waybill with
                ' Pishkeraye 200 and the same kolkeraye adds 1200.
                If item.KolKerayeBaKomision = True Then
                    sumPishKerayeEmtiazi += Double.Parse(item.kolkeraye) + Double.Parse(item.MeghdarKomisiomKham) + Double.Parse(item.MaliatKomisiomKham)
                Else
                    sumPishKerayeEmtiazi += Double.Parse(item.Pishkeraye) + Double.Parse(item.kolkeraye)
                End If

            Next
            PishKerayeEmtiazi = sumPishKerayeEmtiazi
        Catch ex As Exception
            PishKerayeEmtiazi = 0
            PersianMessageBox_Mhclass.Show("خطا: " & ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try

        Dim AvarezeKerayeTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.MaliatKomisiomKham))
        Dim JaryMostaqimeGoodTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.JaryMostaqimeGoodOnValue))
        Dim MaliatGoodTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.MaliatGoodOnValue))
        Dim AvarezeMostaqimGoodTotal As Object = t.Select(Function(q) q).AsEnumerable.GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.AvarezMostaqimGoodOnValue))
        ' This sum is grouped by waybill, so a multi-row waybill adds its commission once.
        Dim KolayCommisionKharjTotal As Object = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.MeghdarKomisiomKham))
        Dim MaliatCommisionKharjTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.MaliatKomisiomKham))
        Dim AvarezakhzshodehTolidiTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.AvarezAkhzShode))
        Dim MaliatAkhzTolidiTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.MaliatAkhzShode))
        Dim AvarezPasAndazTotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.AvarezPasAndaz))
        Dim MaliatPasandaztotal As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.MaliatPasandaz))

        ' These three totals are not grouped, so they add up every row of t. Convert.ToInt64
        ' rounds halves to even, so a sum of 2.5 becomes 2 and 3.5 becomes 4.
        goodPriceTotal = Convert.ToInt64(t.Select(Function(q) q).Sum(Function(q) Convert.ToDecimal(q.ArzeshKala)))
        serviceCostTotal = Convert.ToInt64(t.Select(Function(q) q).Sum(Function(q) Convert.ToDecimal(q.ArzeshKhadamatLoading)))
        AnbardariTotal = Convert.ToInt64(t.Select(Function(q) q).Sum(Function(q) Convert.ToDecimal(q.ArzeshKhadamatUnloading)))

        Dim R1Total As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.ArzeshAfzoodeTahvilNashode))

        Dim R3Charkhe As Decimal = t.Select(Function(q) q).GroupBy(Function(q) q.ShomareBarname).Select(Function(q) q.FirstOrDefault).Sum(Function(q) Convert.ToDecimal(q.ArzeshAfzoodeCharkheNashode))

        ' Counts distinct ID values, which can differ from both the row count and the number of
        ' waybills.
        Dim djmg As Int64 = t.Select(Function(q) q).GroupBy(Function(q) q.ID).Count()


        Dim sum As String = ""
        ' The labels and values are joined in this fixed order into one string, which is passed to
        ' the report as "gozaresh". "N0" drops decimals and adds the current culture's thousand
        ' separators. PishKerayeEmtiazi is first rounded to Int64 in the same half-to-even way.
        sum = sum & " عدد" & djmg.ToString() & " جمع کارهای انجام فاکتور شده " &
            " وزن اصلی کالا (تن) :  " & Convert.ToDecimal(goodPriceTotal).ToString("N0") &
            " وزن کالا با حذف مازاد: " & Convert.ToDecimal(serviceCostTotal).ToString("N0") &
            " خروج بار تداوم :  " & Convert.ToDecimal(AnbardariTotal).ToString("N0") &
            " کرایه کل: " & Convert.ToDecimal(AvarezeMostaqimGoodTotal).ToString("N0") &
            " عوارض مصوب: " & Convert.ToDecimal(KolayCommisionKharjTotal).ToString("N0") &
            " عوارض برداشت: " & Convert.ToDecimal(R1Total).ToString("N0") &
            " مالیات عوارض مصوب: " & Convert.ToDecimal(sumKerayeTotal).ToString("N0") &
            " پیش پرداخت کرایه: " & AvarezPasAndazTotal.ToString("N0") &
            " باقی مانده کرایه: " & MaliatCommisionKharjTotal.ToString("N0") &
            " عوارض برداخت شده : " & AvarezakhzshodehTolidiTotal.ToString("N0") &
            " مالیات عوارض برداخت شده : " & MaliatAkhzTolidiTotal.ToString("N0") &
            " عوارض پس انداز: " & Convert.ToInt64(PishKerayeEmtiazi).ToString("N0") &
            " مالیات عوارض پس انداز: " & SumPishKerayeTotal.ToString("N0") &
            " وده نشده تحویل گیرنده :  " & AvarezeKerayeTotal.ToString("N0") &
            " وده نشده تحویل گیرنده با برگشت :  " & Convert.ToDecimal(R3Charkhe).ToString("N0") &
            " وده نشده تحویل گیرنده(کرایه اضافه) :  " & JaryMostaqimeGoodTotal.ToString("N0") &
            " وده نشده تحویل گیرنده با برگشت کرایه اضافه :  " & MaliatGoodTotal.ToString("N0")


        Dim report As New StiReport
        ' The layout file must exist under the application's base directory; the loaded object is
        ' used below to get the cache name.
        report.Load(AppDomain.CurrentDomain.BaseDirectory & "\report\StiKholase.mrt")


        ' The compiled-report cache lives under LocalApplicationData, then "Ixroren", then the CLR
        ' version string. A different runtime therefore compiles and keeps its own copy.
        Dim myPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        myPath = Path.Combine(myPath, "Ixroren")
        myPath = Path.Combine(myPath, RuntimeEnvironment.GetSystemVersion)
        Dim reportPath As String = Path.Combine(myPath, report.GetReportAssemblyCacheName)
        ' When a cached assembly exists, it replaces the report object just loaded. Otherwise the
        ' layout is compiled into that path, and the folder is created first. All variables below
        ' are set on whichever object results.
        If File.Exists(reportPath) Then
            report = StiReport.GetReportFromAssembly(reportPath, True)
        Else
            If Not Directory.Exists(myPath) Then Directory.CreateDirectory(myPath)
            report.Compile(reportPath)
        End If
        ' Without a CompanyInf row the company name and code stay unset.
        Dim SazmanInformation = DB.CompanyInf.Select(Function(q) q).FirstOrDefault
        If SazmanInformation IsNot Nothing Then
            report("CompanyName") = SazmanInformation.Name.ToString
            report("CompanyCode") = SazmanInformation.SazmanCode.ToString
        End If
        report("dateAz") = txtTarikhAz.Text
        report("DateTa") = txtTarikhTa.Text

        report("SaatAz") = txtSaatAz.Text
        report("SaatTa") = txtSaatTa.Text


        ' Each optional field is sent as a single space when blank, so the variable is always
        ' assigned. Only the family box decides this case, so a first name entered without a
        ' family name is dropped.
        If txtsendfamily.Text <> "" Then
            report("SenderInfo") = txtnamesender.Text & " " & txtsendfamily.Text
        Else
            report("SenderInfo") = " "
        End If

        If txthooshmandriver.Text <> "" Then
            report("driversmhoshmand") = txthooshmandriver.Text
        Else
            report("driversmhoshmand") = " "
        End If

        ' The plate variable is a single space only when both the plate and serial boxes are
        ' empty. Otherwise the two are joined with a space, even if one of them is blank.
        If txtpelakvasile.Text = "" And txtserialvasile.Text = "" Then
            report("pelakvasile") = " "
        Else
            report("pelakvasile") = txtpelakvasile.Text & " " & txtserialvasile.Text
        End If

        If txtbargir.Text = "" Then
            report("bargir") = " "
        Else
            report("bargir") = txtbargir.Text
        End If

        ' As with the sender, only the family box decides whether the receiver's name is sent.
        If txtsendfamilygirande.Text = "" Then
            report("SenderInfoG") = " "
        Else
            report("SenderInfoG") = txtnameGirande.Text & " " & txtsendfamilygirande.Text
        End If

        If txtshahrmaghsad.Text = "" Then
            report("CityInfoG") = " "
        Else
            report("CityInfoG") = txtshahrmaghsad.Text
        End If

        If txtsahamdar.Text = "" Then
            report("SahamdarInfoG") = " "
        Else
            report("SahamdarInfoG") = txtsahamdar.Text
        End If
        If txtCitySelect.Text = "" Then
            report("CityInfoGir") = " "
        Else
            report("CityInfoGir") = txtCitySelect.Text
        End If

        If txtOstanSelect.Text = "" Then
            report("OstanInfoG") = " "
        Else
            report("OstanInfoG") = txtOstanSelect.Text
        End If
        If txtkala.Text = "" Then
            report("kalaSelect") = " "
        Else
            report("kalaSelect") = txtkala.Text
        End If
        If txtkalaTozih.Text = "" Then
            report("kalatozihat") = " "
        Else
            report("kalatozihat") = txtkalaTozih.Text
        End If
        report("textSh1") = txtsh1.Text
        report("textSh2") = txtsh2.Text
        report("gozaresh") = sum


        ' The columns are created without a type, so they default to String, and each field
        ' assigned below is stored as text.
        Dim Dt = New DataTable()

        Dim DtColTrDate = New DataColumn("TrDate")
        Dim DtColBarname = New DataColumn("BarnameInfo")
        Dim DtColSender = New DataColumn("SenderInfo")
        Dim DtColGirande = New DataColumn("GirandeInfo")
        Dim DtColDriver = New DataColumn("DriverInfo")
        Dim DtColSerialVasile = New DataColumn("SerialVasileInfo")
        Dim DtColSerialNameKala = New DataColumn("NameKalaoInfo")
        Dim DtColMbda = New DataColumn("MabdaGhabz")
        Dim DtColmaghsad = New DataColumn("Maghsad")
        Dim DtColVazn = New DataColumn("Vazn")
        Dim DtColkerayepaye = New DataColumn("KerayePaye")

        Dt.Columns.Add(DtColTrDate)
        Dt.Columns.Add(DtColBarname)
        Dt.Columns.Add(DtColSender)
        Dt.Columns.Add(DtColGirande)
        Dt.Columns.Add(DtColDriver)
        Dt.Columns.Add(DtColSerialVasile)
        Dt.Columns.Add(DtColSerialNameKala)
        Dt.Columns.Add(DtColMbda)
        Dt.Columns.Add(DtColmaghsad)
        Dt.Columns.Add(DtColVazn)
        Dt.Columns.Add(DtColkerayepaye)
        ' This reassigns the tt field itself, so rows with no ShomareBarname stay removed for any
        ' later use of tt. The filter runs in memory, then the result is wrapped back as
        ' IQueryable.
        tt = tt.AsEnumerable().Where(Function(q) q.ShomareBarname IsNot Nothing).AsQueryable
        For Each item As Sp_MaliVazni_Result In tt

            Dim DtRow = Dt.NewRow

            DtRow("TrDate") = item.tarikhsodoor
            DtRow("BarnameInfo") = item.ShomareBarname & " -" & item.SerialBarname

            DtRow("SenderInfo") = item.nameSender & " " & item.FamilySender
            DtRow("GirandeInfo") = item.GirandeName & " " & item.GirandeFamily

            DtRow("DriverInfo") = item.NameDriver1 & " " & item.FamilyDriver1

            Dim strSerial As String = ""

            ' The plate is reformatted by its shape. A 5-character plate gets the prefix and is
            ' kept as is. A 6-character plate or one containing "-" is split and reordered.
            Try
                Dim serial5 As String = item.pelakVasile

                If serial5.Length = 5 Then
                    strSerial = "ایران " & serial5
                End If

                ' Trace for "12A345": first is "12", first1 is "A" and last is "345". The result
                ' is the prefix, then PersianNum("345"), then "A", then PersianNum("12").
                If serial5.Length = 6 Then
                    Dim first As String = serial5.Substring(0, 2).ToString
                    Dim first1 As String = serial5.Substring(2, 1).ToString
                    Dim last As String = serial5.Substring(3, 3).ToString
                    strSerial = "ایران " & PersianNum(last) & first1 & PersianNum(first)

                End If

                ' This check runs after the length checks, so it overrides them. Trace for
                ' "12-AB345": first is "12", last is "-AB" and last1 is "345". Any plate with "-"
                ' that is shorter than 8 characters makes Substring throw. A plate of another
                ' length with no "-" leaves strSerial empty.
                If serial5.IndexOf("-") > -1 Then

                    Dim first As String = serial5.Substring(0, 2).ToString
                    Dim last As String = serial5.Substring(2, 3).ToString
                    Dim last1 As String = serial5.Substring(5, 3).ToString
                    strSerial = "ایران " & PersianNum(last1) & last & PersianNum(first)

                End If
            Catch ex As Exception
                ' A null plate, which fails at Length, or a too-short hyphenated plate falls back
                ' to the raw pelakVasile value.
                strSerial = item.pelakVasile
            End Try


            DtRow("SerialVasileInfo") = strSerial

            DtRow("NameKalaoInfo") = item.NameasliKala

            DtRow("MabdaGhabz") = item.GirandeCityName

            DtRow("Maghsad") = item.VaznKala

            DtRow("Vazn") = item.KerayePaye

            DtRow("KerayePaye") = ""

            Dt.Rows.Add(DtRow)
        Next

        report.Dictionary.Synchronize()
        ' The table is registered under the name "dt", which the layout's data source must use.
        report.RegData("dt", Dt)


        ' StiOptions settings are static, so they also apply to every later Stimulsoft viewer in
        ' this process, not just this report.
        StiOptions.Viewer.Windows.ShowPrintButton = True
        StiOptions.Viewer.Windows.ShowOpenButton = False
        StiOptions.Viewer.Windows.ShowSaveButton = True
        StiOptions.Viewer.Windows.ShowBookmarksPanel = False
        StiOptions.Viewer.Windows.ShowSendEMailButton = False
        StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
        StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "report\fa.xml")

        report.Show(True)




    End Sub

End Class
