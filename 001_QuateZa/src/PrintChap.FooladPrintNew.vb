Imports System.Data
Imports System.Data.Entity
Imports System.IO
Imports System.Linq
Imports System.Windows
Imports Microsoft.VisualBasic.CompilerServices
Imports Stimulsoft.Report
Imports System.Math
Imports MhclassLib

Partial Public Class PrintChap
    ''' <summary>
    ''' Builds a loading slip for the waybill with this id from FooladMashinNew12.mrt. It fills one
    ''' DataTable row per cargo line, registers the table as "Table" and shows it in the viewer.
    ''' Every failure ends in the message box, and the context is disposed in Finally.
    ''' </summary>
    Public Shared Sub FooladPrintNew(id As String)
        Dim ctx As New QuateZaEntities
        Try

            Dim stireport As New StiReport
            ' The template must be loaded even when a cached assembly exists, because
            ' GetReportAssemblyCacheName below is computed from it.
            stireport.Load(AppDomain.CurrentDomain.BaseDirectory & Resurces.reportPath + "FooladMashinNew12.mrt")

            Dim userProfile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            userProfile = System.IO.Path.Combine(userProfile, "QuateZa_App_Solutaion_Names")
            ' Keeping a cache folder per runtime version stops an assembly compiled under one
            ' runtime from being loaded under another.
            userProfile = System.IO.Path.Combine(userProfile, Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
            Dim Reportspath As String = System.IO.Path.Combine(userProfile, stireport.GetReportAssemblyCacheName())
            If System.IO.File.Exists(Reportspath) Then
                ' When a compiled copy is cached, it replaces the template loaded above.
                stireport = StiReport.GetReportFromAssembly(Reportspath, True)
            Else
                ' Compile writes the assembly into this folder, so the folder has to exist first.
                If Not System.IO.Directory.Exists(userProfile) Then
                    System.IO.Directory.CreateDirectory(userProfile)
                End If

                stireport.Compile(Reportspath)
            End If

            ' The same id is matched against Barnameh.ID here and against Barnameh_Kala.ParentID
            ' on the next lines. If no waybill matches, brn is Nothing, and the read of brn.ID
            ' further down throws into the outer Catch.
            Dim brn = ctx.Barnameh.Where(Function(x) x.ID = id).Select(Function(x) x).FirstOrDefault
            Dim cmpny = ctx.CompanyInf.Select(Function(x) x).FirstOrDefault
            Dim bk = ctx.Barnameh_Kala.Where(Function(x) x.ParentID = id).FirstOrDefault
            Dim bg = ctx.Barnameh_Girande.Where(Function(x) x.ParentID = bk.ID).OrderByDescending(Function(x) x.ID).FirstOrDefault
            Dim mmm = ctx.GarveraMogeyat
            ' Only the first cargo line's RadifBarbari is checked. With zero matching permit rows,
            ' the warning is shown and the method returns before any report is filled.
            Dim radifbarbari = mmm.Where(Function(x) x.ShMogeyat = bk.RadifBarbari).Count
            If radifbarbari <= 0 Then
                PersianMessageBox_Mhclass.Show("رادیف باربری در موجودی برای این بارنامه تعریف نشده است!", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
            ' The permit row of the first cargo line supplies the agency code, dates, times and
            ' NoeMehvar for every row. Per-line values come from mobaMogeyat instead.
            Dim AjansCode = ctx.GarveraMogeyat.Where(Function(x) x.ShMogeyat = bk.RadifBarbari).FirstOrDefault
            ' Columns made without a DataType hold strings, so each value assigned below is stored
            ' as text. The table name matches the name passed to RegData.
            Dim rpDt As New System.Data.DataTable("Table")

            Dim f1 As New DataColumn("Name")
            Dim f2 As New DataColumn("Shenavar")
            Dim f3 As New DataColumn("AjansCode")
            Dim f4 As New DataColumn("Phone1")
            Dim f5 As New DataColumn("ShBarnameh")
            Dim f6 As New DataColumn("TarikhAsli")
            Dim f7 As New DataColumn("Sat")
            Dim f8 As New DataColumn("ShomSaya1")
            Dim f12 As New DataColumn("startdate")
            Dim f13 As New DataColumn("starttime")
            Dim f14 As New DataColumn("enddate")
            Dim f15 As New DataColumn("endtime")
            Dim f16 As New DataColumn("tedadkol")
            Dim f17 As New DataColumn("SALON")
            Dim f18 As New DataColumn("CodeKala")
            Dim f19 As New DataColumn("Mekanizm")
            Dim f20 As New DataColumn("shomTakhsis")
            Dim f21 As New DataColumn("vazn")
            Dim f22 As New DataColumn("BarbariCode")
            Dim f23 As New DataColumn("Vaznkol")
            Dim f24 As New DataColumn("nameDriver1")
            Dim f25 As New DataColumn("HooshmandiDriver1")
            Dim f26 As New DataColumn("mobilDriver1")
            Dim f27 As New DataColumn("SerialGavahinameDriver1")
            Dim f30 As New DataColumn("HooshmandiVasile")
            Dim f31 As New DataColumn("NoeMehvar")
            Dim f32 As New DataColumn("VasileName")
            Dim f33 As New DataColumn("Image")
            Dim f34 As New DataColumn("KootajNumber")
            Dim f35 As New DataColumn("KootajTarikh")
            rpDt.Columns.Add("PelakVasile")
            rpDt.Columns.Add(f1)
            rpDt.Columns.Add(f2)
            rpDt.Columns.Add(f3)
            rpDt.Columns.Add(f4)
            rpDt.Columns.Add(f5)
            rpDt.Columns.Add(f6)
            rpDt.Columns.Add(f7)
            rpDt.Columns.Add(f8)
            rpDt.Columns.Add(f12)
            rpDt.Columns.Add(f13)
            rpDt.Columns.Add(f14)
            rpDt.Columns.Add(f15)
            rpDt.Columns.Add(f16)
            rpDt.Columns.Add(f17)
            rpDt.Columns.Add(f18)
            rpDt.Columns.Add(f19)
            rpDt.Columns.Add(f20)
            rpDt.Columns.Add(f21)
            rpDt.Columns.Add(f22)
            rpDt.Columns.Add(f23)
            rpDt.Columns.Add(f24)
            rpDt.Columns.Add(f25)
            rpDt.Columns.Add(f26)
            rpDt.Columns.Add(f27)
            rpDt.Columns.Add(f30)
            rpDt.Columns.Add(f31)
            rpDt.Columns.Add(f32)
            rpDt.Columns.Add(f33)
            rpDt.Columns.Add(f34)
            rpDt.Columns.Add(f35)
            ' There is no Order By, so the row order follows what the database returns. Company,
            ' waybill and driver fields repeat on every row.
            Dim GarveraMogeyats = ctx.Barnameh_Kala.Where(Function(x) x.ParentID = brn.ID)
            For Each kalaItem In GarveraMogeyats
                ' If a cargo line has no permit row, mobaMogeyat is Nothing and the block below
                ' throws into the outer Catch, so no report is shown at all.
                Dim mobaMogeyat = ctx.GarveraMogeyat.Where(Function(x) x.ShMogeyat = kalaItem.RadifBarbari).FirstOrDefault
                Dim row = rpDt.NewRow()
                row.Item("Name") = cmpny.Name
                row.Item("Shenavar") = cmpny.ShenaseMelli
                row.Item("AjansCode") = AjansCode.ajanscode.ToString
                row.Item("Phone1") = cmpny.Tel1
                row.Item("ShBarnameh") = brn.ShomareBarnameh
                row.Item("TarikhAsli") = brn.TarikhSodoor
                row.Item("Sat") = brn.saat
                Dim Hooshmandi
                ' The Try guards only this read. A failure substitutes an empty string.
                Try
                    Hooshmandi = brn.CodeMelliDriver1
                Catch ex As Exception
                    Hooshmandi = ""
                End Try

                ' Each field is trimmed, then padded and cut to a fixed width, and the fields are
                ' joined with CRLF: 11, plate chars 0-1, char 2, chars 3-5, 12, serial as is, 20,
                ' 20, 40, 5, 7, then a 70-space line. For example, Vazn 25 becomes "25   ". A
                ' plate shorter than three characters, or any null field, throws to the outer
                ' Catch. CDbl drops leading zeros from the agency code, so "0012" becomes "12".
                Dim sayaharf1 As String = Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(mobaMogeyat.ShMogeyat.Trim.PadRight(11, " ").Substring(0, 11).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(brn.PelakVasile.Trim.Substring(0, 2).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(brn.PelakVasile.Trim.Substring(2, 1).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(brn.PelakVasile.Trim.PadRight(6, " ").Substring(3, 3).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(brn.CityPelakVasile.Trim.PadRight(12, " ").Substring(0, 12).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(brn.SerialVasile.Trim.ToString.Trim) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(Hooshmandi.Trim.PadRight(20, " ").Substring(0, 20).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(brn.NameDriver1.Trim.PadRight(20, " ").Substring(0, 20).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(brn.FamilyDriver1.Trim.PadRight(40, " ").Substring(0, 40).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(kalaItem.Vazn.ToString.Trim.PadRight(5, " ").Substring(0, 5).ToString) & vbCrLf &
                    Barnameh_form.ConvertPersianNumbersToLatin_FooladNew(CDbl(AjansCode.ajanscode).ToString.Trim.PadRight(7, " ").Substring(0, 7).ToString) & vbCrLf &
                    "".PadRight(70, " ").ToString

                ' The clipboard is overwritten on each pass, so after the loop it holds the block
                ' for the last cargo line. The same replacements are applied to the text stored in
                ' ShomSaya1.
                Clipboard.SetText(sayaharf1.ToString.Replace("ﻱ", "ی").Replace("ﺁ", "آ").Replace("ﻕ", "ﻕ").Replace("ﻑ", "ﻑ").Replace("ﺣ", "ﺣ").Replace("ﺽ", "ﺽ").Replace("ﺩ", "ﺩ"))

                row.Item("ShomSaya1") = sayaharf1.ToString.Replace("ﻱ", "ی").Replace("ﺁ", "آ").Replace("ﻕ", "ﻕ").Replace("ﻑ", "ﻑ").Replace("ﺣ", "ﺣ").Replace("ﺽ", "ﺽ").Replace("ﺩ", "ﺩ")

                ' The dates and times come from the first line's permit row, so every row shows
                ' the same values.
                row.Item("startdate") = tarikhSplit(AjansCode.Sdate)
                row.Item("starttime") = AjansCode.Stime
                row.Item("enddate") = tarikhSplit(AjansCode.Edate)
                row.Item("endtime") = AjansCode.Etime
                row.Item("tedadkol") = mobaMogeyat.tedadkol
                row.Item("SALON") = mobaMogeyat.saloon
                row.Item("CodeKala") = mobaMogeyat.mahsoolcode
                row.Item("Mekanizm") = mobaMogeyat.mekanizm
                row.Item("shomTakhsis") = mobaMogeyat.maghsadcode & "-" & mobaMogeyat.maghsadname
                row.Item("vazn") = kalaItem.Vazn.ToString
                row.Item("BarbariCode") = kalaItem.RadifBarbari
                row.Item("Vaznkol") = mobaMogeyat.vaznkol

                row.Item("nameDriver1") = brn.NameDriver1 & " " & brn.FamilyDriver1
                row.Item("HooshmandiDriver1") = Hooshmandi & " " & brn.HooshmandDriver1
                row.Item("mobilDriver1") = brn.MobileDriver1
                row.Item("SerialGavahinameDriver1") = brn.ShGavahinameDriver1

                ' A five-character plate is printed after the fixed prefix as stored. A
                ' six-character plate is split 2/1/3 and reversed, so "12B345" becomes the prefix,
                ' then toPersianNumber("345"), "B", toPersianNumber("12").
                Try
                    Dim pl As String
                    pl = brn.PelakVasile
                    If pl.Length = 5 Then
                        row.Item("PelakVasile") = "ایران" & pl & " " & brn.SerialVasile & " " & brn.CityPelakVasile
                    End If
                    If pl.Length = 6 Then
                        Dim String1 As String = pl.Substring(0, 2).ToString
                        Dim String2 As String = pl.Substring(2, 1).ToString
                        Dim String3 As String = pl.Substring(3, 3).ToString
                        row.Item("PelakVasile") = "ایران" & toPersianNumber(String3) & String2 & toPersianNumber(String1) & " " & brn.SerialVasile & " " & brn.CityPelakVasile
                    End If
                    ' Characters 0-1, 2-4 and 5-7 are taken, so "12_B_345" gives "12", "_B_" and
                    ' "345". This needs at least eight characters, and when it matches it
                    ' overwrites any value set above.
                    If pl.IndexOf("_") > -1 Then
                        Dim String1 As String = pl.Substring(0, 2).ToString
                        Dim String2 As String = pl.Substring(2, 3).ToString
                        Dim String3 As String = pl.Substring(5, 3).ToString
                        row.Item("PelakVasile") = "ایران" & toPersianNumber(String3) & String2 & toPersianNumber(String1) & " " & brn.SerialVasile & " " & brn.CityPelakVasile
                    End If


                Catch ex As Exception
                    ' A null plate has already thrown in the block above, so this mainly handles
                    ' an underscore plate shorter than eight characters. In that case the raw
                    ' stored parts are printed.
                    row.Item("PelakVasile") = brn.PelakVasile & " " & brn.SerialVasile & " " & brn.CityPelakVasile
                End Try
                row.Item("HooshmandiVasile") = brn.HooshmandVasile
                row.Item("NoeMehvar") = AjansCode.NoeMehvar
                row.Item("VasileName") = brn.NameVasileKarkhane & " " & brn.NameBargir
                Try
                    ' The logo is a report variable, not a column, so it is set again with the
                    ' same image for each row. A null or unreadable image leaves it unset.
                    stireport("Logo") = System.Drawing.Image.FromStream(New IO.MemoryStream(cmpny.ImgNameSahebFoolad))
                Catch ee As Exception

                End Try
                row.Item("KootajNumber") = brn.KootajNumber
                row.Item("KootajTarikh") = brn.KootajTarikh

                rpDt.Rows.Add(row)
            Next
            ' The dictionary is synchronized before the table is registered under the name
            ' "Table", which the template's data source expects.
            stireport.Dictionary.Synchronize()
            stireport.RegData("Table", rpDt)
            ' StiOptions are process-wide statics, so these settings also apply to every viewer
            ' opened later.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

            ' The localization file is loaded before Show so the viewer opens with its labels.
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & Resurces.reportPath + "fa.xml")
            stireport.Show(True)
        Catch ee As Exception
            ' Failures are only shown here and never rethrown. This includes a missing permit row
            ' for any cargo line and a missing template.
            Dim a = PersianMessageBox_Mhclass.Show(ee.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Finally
            ' Finally also runs on the early Exit Sub after the permit warning, so the context is
            ' disposed on every path.
            ctx.Dispose()
        End Try
    End Sub

End Class
