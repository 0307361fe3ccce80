' Builds and shows a Stimulsoft report from the rows in ReportItems. PrepareReport loads the
' KholaseMali.mrt template, or reuses a compiled copy cached per runtime version when one exists.
' It fills title variables from the first company record and the two date boxes, then keeps only
' the Person or Corp rows, depending on the combo selection. From those rows it computes string
' totals into class members, which are copied into report variables at the end. Each kept row also
' becomes a row of a DataTable that is registered with the report. ParseAmount gives the lenient
' string-to-number conversion that several totals use.
Imports System.IO
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.Data.OleDb

Imports Stimulsoft.Report

Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Base
Imports Stimulsoft.Report.Dialogs

Imports MhclassLib

Partial Public Class KholaseMali
    Inherits System.Windows.Window

    ''' <summary>
    ''' Runs as one pass that has to keep this order: guard check, template load or cache, title
    ''' variables, row filter, totals, data table, variable assignment, data registration, then
    ''' viewer settings and display.
    ''' </summary>
    Private Sub PrepareReport()
        ' The count is compared with a string, so VB converts it before comparing. When the grid
        ' holds exactly 4192 items, a warning is shown and no report is built.
        If (datagrid.Items.Count = "4192") Then
            PersianMessageBox_Mhclass.Show("MoavaghUnavailable", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        '''''''''''''''' Loading Stimulsoft report
        ' Create a new report instance
        Dim report = New StiReport()
        ' Load a report from a file
        report.Load(AppDomain.CurrentDomain.BaseDirectory & "Pages\Rpt\KholaseMali.mrt")

        ' The cache path is LocalApplicationData\Stimulsoft\<runtime version>\<cache name>, so
        ' each runtime version keeps its own compiled copy of the template.
        Dim fileName As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        fileName = Path.Combine(fileName, "Stimulsoft")
        fileName = Path.Combine(fileName, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())

        Dim compiledReport As String
        compiledReport = Path.Combine(fileName, report.GetReportAssemblyCacheName())

        ' On a cache hit, the template loaded above is replaced by the instance from the compiled
        ' assembly. All later variable and data assignments go to that instance.
        If File.Exists(compiledReport) Then
            report = Stimulsoft.Report.StiReport.GetReportFromAssembly(compiledReport, True)
        Else
            ' Creates the cache folder on the first run so that Compile can write the assembly
            ' there; the next call then takes the cache branch.
            If (System.IO.Directory.Exists(fileName) = False) Then
                System.IO.Directory.CreateDirectory(fileName)
            End If
            report.Compile(compiledReport)
        End If

        ' Only the first company record is used. If there is none, the company title variables are
        ' never set and keep whatever the template holds.
        Dim FCompanyInf = db.CompanyInf.Select(Function(p) p).FirstOrDefault

        If FCompanyInf IsNot Nothing Then
            report.Item("TitleCompanyName") = FCompanyInf.Name
            report.Item("TitleCompanyAddress") = FCompanyInf.Address + " - تلفن " + FCompanyInf.Tel1
        End If
        report.Item("TitleDateRange") = txtTarikhAz.Text
        report.Item("TitleDateRangeTo") = txtTarikhTa.Text

        ' The column names set here are the field names the report reads from the registered
        ' table, and the row loop below fills them by the same names.
        Dim dt As DataTable
        dt = New DataTable()

        Dim DCodeMeli As Data.DataColumn = New Data.DataColumn("NationalCode")
        Dim DName As Data.DataColumn = New Data.DataColumn("Name")
        Dim DPhone As Data.DataColumn = New Data.DataColumn("Phone1")
        Dim DAddress As Data.DataColumn = New Data.DataColumn("Address")
        Dim DTel As Data.DataColumn = New Data.DataColumn("Tel")
        Dim DBed As Data.DataColumn = New Data.DataColumn("Bed")
        Dim DBestan As Data.DataColumn = New Data.DataColumn("Bestan")
        Dim DAsliHaghAb As Data.DataColumn = New Data.DataColumn("AsliHaghAb")
        Dim DHaghamalAb As Data.DataColumn = New Data.DataColumn("HaghamalAb")
        Dim DSoodAb As Data.DataColumn = New Data.DataColumn("SoodAb")
        Dim DBestane As Data.DataColumn = New Data.DataColumn("Bestane")
        dt.Columns.Add(DCodeMeli)
        dt.Columns.Add(DName)
        dt.Columns.Add(DPhone)
        dt.Columns.Add(DAddress)
        dt.Columns.Add(DTel)
        dt.Columns.Add(DBed)
        dt.Columns.Add(DBestan)
        dt.Columns.Add(DAsliHaghAb)
        dt.Columns.Add(DHaghamalAb)
        dt.Columns.Add(DSoodAb)
        dt.Columns.Add(DBestane)

        ' Combo index 3 keeps the Person rows; every other index, including no selection, keeps
        ' the Corp rows. The Chk-based total, SumMoavagh and the two Total*AmlakRem values read
        ' the unfiltered ReportItems instead.
        Dim QTalabKar = ReportItems

        '' shakhs
        If (combo.SelectedIndex = 3) Then
            QTalabKar = QTalabKar.AsEnumerable.Where(Function(p) p.Type = "Person").AsQueryable
        Else
            QTalabKar = QTalabKar.AsEnumerable.Where(Function(p) p.Type = "Corp").AsQueryable
        End If
            ' The counts and sums are stored as strings because they are passed straight into
            ' report variables.
            BedCount = QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Count.ToString()
            BstCount = QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Count.ToString()
            TotalCount = QTalabKar.Count.ToString()
            BstItemCount = QTalabKar.AsEnumerable.Where(Function(p) (p.BstItemCur <> Nothing)).Count.ToString()

            ' Each total sits in its own Try block, so a conversion or sum failure in one sets
            ' only that total to "0" and leaves the others alone.
            Try
                SumBstItemCur = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstItemCur).ToString())
            Catch ex As Exception
                SumBstItemCur = "0"
            End Try

            Try
                SumBedItemCur = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedItemCur).ToString())
            Catch ex As Exception
                SumBedItemCur = "0"
            End Try

            Try
                SumItemCur = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) (p.BedRec = True Or p.BstRec = True)).Sum(Function(p) p.BedItemCur + p.BstItemCur).ToString())
            Catch ex As Exception
                SumItemCur = "0"
            End Try

            Try
                SumBedTasCur = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedTasCur).ToString())
            Catch ex As Exception
                SumBedTasCur = "0"
            End Try

            Try
                SumBstTasCur = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstTasCur).ToString())
            Catch ex As Exception
                SumBstTasCur = "0"
            End Try

            Try
                SumBedBs = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedBs).ToString())
            Catch ex As Exception
                SumBedBs = "0"
            End Try

            Try
                SumBstBs = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstBs).ToString())
            Catch ex As Exception
                SumBstBs = "0"
            End Try

            Try
                SumBedAmlak = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedAmlak).ToString())
            Catch ex As Exception
                SumBedAmlak = "0"
            End Try

            Try
                SumBstAmlak = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstAmlak).ToString())
            Catch ex As Exception
                SumBstAmlak = "0"
            End Try


            Try
                SumBstItemCurRem = QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstItemCurRem).ToString()
            Catch ex As Exception
                SumBstItemCurRem = "0"
            End Try
            Try
                ' Only the checked rows count, whatever their Person or Corp type.
                Dim fti = ReportItems.AsEnumerable.Where(Function(p) p.Chk = True).ToList

                Dim sum As Double = 0.0
                ' A BedRec row adds BedItemCur + BedTasCur + BedBs, e.g. "100" + "20" + "5" = 125.
                ' Other rows add BedItem + BedItemCur. An empty or unparsable value counts as 0.
                For Each st In fti.ToList
                    If st.BedRec = True Then
                        sum += ParseAmount(st.BedItemCur) + ParseAmount(st.BedTasCur) + ParseAmount(st.BedBs)
                    Else
                        sum += ParseAmount(st.BedItem) + ParseAmount(st.BedItemCur)
                    End If

                Next

                SumSelectedItems = sum.ToString()
            Catch ex As Exception
                SumSelectedItems = "0"
            End Try

            ' Adds BedItemCurRem over the BedRec rows of the filtered set.
            Try
                SumBedItemCurRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedItemCurRem).ToString())
            Catch ex As Exception
                SumBedItemCurRem = "0"
            End Try

            Try
                ' Each row adds its two amounts as numbers.
                SumItemCurRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) (p.BedRec = True Or p.BstRec = True)).Sum(Function(p) ParseAmount(p.BedItemCurRem) + ParseAmount(p.BstItemCurRem)).ToString())
            Catch ex As Exception
                SumItemCurRem = "0"
            End Try

            Try
                SumTasCurRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstTasCurRem).ToString())
            Catch ex As Exception
                SumTasCurRem = "0"
            End Try

            Try
                SumBstBsRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstBsRem).ToString())
            Catch ex As Exception
                SumBstBsRem = "0"
            End Try

            Try
                SumBedBsRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedBsRem).ToString())
            Catch ex As Exception
                SumBedBsRem = "0"
            End Try

            Try
                ' This is the only total that also shows the exception message to the user before
                ' falling back to "0".
                SumAmlakRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstAmlakRem).ToString())
            Catch ex As Exception
                MsgBox(ex.Message.ToString)
                SumAmlakRem = "0"
            End Try

            Try
                SumBedRecAmlakRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedAmlakRem).ToString())
            Catch ex As Exception
                SumBedRecAmlakRem = "0"
            End Try

            '' moavagh
            Try
                ' Takes the BstRec rows from the unfiltered list. Within them, the BedRec flag
                ' still chooses between the three-part sum and the BedItem + BedItemCur sum, as in
                ' the checked-rows total above.
                Dim Moavagh = ReportItems.AsEnumerable.Where(Function(p) p.BstRec = True).ToList
                Dim mSum As Double = 0.0

                For Each st In Moavagh.ToList
                    If st.BedRec = True Then
                        mSum += ParseAmount(st.BedItemCur) + ParseAmount(st.BedTasCur) + ParseAmount(st.BedBs)
                    Else
                        mSum += ParseAmount(st.BedItem) + ParseAmount(st.BedItemCur)
                    End If
                Next
                SumMoavagh = mSum.ToString()
            Catch ex As Exception
                SumMoavagh = "0"
            End Try

            Try
                SumBstTasCurRem = Convert.ToString(QTalabKar.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstTasCurRem).ToString())
            Catch ex As Exception
                SumBstTasCurRem = "0"
            End Try
            Try
                ' Both Total* amounts come from the unfiltered ReportItems, so they cover Person
                ' and Corp rows together, unlike SumAmlakRem and SumBedRecAmlakRem.
                TotalBstAmlakRem = Convert.ToString(ReportItems.AsEnumerable.Where(Function(p) p.BstRec = True).Sum(Function(p) p.BstAmlakRem).ToString())
            Catch ex As Exception
                TotalBstAmlakRem = "0"
            End Try
            Try
                TotalBedAmlakRem = Convert.ToString(ReportItems.AsEnumerable.Where(Function(p) p.BedRec = True).Sum(Function(p) p.BedAmlakRem).ToString())
            Catch ex As Exception
                TotalBedAmlakRem = "0"
            End Try

        ' Adds one data row per filtered item. Phone1 is always written as empty, and Name joins
        ' the first name and the family name with a space.
        For Each item In QTalabKar
            Dim dr As DataRow
            dr = dt.NewRow()
            dr("NationalCode") = item.NationalCode
            dr("Name") = item.Name & " " & item.Family
            dr("Phone1") = ""
            dr("Address") = item.Address1 & " - " & item.Address2
            dr("Bed") = item.Bed
            dr("Bestan") = item.Bestan
            Dim tel As String = ""
            Dim t As Double
            Try
                ' If Tel is Nothing, reading Length throws, and the Catch stores the raw value.
                Dim rawTel As String = item.Tel
                ' A 5-character value only gets the "050" prefix, so "12345" becomes "05012345".
                If (rawTel.Length = 5) Then
                    tel = "050" + rawTel
                End If
                ' A 6-character value is split 2/1/3 and reordered. For "123456", v1="12", v2="3",
                ' v3="456", giving "050" + PersianNumberToEnglishNumber("456") + "3" +
                ' PersianNumberToEnglishNumber("12").
                If (rawTel.Length = 6) Then
                    Dim v1 = rawTel.Substring(0, 2).ToString
                    Dim v2 = rawTel.Substring(2, 1).ToString
                    Dim v3 = rawTel.Substring(3, 3).ToString
                    tel = "050" + PersianNumberToEnglishNumber(v3) + v2 + PersianNumberToEnglishNumber(v1)
                End If

                ' This check runs after the length checks and overrides them. It reads characters
                ' 0 to 7, so a value with a dash needs at least 8 characters. "12-45678" gives
                ' v1="12", v2="-45", v3="678". A shorter value such as "12-456" throws at
                ' Substring(5, 3), so the raw Tel is kept.
                If (rawTel.IndexOf("-") > -1) Then
                    Dim v1 = rawTel.Substring(0, 2).ToString
                    Dim v2 = rawTel.Substring(2, 3).ToString
                    Dim v3 = rawTel.Substring(5, 3).ToString
                    tel = "050" + PersianNumberToEnglishNumber(v3) + v2 + PersianNumberToEnglishNumber(v1)
                End If
            Catch ex As Exception
                ' Any failure while reformatting stores the original Tel text unchanged.
                tel = item.Tel
            End Try
            dr("Tel") = tel
            t = 0.0

            Try


                ' For BedRec rows, AsliHaghAb is BedItemCur + BedTasCur + BedBs, for example "100"
                ' + "20" + "5" = 125. Double.Parse is strict here, unlike ParseAmount. If any part
                ' fails to parse, the column is left unset for that row and only the local t is
                ' reset.
                If (item.BedRec = True) Then
                    t = Double.Parse(item.BedItemCur) + Double.Parse(item.BedTasCur) + Double.Parse(item.BedBs)
                    dr("AsliHaghAb") = Convert.ToDecimal(t)
                Else
                    ' For other rows, only BedItemCur is converted. A conversion failure again
                    ' leaves AsliHaghAb unset.
                    dr("AsliHaghAb") = Convert.ToDecimal(item.BedItemCur)
                End If
            Catch ex As Exception
                t = 0.0
            End Try

            ' These three columns copy the item values directly, with no parsing.
            dr("HaghamalAb") = item.BedAmlak
            dr("SoodAb") = item.BedAmlakRem
            dr("Bestane") = item.BstAmlakRem
            dt.Rows.Add(dr)
        Next
        ' Copies the computed strings into the report's named variables by indexer. Each variable
        ' gets the member listed on the same line, so renaming either side means editing this
        ' block.
        report("Vaziat") = TotalCount
        report("TamooDasti") = BstItemCount
        report("Thelip") = SumBstItemCur
        report("TahlipBakhsh") = SumBedItemCur
        report("SumaryAB") = SumItemCur
        report("AslHaghAb") = SumBedTasCur
        report("AslBstan") = SumBstTasCur
        report("HaghamalAbSum") = SumBedBs
        report("HaghamalBstan") = SumBstBs
        report("AmlakAb") = SumBedAmlak
        report("AmlakBstan") = SumBstAmlak
        report("ForuAb") = SumBstItemCurRem
        report("TahlipForKasr") = SumBedItemCurRem
        report("ForuKasrHaghamal") = SumItemCurRem
        report("ForuKasrBstan") = SumTasCurRem
        report("IdxForKasr") = SumSelectedItems
        report("IdxKasrHaghamal") = SumBstBsRem
        report("IdxKasrBstan") = SumBedBsRem
        report("AmlakForKasr") = SumAmlakRem
        report("AmlakKasrHaghamal") = SumBedRecAmlakRem
        report("MoavagKhod") = SumMoavagh
        report("HaghamalBstane") = SumBstTasCurRem
        report("AmlakBstanKol") = TotalBstAmlakRem
        report("AmlakAbKol") = TotalBedAmlakRem

        ' The dictionary is synchronized first; the table then reaches the report under the name
        ' DataSetData, which is the name the template has to use for its data.
        report.Dictionary.Synchronize()

        report.RegData("DataSetData", dt)

        ' Switch on the options for Windows Forms Viewer
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
        ' These viewer options are static settings, so they also apply to any other Stimulsoft
        ' viewer the process opens afterward.
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
        ' Change the language file for the localization data
        Stimulsoft.Report.StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Pages\Rpt\LNG-FA.xml")
        ' Show report to user
        report.Show(True)
    End Sub

    ''' <summary>
    ''' Returns 0 for Nothing, empty or text that does not parse under the current culture, so a
    ''' single bad field adds nothing instead of aborting a whole sum.
    ''' </summary>
    Private Function ParseAmount(ByVal value As String) As Double
        Dim d As Double
        If Double.TryParse(value, d) Then Return d
        Return 0.0
    End Function

End Class
