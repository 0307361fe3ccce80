Imports System.Data.Entity
Imports System.Web
Imports System.Web.Services
Imports System.IO.Compression
Imports MhclassLib.PersianMessageBox_Mhclass
Imports JntNum2Text
Imports System.Net.Mail
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Windows.Markup
Imports PersianDate.Standard
Imports System.Xml.Serialization
Imports Newtonsoft.Json

Partial Public Class PrintChap

    ''' <summary>
    ''' Builds and previews the waybill for the Barnameh row whose ID equals the given string.
    ''' The template is loaded fresh on every call. Each field is filled from the waybill, its
    ''' goods rows and its latest receiver row, and placed from one SettingPrint row.
    ''' </summary>
    Public Shared Sub BARNAMEHRASMIPRINT(ByVal ID As String)
        ' GG begins as Nothing and only the guarded query below can set it. Every later read of GG
        ' has to survive Nothing: the G blocks catch and print "", the C6 block is skipped, and
        ' the address test checks GG before reading from it.
        Dim GG As Barnameh_Girande
        ' GGG is the running total weight for K16. As a Long it starts at 0, and nothing else
        ' adds to it.
        Dim GGG As Long
        ' One context serves every query in this call and is released only in the Finally at the
        ' end. BKs is enumerated late, for the BB1 list, so disposing earlier would make that
        ' enumeration fail and BB1 would keep its template text.
        Dim db As New QuateZaEntities
        ' SettingPrint is assigned once and then read by every block for its enable flag and its
        ' millimetre coordinates. Its Id also decides, in the goods section, whether K21, K26 and
        ' K31 are filled or switched off.
        Dim SettingPrint As SettingPrint
        ' AppConfig is first read after the O fields are done. Its two flags only switch which
        ' stored text fills the sender and receiver name and address fields, and they never change
        ' a coordinate.
        Dim AppConfig As ConfigApp
        ' Answer is read only for its IsKala flag, and that flag alone decides which SettingPrint
        ' row lays out the page.
        Dim Answer As CompanyInf
        ' BK feeds the single-row goods fields K1, K6, K21 and K26. The K11 and K16 totals and the
        ' BB1 list run their own queries over every goods row of the waybill instead.
        Dim BK As Barnameh_Kala
        ' Any exception that escapes the per-field blocks lands in the Catch at the end, which
        ' shows its message and skips Compile and Show. The Finally then disposes the context on
        ' every path out.
        Try

            ' A new report object is made on each call, so component edits done for one waybill
            ' never carry into the next preview. Each print starts from the template as saved on
            ' disk.
            Dim report As Stimulsoft.Report.StiReport = New Stimulsoft.Report.StiReport()
            ' The template is read from the Report folder under the application base
            ' directory. A missing or unreadable file throws to the outer handler before any
            ' database query runs.
            report.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\PrintRasmi.dat")
            ' All Left and Top values assigned below are read in the report unit, so this line
            ' must stay ahead of any positioning. The numbers kept in SettingPrint are
            ' therefore millimetres: Left = 25 puts a field 25 mm from the left of its
            ' container.
            report.ReportUnit = Stimulsoft.Report.StiReportUnitType.Millimeters
            ' Only the first CompanyInf row is read. Without any row, Answer is Nothing and
            ' the IsKala test below throws outside any inner Try. The outer handler then shows
            ' the error and nothing is previewed.
            Answer = db.CompanyInf.Select(Function(x) x).FirstOrDefault
            ' The starting value is always replaced by one of the two branches below, so the
            ' layout name depends only on IsKala and never on this initial string.
            Dim PrintType As String = "kala"
            ' IsKala picks the layout: True gives "kala" and anything else gives "nafti". If
            ' IsKala is a nullable Boolean holding Nothing, the comparison yields Nothing, If
            ' treats that as False, and the layout is "nafti".
            If Answer.IsKala = True Then
                ' The strings "kala" and "nafti" must match Id values stored in the SettingPrint
                ' table exactly. The later test on SettingPrint.Id compares against the same
                ' "kala" literal.
                PrintType = "kala"
            Else
                ' Example: IsKala False gives "nafti", and the row with Id "nafti" supplies every
                ' flag and coordinate. Later, K21, K26 and K31 are then filled and placed instead
                ' of being switched off.
                PrintType = "nafti"
            End If
            ' The layout row is looked up by the name picked above, and every field reads its
            ' Enabled flag and coordinates from this one row. If no row matches, SettingPrint
            ' is Nothing. Plain blocks then write their text but skip placement, and the
            ' receiver blocks, which read it outside a Try, send control to the outer handler.
            SettingPrint = db.SettingPrint.Where(Function(x) x.Id = PrintType).FirstOrDefault
            ' Data is the waybill row itself. If no row has this ID, Data is Nothing, and
            ' every block that reads it throws on its first line. A later unprotected read
            ' then reaches the outer handler, so no preview opens.
            Dim Data As Barnameh = db.Barnameh.Where(Function(x) x.ID = ID).Select(Function(x) x).FirstOrDefault
            ' BK is the single goods row behind K1, K6, K21 and K26. No ordering is applied,
            ' so when the waybill has several goods rows the database decides which one comes
            ' first. With no rows BK is Nothing, and those blocks keep their template text.
            BK = db.Barnameh_Kala.Where(Function(x) x.ParentID = ID).FirstOrDefault
            ' BKs is a deferred query. It runs only when the goods list for BB1 enumerates it,
            ' and it then reads the rows present at that moment.
            Dim BKs As IQueryable(Of Barnameh_Kala) = db.Barnameh_Kala.Where(Function(x) x.ParentID = ID)

            ' The receiver lookup gets its own guard with an empty handler, so a waybill without
            ' any receiver row still prints. The receiver fields further down are written to cope
            ' with GG being Nothing.
            Try
                ' If a waybill has several receiver rows, the one with the highest ID is used.
                ' No row gives Nothing. A failing query, including when Data is Nothing, is
                ' swallowed here and also leaves GG as Nothing.
                GG = db.Barnameh_Girande.Where(Function(x) x.BarnamehID = Data.ID).OrderByDescending(Function(x) x.ID).FirstOrDefault
            Catch ex0 As Exception

            End Try

            ' Each field has its own Try, so a missing component, a Nothing value or an
            ' unreadable setting loses only this field. Inside a block, the first line that
            ' throws skips the lines after it, and those components keep what the template
            ' loaded.
            Try
                ' Each field is drawn twice, by a component and its "Z" twin. Both get the
                ' same text and the same Enabled flag, but each has its own coordinates.
                ' Settings run in groups of five from a base n: n enables both, n+1 and n+2
                ' are Left and Top of the plain component, and n+3 and n+4 are Left and Top of
                ' the Z one. Here O1 enables, O2/O3 place O1 and O4/O5 place O1Z. The inner
                ' cast to StiText makes an absent name or a component of another type throw
                ' here.
                CType(CType(report.GetComponentByName("O1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TarikhSodoor
                ' Enabled is written before Left and Top. If a coordinate cannot be read, the
                ' visibility is already applied, but the O1Z lines below never run and that twin
                ' stays exactly as the template loaded it.
                CType(CType(report.GetComponentByName("O1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O1
                ' Example: O2 = 120 and O3 = 18 place O1 120 mm from the left and 18 mm from the
                ' top of its container. O1Z is moved separately by O4 and O5, so the two copies
                ' can sit in different parts of the page.
                CType(CType(report.GetComponentByName("O1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O2
                CType(CType(report.GetComponentByName("O1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O3
                ' The twin gets the same TarikhSodoor text. If any plain-component line above
                ' throws, control jumps straight to the Catch and O1Z keeps its template text,
                ' flag and position.
                CType(CType(report.GetComponentByName("O1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TarikhSodoor
                CType(CType(report.GetComponentByName("O1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O1
                CType(CType(report.GetComponentByName("O1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O4
                CType(CType(report.GetComponentByName("O1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O5
            Catch ex1 As Exception

            End Try
            Try
                ' The saat field follows the same five-setting pattern from base 6: O6 enables
                ' both copies, O7 and O8 place O6, and O9 and O10 place O6Z.
                CType(CType(report.GetComponentByName("O6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.saat
                CType(CType(report.GetComponentByName("O6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O6
                CType(CType(report.GetComponentByName("O6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O7
                CType(CType(report.GetComponentByName("O6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O8
                ' If Data were Nothing the saat line above would already have thrown. Reaching
                ' this line means the plain copy got its text, so a failure from here on affects
                ' only O6Z.
                CType(CType(report.GetComponentByName("O6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.saat
                CType(CType(report.GetComponentByName("O6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O6
                CType(CType(report.GetComponentByName("O6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O9
                CType(CType(report.GetComponentByName("O6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O10
            Catch ex2 As Exception

            End Try
            Try
                ' Base 11 here: O11 enables both copies, O12 and O13 place O11, and O14 and O15
                ' place O11Z. SooratHesabBedehiHavale is printed as stored, with no number format.
                CType(CType(report.GetComponentByName("O11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SooratHesabBedehiHavale
                CType(CType(report.GetComponentByName("O11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O11
                CType(CType(report.GetComponentByName("O11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O12
                CType(CType(report.GetComponentByName("O11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O13
                CType(CType(report.GetComponentByName("O11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SooratHesabBedehiHavale
                CType(CType(report.GetComponentByName("O11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O11
                CType(CType(report.GetComponentByName("O11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O14
                CType(CType(report.GetComponentByName("O11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O15
            Catch ex3 As Exception

            End Try
            Try
                ' Base 16 for ShomareBarnameh: O16 enables, O17 and O18 place O16, and O19 and O20
                ' place O16Z. The same value feeds both copies, so they always agree.
                CType(CType(report.GetComponentByName("O16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShomareBarnameh
                CType(CType(report.GetComponentByName("O16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O16
                CType(CType(report.GetComponentByName("O16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O17
                CType(CType(report.GetComponentByName("O16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O18
                CType(CType(report.GetComponentByName("O16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShomareBarnameh
                CType(CType(report.GetComponentByName("O16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O16
                CType(CType(report.GetComponentByName("O16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O19
                CType(CType(report.GetComponentByName("O16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O20
            Catch ex3 As Exception

            End Try
            Try
                ' Base 21 closes the O group, which uses settings O1 through O25 in five groups of
                ' five. O21 enables, O22 and O23 place O21, and O24 and O25 place O21Z.
                CType(CType(report.GetComponentByName("O21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SerialBarnameh
                CType(CType(report.GetComponentByName("O21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O21
                CType(CType(report.GetComponentByName("O21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O22
                CType(CType(report.GetComponentByName("O21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O23
                CType(CType(report.GetComponentByName("O21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SerialBarnameh
                CType(CType(report.GetComponentByName("O21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.O21
                CType(CType(report.GetComponentByName("O21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.O24
                CType(CType(report.GetComponentByName("O21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.O25
            Catch ex4 As Exception

            End Try

            ' Only the first ConfigApp row is read, and its flags are tested outside any inner
            ' Try. Without a row, the next line throws to the outer handler.
            AppConfig = db.ConfigApp.Select(Function(x) x).FirstOrDefault
            ' ChapSRnameOnMelliCode picks which sender name pair goes into F1. Both branches
            ' use the same F1..F5 settings, so changing the flag never moves the field, only
            ' its text.
            If AppConfig.ChapSRnameOnMelliCode = True Then
                ' This branch fills F1 from the Sazman name pair of the waybill. Its handler is
                ' empty, so a failure leaves F1 and F1Z as far as they got.
                Try
                    ' Name and family are joined with one space. If both are Nothing, the
                    ' field prints that single space.
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SazmanNameSend & " " & Data.SazmanFamilySend
                    ' F1 enables both copies, F2 and F3 place F1, and F4 and F5 place F1Z,
                    ' whichever name source the flag picked.
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F1
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F2
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F3
                    ' The text is built a second time rather than reused. Both copies still show
                    ' the same joined name, since nothing changes Data between the two lines.
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SazmanNameSend & " " & Data.SazmanFamilySend
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F1
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F4
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F5
                Catch ex5 As Exception

                End Try
            Else
                ' When the flag is not True, NameSend and FamilySend are used instead, through the
                ' same component names and settings.
                Try
                    ' Example: NameSend "A" and FamilySend "B" print "A B". A Nothing Data throws
                    ' on this line, and both F1 copies keep their template content.
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameSend & " " & Data.FamilySend
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F1
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F2
                    CType(CType(report.GetComponentByName("F1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F3
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameSend & " " & Data.FamilySend
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F1
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F4
                    CType(CType(report.GetComponentByName("F1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F5
                Catch ex5 As Exception

                End Try
            End If

            ' The same flag again picks the sender address source, with one shared set of
            ' F6..F10 coordinates for both branches.
            If AppConfig.ChapSRnameOnMelliCode = True Then
                ' The address field keeps the same flag choice: SazmanAddressSend when it is True,
                ' otherwise CitySend followed by AddressSend.
                Try
                    ' Stimulsoft evaluates text between { and } as an expression. Braces in a
                    ' stored address are therefore turned into hyphens so it prints as typed:
                    ' "Unit {4}" prints "Unit -4-". A Nothing address makes .ToString throw
                    ' and skips the whole block.
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SazmanAddressSend.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                    ' F6 enables both copies, F7 and F8 place F6, and F9 and F10 place F6Z.
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F6
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F7
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F8
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SazmanAddressSend.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F6
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F9
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F10
                Catch ex6 As Exception

                End Try
            Else
                ' The fallback branch writes city and address together into the same F6 pair, so
                ' switching the flag changes only the text.
                Try
                    ' The city is printed as stored and followed by a space. Only the address
                    ' part has its braces replaced.
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CitySend & " " & Data.AddressSend.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                    ' Joining a Nothing CitySend adds no characters, so the text then starts with
                    ' the single space. A Nothing AddressSend still throws at .ToString and skips
                    ' the block.
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F6
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F7
                    CType(CType(report.GetComponentByName("F6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F8
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CitySend & " " & Data.AddressSend.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F6
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F9
                    CType(CType(report.GetComponentByName("F6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F10
                Catch ex6 As Exception

                End Try
            End If

            ' CodePostiSend prints as stored. F11 enables, F12 and F13 place F11, and F14 and F15
            ' place F11Z.
            Try
                CType(CType(report.GetComponentByName("F11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodePostiSend
                CType(CType(report.GetComponentByName("F11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F11
                CType(CType(report.GetComponentByName("F11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F12
                CType(CType(report.GetComponentByName("F11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F13
                CType(CType(report.GetComponentByName("F11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodePostiSend
                CType(CType(report.GetComponentByName("F11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F11
                CType(CType(report.GetComponentByName("F11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F14
                CType(CType(report.GetComponentByName("F11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F15
            Catch ex8 As Exception

            End Try
            Try
                ' CodeMelliSend uses base 16 of the F group: F16 enables, F17 and F18 place F16,
                ' and F19 and F20 place F16Z.
                CType(CType(report.GetComponentByName("F16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodeMelliSend
                CType(CType(report.GetComponentByName("F16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F16
                CType(CType(report.GetComponentByName("F16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F17
                CType(CType(report.GetComponentByName("F16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F18
                CType(CType(report.GetComponentByName("F16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodeMelliSend
                CType(CType(report.GetComponentByName("F16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F16
                CType(CType(report.GetComponentByName("F16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F19
                CType(CType(report.GetComponentByName("F16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F20
            Catch ex7 As Exception

            End Try

            Try
                ' TelSend uses base 21: F21 enables, F22 and F23 place F21, and F24 and F25 place
                ' F21Z.
                CType(CType(report.GetComponentByName("F21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TelSend
                CType(CType(report.GetComponentByName("F21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F21
                CType(CType(report.GetComponentByName("F21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F22
                CType(CType(report.GetComponentByName("F21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F23
                CType(CType(report.GetComponentByName("F21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TelSend
                CType(CType(report.GetComponentByName("F21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F21
                CType(CType(report.GetComponentByName("F21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F24
                CType(CType(report.GetComponentByName("F21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F25
            Catch ex9 As Exception

            End Try
            Try
                ' MobileSend closes the F group at base 26: F26 enables, F27 and F28 place F26,
                ' and F29 and F30 place F26Z. The sender fields therefore use F1 through F30.
                CType(CType(report.GetComponentByName("F26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileSend
                CType(CType(report.GetComponentByName("F26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F26
                CType(CType(report.GetComponentByName("F26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F27
                CType(CType(report.GetComponentByName("F26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F28
                CType(CType(report.GetComponentByName("F26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileSend
                CType(CType(report.GetComponentByName("F26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.F26
                CType(CType(report.GetComponentByName("F26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.F29
                CType(CType(report.GetComponentByName("F26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.F30
            Catch ex10 As Exception

            End Try
            ' The receiver name follows the same flag as the sender name and reads from GG,
            ' the receiver row chosen earlier.
            If AppConfig.ChapSRnameOnMelliCode = True Then
                ' This branch takes the Sazman name pair from the receiver row GG, matching the
                ' flag choice made for F1.
                Try
                    ' The receiver blocks work differently from the rest. Only the text is
                    ' inside the Try, and on failure it is set to "" instead of being left as
                    ' in the template. Enabled, Left and Top are always applied, so without a
                    ' receiver row these fields print blank but still placed. Those lines also
                    ' read SettingPrint outside any inner Try.
                    CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.SazmanName & " " & GG.SazmanFamily
                Catch ex As Exception
                    ' This handler also goes through GetComponentByName. If G1 is missing from the
                    ' template, the handler fails in turn and, with no Try around it, ends the
                    ' whole print in the outer handler.
                    CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' Example: G1 True, G2 = 95 and G3 = 60 show G1 95 mm from the left and 60 mm from
                ' the top, even when GG is Nothing and the text is "".
                CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G1
                CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G2
                CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G3
                ' G1Z has its own guard, so a failure writing G1's text does not stop the twin
                ' from being filled on its own.
                Try
                    CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.SazmanName & " " & GG.SazmanFamily
                Catch ex As Exception
                    CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' The twin shares the G1 flag but is placed by G4 and G5.
                CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G1
                CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G4
                CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G5
            Else
                ' When the flag is not True, GG.Name and GG.Family are used through the same G1
                ' settings.
                Try
                    ' Example: with GG Nothing this line throws, the handler writes "", and G1
                    ' then prints blank at the spot given by G2 and G3.
                    CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.Name & " " & GG.Family
                Catch ex As Exception
                    CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' Placement is applied the same way in both branches, so the flag changes only
                ' which GG fields fill the text.
                CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G1
                CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G2
                CType(CType(report.GetComponentByName("G1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G3
                Try
                    ' The same rule holds for the twin: Name and Family joined with one space, or
                    ' "" when GG is missing.
                    CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.Name & " " & GG.Family
                Catch ex As Exception
                    CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' G4 and G5 place G1Z in this branch too.
                CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G1
                CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G4
                CType(CType(report.GetComponentByName("G1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G5
            End If
            ' In VB "=" binds tighter than "AndAlso", so this reads as: the flag is True, GG
            ' is set and (CodePosti = "1111111111") is False. With the flag on, any other
            ' postal code prints the organization address. "AndAlso" stops at the first False,
            ' so GG.CodePosti is read only when the flag is on and GG is set. Without a
            ' receiver row the other branch runs and its fields print blank.
            If AppConfig.ChapSRaddressOnPostCode = True AndAlso GG IsNot Nothing AndAlso GG.CodePosti = "1111111111" = False Then
                ' This branch is reached only with the flag on, a receiver row present and a
                ' CodePosti other than the fixed ten-ones value.
                Try
                    ' " - " is collapsed to "-" before the braces become hyphens. Example:
                    ' "Block 2 - {B}" becomes "Block 2-{B}", then "Block 2--B-". A Nothing
                    ' SazmanAddress lands in the catch and the field prints "".
                    CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.SazmanAddress.Replace(" - ", "-").ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                Catch ex As Exception
                    ' The handler writes "" instead of leaving template text, so a failed address
                    ' still prints as an empty but placed field.
                    CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' G6 enables both copies, G7 and G8 place G6, and G9 and G10 place G6Z, whichever
                ' address branch ran.
                CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G6
                CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G7
                CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G8
                Try
                    ' The twin repeats the same three replacements, so both copies always show the
                    ' same address text.
                    CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.SazmanAddress.Replace(" - ", "-").ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                Catch ex As Exception
                    CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' Enabled and placement for G6Z are applied even when its text fell back to "".
                CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G6
                CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G9
                CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G10
            Else
                ' This branch runs when the flag is off, when there is no receiver row, or when
                ' CodePosti is the ten-ones value. With no receiver row, GG.City throws and the
                ' handler writes "".
                Try
                    ' This is the receiver's city, a space, then Address with braces replaced.
                    ' Unlike the organization address, " - " is kept as is.
                    CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.City & " " & GG.Address.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                Catch ex As Exception
                    ' Example: City "X" and Address "Y {1}" give "X Y -1-". A Nothing Address also
                    ' lands here and prints "".
                    CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' These are the same G6 settings as in the other branch, so the choice of address
                ' never moves the field.
                CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G6
                CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G7
                CType(CType(report.GetComponentByName("G6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G8
                Try
                    ' G6Z is filled the same way and guarded on its own.
                    CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.City & " " & GG.Address.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString
                Catch ex As Exception
                    CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                End Try
                ' Placement of G6Z does not depend on whether its text succeeded.
                CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G6
                CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G9
                CType(CType(report.GetComponentByName("G6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G10
            End If
            ' The receiver postal code prints in G11 whichever address branch was taken above.
            Try
                ' With GG Nothing this throws and the handler prints "". A CodePosti of all ones
                ' still prints here as stored, even though it steered the address choice above.
                CType(CType(report.GetComponentByName("G11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.CodePosti
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            ' G11 enables, G12 and G13 place G11, and G14 and G15 place G11Z. These lines sit
            ' outside any inner Try, so a missing component ends the print.
            CType(CType(report.GetComponentByName("G11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G11
            CType(CType(report.GetComponentByName("G11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G12
            CType(CType(report.GetComponentByName("G11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G13
            Try
                ' Each receiver field pair guards only its text, one copy at a time.
                CType(CType(report.GetComponentByName("G11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.CodePosti
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            ' G11Z shares the flag and uses G14 and G15.
            CType(CType(report.GetComponentByName("G11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G11
            CType(CType(report.GetComponentByName("G11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G14
            CType(CType(report.GetComponentByName("G11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G15
            Try
                ' GG.CodeMelli follows the same pattern at base 16: G16 enables, G17 and G18 place
                ' G16, and G19 and G20 place G16Z.
                CType(CType(report.GetComponentByName("G16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.CodeMelli
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            ' Placement is unconditional, so an absent receiver still leaves an empty field in
            ' place.
            CType(CType(report.GetComponentByName("G16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G16
            CType(CType(report.GetComponentByName("G16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G17
            CType(CType(report.GetComponentByName("G16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G18
            Try
                ' This is the twin of G16, filled from the same GG value or "".
                CType(CType(report.GetComponentByName("G16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.CodeMelli
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            CType(CType(report.GetComponentByName("G16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G16
            CType(CType(report.GetComponentByName("G16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G19
            CType(CType(report.GetComponentByName("G16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G20

            Try
                ' GG.Tel uses base 21: G21 enables, G22 and G23 place G21, and G24 and G25 place
                ' G21Z.
                CType(CType(report.GetComponentByName("G21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.Tel
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            CType(CType(report.GetComponentByName("G21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G21
            CType(CType(report.GetComponentByName("G21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G22
            CType(CType(report.GetComponentByName("G21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G23
            Try
                ' The twin gets the same text, and a missing GG gives "" in both copies.
                CType(CType(report.GetComponentByName("G21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.Tel
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            CType(CType(report.GetComponentByName("G21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G21
            CType(CType(report.GetComponentByName("G21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G24
            CType(CType(report.GetComponentByName("G21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G25

            Try
                ' GG.Mobile closes the G group at base 26, so the receiver fields use G1 through
                ' G30.
                CType(CType(report.GetComponentByName("G26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.Mobile
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            CType(CType(report.GetComponentByName("G26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G26
            CType(CType(report.GetComponentByName("G26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G27
            CType(CType(report.GetComponentByName("G26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G28
            Try
                ' G26Z uses the same flag, with G29 and G30 as its position.
                CType(CType(report.GetComponentByName("G26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.Mobile
            Catch ex As Exception
                CType(CType(report.GetComponentByName("G26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
            End Try
            CType(CType(report.GetComponentByName("G26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.G26
            CType(CType(report.GetComponentByName("G26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.G29
            CType(CType(report.GetComponentByName("G26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.G30

            ' The driver blocks go back to one Try per field pair, so a failure keeps the template
            ' text rather than blanking it.
            Try
                ' Driver one uses the D settings with bases D1, D6, ... D31. Driver two below
                ' uses DD with the same bases. Name and family are joined with a space as for
                ' the sender.
                CType(CType(report.GetComponentByName("D1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameDriver1 & " " & Data.FamilyDriver1
                ' D1 enables both copies, D2 and D3 place D1, and D4 and D5 place D1Z.
                CType(CType(report.GetComponentByName("D1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D1
                CType(CType(report.GetComponentByName("D1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D2
                CType(CType(report.GetComponentByName("D1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D3
                ' Example: NameDriver1 Nothing and FamilyDriver1 "B" print " B", since joining
                ' Nothing adds no characters.
                CType(CType(report.GetComponentByName("D1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameDriver1 & " " & Data.FamilyDriver1
                CType(CType(report.GetComponentByName("D1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D1
                CType(CType(report.GetComponentByName("D1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D4
                CType(CType(report.GetComponentByName("D1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D5
            Catch ex11 As Exception

            End Try

            Try
                ' CodeMelliDriver1 sits at base 6: D6 enables, D7 and D8 place D6, and D9 and D10
                ' place D6Z.
                CType(CType(report.GetComponentByName("D6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodeMelliDriver1
                CType(CType(report.GetComponentByName("D6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D6
                CType(CType(report.GetComponentByName("D6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D7
                CType(CType(report.GetComponentByName("D6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D8
                CType(CType(report.GetComponentByName("D6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodeMelliDriver1
                CType(CType(report.GetComponentByName("D6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D6
                CType(CType(report.GetComponentByName("D6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D9
                CType(CType(report.GetComponentByName("D6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D10
            Catch ex12 As Exception

            End Try

            Try
                ' Base 11 holds NameCityDriver1: D12 and D13 place D11, and D14 and D15 place
                ' D11Z.
                CType(CType(report.GetComponentByName("D11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameCityDriver1
                CType(CType(report.GetComponentByName("D11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D11
                CType(CType(report.GetComponentByName("D11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D12
                CType(CType(report.GetComponentByName("D11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D13
                CType(CType(report.GetComponentByName("D11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameCityDriver1
                CType(CType(report.GetComponentByName("D11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D11
                CType(CType(report.GetComponentByName("D11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D14
                CType(CType(report.GetComponentByName("D11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D15
            Catch ex13 As Exception

            End Try

            Try
                ' Base 16 holds ShGavahinameDriver1: D17 and D18 place D16, and D19 and D20 place
                ' D16Z.
                CType(CType(report.GetComponentByName("D16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShGavahinameDriver1
                CType(CType(report.GetComponentByName("D16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D16
                CType(CType(report.GetComponentByName("D16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D17
                CType(CType(report.GetComponentByName("D16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D18
                CType(CType(report.GetComponentByName("D16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShGavahinameDriver1
                CType(CType(report.GetComponentByName("D16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D16
                CType(CType(report.GetComponentByName("D16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D19
                CType(CType(report.GetComponentByName("D16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D20
            Catch ex14 As Exception

            End Try

            Try
                ' Base 21 holds CityGavahinameDriver1, placed by D22 and D23 for D21 and by D24
                ' and D25 for D21Z.
                CType(CType(report.GetComponentByName("D21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CityGavahinameDriver1
                CType(CType(report.GetComponentByName("D21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D21
                CType(CType(report.GetComponentByName("D21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D22
                CType(CType(report.GetComponentByName("D21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D23
                CType(CType(report.GetComponentByName("D21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CityGavahinameDriver1
                CType(CType(report.GetComponentByName("D21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D21
                CType(CType(report.GetComponentByName("D21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D24
                CType(CType(report.GetComponentByName("D21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D25
            Catch ex15 As Exception

            End Try

            Try
                ' Base 26 holds HooshmandDriver1, placed by D27 and D28 for D26 and by D29 and D30
                ' for D26Z.
                CType(CType(report.GetComponentByName("D26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.HooshmandDriver1
                CType(CType(report.GetComponentByName("D26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D26
                CType(CType(report.GetComponentByName("D26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D27
                CType(CType(report.GetComponentByName("D26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D28
                CType(CType(report.GetComponentByName("D26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.HooshmandDriver1
                CType(CType(report.GetComponentByName("D26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D26
                CType(CType(report.GetComponentByName("D26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D29
                CType(CType(report.GetComponentByName("D26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D30
            Catch ex16 As Exception

            End Try

            Try
                ' Base 31 closes the driver-one group, so it uses D1 through D35. D32 and D33
                ' place D31, and D34 and D35 place D31Z.
                CType(CType(report.GetComponentByName("D31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileDriver1
                CType(CType(report.GetComponentByName("D31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D31
                CType(CType(report.GetComponentByName("D31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D32
                CType(CType(report.GetComponentByName("D31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D33
                CType(CType(report.GetComponentByName("D31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileDriver1
                CType(CType(report.GetComponentByName("D31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.D31
                CType(CType(report.GetComponentByName("D31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.D34
                CType(CType(report.GetComponentByName("D31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.D35
            Catch ex17 As Exception

            End Try
            Try
                ' These are the driver-two fields. A waybill without a second driver prints
                ' whatever these Data fields hold, since no block checks for an empty driver.
                CType(CType(report.GetComponentByName("DD1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameDriver2 & " " & Data.FamilyDriver2
                ' DD1 enables both copies, DD2 and DD3 place DD1, and DD4 and DD5 place DD1Z, the
                ' same offsets as D1.
                CType(CType(report.GetComponentByName("DD1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD1
                CType(CType(report.GetComponentByName("DD1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD2
                CType(CType(report.GetComponentByName("DD1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD3
                CType(CType(report.GetComponentByName("DD1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameDriver2 & " " & Data.FamilyDriver2
                CType(CType(report.GetComponentByName("DD1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD1
                CType(CType(report.GetComponentByName("DD1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD4
                CType(CType(report.GetComponentByName("DD1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD5
            Catch ex18 As Exception

            End Try

            Try
                ' CodeMelliDriver2 sits at base 6, placed by DD7 and DD8 for DD6 and by DD9 and
                ' DD10 for DD6Z.
                CType(CType(report.GetComponentByName("DD6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodeMelliDriver2
                CType(CType(report.GetComponentByName("DD6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD6
                CType(CType(report.GetComponentByName("DD6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD7
                CType(CType(report.GetComponentByName("DD6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD8
                CType(CType(report.GetComponentByName("DD6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CodeMelliDriver2
                CType(CType(report.GetComponentByName("DD6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD6
                CType(CType(report.GetComponentByName("DD6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD9
                CType(CType(report.GetComponentByName("DD6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD10
            Catch ex19 As Exception

            End Try
            Try
                ' Base 11, with DD12 to DD15, holds NameCityDriver2.
                CType(CType(report.GetComponentByName("DD11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameCityDriver2
                CType(CType(report.GetComponentByName("DD11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD11
                CType(CType(report.GetComponentByName("DD11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD12
                CType(CType(report.GetComponentByName("DD11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD13
                CType(CType(report.GetComponentByName("DD11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameCityDriver2
                CType(CType(report.GetComponentByName("DD11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD11
                CType(CType(report.GetComponentByName("DD11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD14
                CType(CType(report.GetComponentByName("DD11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD15
            Catch ex20 As Exception

            End Try
            Try
                ' Base 16, with DD17 to DD20, holds ShGavahinameDriver2.
                CType(CType(report.GetComponentByName("DD16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShGavahinameDriver2
                CType(CType(report.GetComponentByName("DD16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD16
                CType(CType(report.GetComponentByName("DD16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD17
                CType(CType(report.GetComponentByName("DD16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD18
                CType(CType(report.GetComponentByName("DD16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShGavahinameDriver2
                CType(CType(report.GetComponentByName("DD16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD16
                CType(CType(report.GetComponentByName("DD16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD19
                CType(CType(report.GetComponentByName("DD16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD20
            Catch ex21 As Exception

            End Try
            Try
                ' Base 21, with DD22 to DD25, holds CityGavahinameDriver2.
                CType(CType(report.GetComponentByName("DD21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CityGavahinameDriver2
                CType(CType(report.GetComponentByName("DD21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD21
                CType(CType(report.GetComponentByName("DD21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD22
                CType(CType(report.GetComponentByName("DD21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD23
                CType(CType(report.GetComponentByName("DD21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CityGavahinameDriver2
                CType(CType(report.GetComponentByName("DD21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD21
                CType(CType(report.GetComponentByName("DD21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD24
                CType(CType(report.GetComponentByName("DD21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD25
            Catch ex22 As Exception

            End Try
            Try
                ' Base 26, with DD27 to DD30, holds HooshmandDriver2.
                CType(CType(report.GetComponentByName("DD26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.HooshmandDriver2
                CType(CType(report.GetComponentByName("DD26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD26
                CType(CType(report.GetComponentByName("DD26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD27
                CType(CType(report.GetComponentByName("DD26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD28
                CType(CType(report.GetComponentByName("DD26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.HooshmandDriver2
                CType(CType(report.GetComponentByName("DD26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD26
                CType(CType(report.GetComponentByName("DD26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD29
                CType(CType(report.GetComponentByName("DD26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD30
            Catch ex23 As Exception

            End Try
            Try
                ' Base 31 ends the driver-two group at DD35, matching the D layout field for
                ' field.
                CType(CType(report.GetComponentByName("DD31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileDriver2
                CType(CType(report.GetComponentByName("DD31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD31
                CType(CType(report.GetComponentByName("DD31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD32
                CType(CType(report.GetComponentByName("DD31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD33
                CType(CType(report.GetComponentByName("DD31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileDriver2
                CType(CType(report.GetComponentByName("DD31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.DD31
                CType(CType(report.GetComponentByName("DD31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.DD34
                CType(CType(report.GetComponentByName("DD31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.DD35
            Catch ex24 As Exception

            End Try
            ' If Data is Nothing, the first line of this block throws and the whole plate field,
            ' both copies, keeps its template content.
            Try
                ' The stored plate string is read once, and every test below works on this local
                ' copy.
                Dim pelak As String = Data.PelakVasile
                ' Pelak2 is the single output. Each matching test overwrites it, so the last
                ' matching test wins.
                Dim Pelak2 As String = ""
                ' These three parts are set only inside the matching branches and used right
                ' after, within the same branch.
                Dim PelakSerial4 As String
                Dim harf As String
                Dim Pelakserial2 As String
                ' A plate that matches none of the tests below leaves Pelak2 as "", so the
                ' plate prints blank. A Nothing plate makes .Length throw, and the catch puts
                ' the raw stored value in its place.
                Try
                    ' A five-character plate is printed unchanged after the label.
                    If pelak.Length = 5 Then
                        ' Example: "AB123" is five characters long and prints as the label
                        ' followed by "AB123", with no reordering or number conversion.
                        Pelak2 = ("پلاک : " & pelak)
                    End If
                    ' A six-character plate is read as two characters, one letter and three
                    ' characters, then printed in reverse order. Example: "12X345" gives
                    ' PelakSerial4 "12", harf "X" and Pelakserial2 "345". The output is the
                    ' label, then toPersianNumber("345"), then "X", then
                    ' toPersianNumber("12").
                    If pelak.Length = 6 Then
                        ' The first two characters become the part that is printed last.
                        PelakSerial4 = pelak.Substring(0, 2).ToString
                        ' The single character at index 2 is the letter between the two number
                        ' parts and is printed unconverted.
                        harf = pelak.Substring(2, 1).ToString
                        ' Substring(3, 3) takes exactly the last three characters of a
                        ' six-character plate, so this branch cannot run past the end.
                        Pelakserial2 = pelak.Substring(3, 3).ToString
                        ' Only the two numeric parts go through toPersianNumber. The label and the
                        ' letter are kept as they are.
                        Pelak2 = ("پلاک : " & toPersianNumber(Pelakserial2) & harf & toPersianNumber(PelakSerial4))
                    End If
                    ' The word-form letter takes three characters, so the parts are taken at
                    ' 0-1, 2-4 and 5-7, and the plate must be at least eight characters long.
                    ' "12الف345" splits into "12", "الف" and "345". A shorter plate throws,
                    ' and the catch prints the stored value. This test runs after the length
                    ' tests, so when it matches it replaces their result.
                    If pelak.IndexOf("الف") > -1 Then
                        ' The first part is the same as in the six-character case: characters 0
                        ' and 1.
                        PelakSerial4 = pelak.Substring(0, 2).ToString
                        ' Three characters from index 2 hold the word-form letter, which shifts
                        ' the last part to index 5.
                        harf = pelak.Substring(2, 3).ToString
                        Pelakserial2 = pelak.Substring(5, 3).ToString
                        ' The output order is the same as for six characters: third part, letter,
                        ' first part.
                        Pelak2 = ("پلاک : " & toPersianNumber(Pelakserial2) & harf & toPersianNumber(PelakSerial4))
                    End If
                Catch ex As Exception
                    ' On any failure the raw stored plate replaces whatever Pelak2 held, so a
                    ' partly built text is never printed.
                    Pelak2 = Data.PelakVasile
                End Try

                ' Parsing has its own inner guard, so a failed plate parse still reaches this line
                ' and the field is enabled and placed.
                CType(CType(report.GetComponentByName("V1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Pelak2
                ' V1 enables both copies, V2 and V3 place V1, and V4 and V5 place V1Z.
                CType(CType(report.GetComponentByName("V1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V1
                CType(CType(report.GetComponentByName("V1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V2
                CType(CType(report.GetComponentByName("V1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V3
                CType(CType(report.GetComponentByName("V1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Pelak2
                CType(CType(report.GetComponentByName("V1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V1
                CType(CType(report.GetComponentByName("V1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V4
                CType(CType(report.GetComponentByName("V1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V5
            Catch ex19 As Exception

            End Try
            ' The vehicle fields use the V settings with bases V1 through V36. V1 carries the
            ' plate text built above.
            Try
                ' Base 6 of the V group holds SerialVasile: V7 and V8 place V6, and V9 and V10
                ' place V6Z.
                CType(CType(report.GetComponentByName("V6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SerialVasile
                CType(CType(report.GetComponentByName("V6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V6
                CType(CType(report.GetComponentByName("V6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V7
                CType(CType(report.GetComponentByName("V6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V8
                CType(CType(report.GetComponentByName("V6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SerialVasile
                CType(CType(report.GetComponentByName("V6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V6
                CType(CType(report.GetComponentByName("V6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V9
                CType(CType(report.GetComponentByName("V6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V10
            Catch ex21 As Exception

            End Try
            Try
                ' Base 11 holds CityPelakVasile, printed as stored, placed by V12 and V13 for V11
                ' and by V14 and V15 for V11Z.
                CType(CType(report.GetComponentByName("V11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CityPelakVasile
                CType(CType(report.GetComponentByName("V11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V11
                CType(CType(report.GetComponentByName("V11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V12
                CType(CType(report.GetComponentByName("V11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V13
                CType(CType(report.GetComponentByName("V11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CityPelakVasile
                CType(CType(report.GetComponentByName("V11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V11
                CType(CType(report.GetComponentByName("V11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V14
                CType(CType(report.GetComponentByName("V11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V15
            Catch ex22 As Exception

            End Try
            Try
                ' Base 16 holds NameBargir, placed by V17 and V18 for V16 and by V19 and V20 for
                ' V16Z.
                CType(CType(report.GetComponentByName("V16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameBargir
                CType(CType(report.GetComponentByName("V16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V16
                CType(CType(report.GetComponentByName("V16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V17
                CType(CType(report.GetComponentByName("V16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V18
                CType(CType(report.GetComponentByName("V16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameBargir
                CType(CType(report.GetComponentByName("V16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V16
                CType(CType(report.GetComponentByName("V16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V19
                CType(CType(report.GetComponentByName("V16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V20
            Catch ex23 As Exception

            End Try
            Try
                ' Base 21 holds NameVasileKarkhane, placed by V22 and V23 for V21 and by V24 and
                ' V25 for V21Z.
                CType(CType(report.GetComponentByName("V21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameVasileKarkhane
                CType(CType(report.GetComponentByName("V21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V21
                CType(CType(report.GetComponentByName("V21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V22
                CType(CType(report.GetComponentByName("V21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V23
                CType(CType(report.GetComponentByName("V21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameVasileKarkhane
                CType(CType(report.GetComponentByName("V21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V21
                CType(CType(report.GetComponentByName("V21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V24
                CType(CType(report.GetComponentByName("V21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V25
            Catch ex24 As Exception

            End Try
            Try
                ' Base 26 holds HooshmandVasile, placed by V27 and V28 for V26 and by V29 and V30
                ' for V26Z.
                CType(CType(report.GetComponentByName("V26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.HooshmandVasile
                CType(CType(report.GetComponentByName("V26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V26
                CType(CType(report.GetComponentByName("V26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V27
                CType(CType(report.GetComponentByName("V26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V28
                CType(CType(report.GetComponentByName("V26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.HooshmandVasile
                CType(CType(report.GetComponentByName("V26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V26
                CType(CType(report.GetComponentByName("V26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V29
                CType(CType(report.GetComponentByName("V26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V30
            Catch ex25 As Exception

            End Try
            Try
                ' Base 31 holds BimeSales, placed by V32 and V33 for V31 and by V34 and V35 for
                ' V31Z.
                CType(CType(report.GetComponentByName("V31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.BimeSales
                CType(CType(report.GetComponentByName("V31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V31
                CType(CType(report.GetComponentByName("V31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V32
                CType(CType(report.GetComponentByName("V31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V33
                CType(CType(report.GetComponentByName("V31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.BimeSales
                CType(CType(report.GetComponentByName("V31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V31
                CType(CType(report.GetComponentByName("V31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V34
                CType(CType(report.GetComponentByName("V31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V35
            Catch ex26 As Exception

            End Try
            Try
                ' Base 36 ends the V group, which therefore uses V1 through V40. V37 and V38 place
                ' V36, and V39 and V40 place V36Z.
                CType(CType(report.GetComponentByName("V36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileVasile
                CType(CType(report.GetComponentByName("V36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V36
                CType(CType(report.GetComponentByName("V36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V37
                CType(CType(report.GetComponentByName("V36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V38
                CType(CType(report.GetComponentByName("V36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.MobileVasile
                CType(CType(report.GetComponentByName("V36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.V36
                CType(CType(report.GetComponentByName("V36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.V39
                CType(CType(report.GetComponentByName("V36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.V40
            Catch ex27 As Exception

            End Try
            '---------------------------------------------------------------------------
            Try
                ' The main goods name and the goods code share one component, on two lines.
                CType(CType(report.GetComponentByName("K1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = BK.KalaAsli & vbCrLf & BK.CodeKala
                ' K1 enables both copies, K2 and K3 place K1, and K4 and K5 place K1Z. With BK
                ' Nothing the text line throws first, so none of these settings are applied.
                CType(CType(report.GetComponentByName("K1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K1
                CType(CType(report.GetComponentByName("K1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K2
                CType(CType(report.GetComponentByName("K1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K3
                ' Example: KalaAsli "Cement" and CodeKala "101" print "Cement" on one line and
                ' "101" below it.
                CType(CType(report.GetComponentByName("K1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = BK.KalaAsli & vbCrLf & BK.CodeKala
                CType(CType(report.GetComponentByName("K1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K1
                CType(CType(report.GetComponentByName("K1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K4
                CType(CType(report.GetComponentByName("K1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K5
            Catch ex28 As Exception

            End Try
            Try
                ' Base 6 holds NameBasteBandi from the same single goods row BK, placed by K7 and
                ' K8 for K6 and by K9 and K10 for K6Z.
                CType(CType(report.GetComponentByName("K6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = BK.NameBasteBandi
                CType(CType(report.GetComponentByName("K6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K6
                CType(CType(report.GetComponentByName("K6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K7
                CType(CType(report.GetComponentByName("K6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K8
                CType(CType(report.GetComponentByName("K6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = BK.NameBasteBandi
                CType(CType(report.GetComponentByName("K6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K6
                CType(CType(report.GetComponentByName("K6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K9
                CType(CType(report.GetComponentByName("K6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K10
            Catch ex29 As Exception

            End Try
            Try
                ' WW holds the TedadBaste total as a Double, so it can be formatted with a group
                ' separator.
                Dim WW As Double
                ' Building this query runs nothing. The database call happens when Sum is
                ' evaluated on the next statement.
                Dim BKs_all As IQueryable(Of Barnameh_Kala) = From v In db.Barnameh_Kala Where v.ParentID = ID
                ' The sum is computed by the database over every goods row of this waybill,
                ' not just BK.
                WW = Convert.ToString(BKs_all.Select(Function(v) v.TedadBaste).Sum())
                ' "#,##0" prints a whole number with the current culture's group separator,
                ' rounding any fraction. Example: 1234.6 prints "1,235".
                Dim W As String = WW.ToString("#,##0")
                ' Example: two goods rows with TedadBaste 10 and 25 sum to 35, printed "35". K12
                ' and K13 place K11, and K14 and K15 place K11Z.
                CType(CType(report.GetComponentByName("K11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = W
                CType(CType(report.GetComponentByName("K11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K11
                CType(CType(report.GetComponentByName("K11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K12
                CType(CType(report.GetComponentByName("K11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K13
                ' The total is already text here, so the twin cannot drift from K11.
                CType(CType(report.GetComponentByName("K11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = W
                CType(CType(report.GetComponentByName("K11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K11
                CType(CType(report.GetComponentByName("K11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K14
                CType(CType(report.GetComponentByName("K11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K15
            Catch ex30 As Exception

            End Try

            ' The weight total is built in its own guard, so a failure while reading goods rows
            ' leaves K16 with its template text.
            Try
                ' This has the same filter as BKs but is a fresh query, so it reads the goods rows
                ' as they are when this loop starts.
                Dim BKs_all As IQueryable(Of Barnameh_Kala) = From v In db.Barnameh_Kala Where v.ParentID = ID
                ' The loop runs the query and visits every goods row. With no rows, GGG stays 0
                ' and K16 prints "0".
                For Each item In BKs_all
                    ' Per goods row, Vazn2 counts when it is set and non-zero, otherwise Vazn
                    ' does. If Vazn2 is nullable, a Nothing value makes the Or true, so it
                    ' counts as unset. Example: rows (Vazn 12000, Vazn2 0) and (Vazn 8000,
                    ' Vazn2 7950) add 12000 + 7950 = 19950, printed "19,950". GGG is a Long,
                    ' so each added weight ends up as a whole number.
                    GGG += IIf(item.Vazn2 = 0 Or IsNothing(item.Vazn2), item.Vazn, item.Vazn2)
                Next
                ' Example: GGG 19950 becomes "19,950". The Long is widened to Double only to use
                ' the same number format as the other fields.
                CType(CType(report.GetComponentByName("K16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(GGG, Double).ToString("#,##0")
                ' K16 enables both copies, K17 and K18 place K16, and K19 and K20 place K16Z.
                CType(CType(report.GetComponentByName("K16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K16
                CType(CType(report.GetComponentByName("K16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K17
                CType(CType(report.GetComponentByName("K16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K18
                CType(CType(report.GetComponentByName("K16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(GGG, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("K16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K16
                CType(CType(report.GetComponentByName("K16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K19
                CType(CType(report.GetComponentByName("K16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K20
            Catch ex31 As Exception

            End Try

            ' SettingPrint.Id is the layout chosen from IsKala. The kala layout only disables
            ' K21, K26, K31 and their Z twins and does not place them. Only the nafti layout
            ' fills and positions them.
            If SettingPrint.Id = "kala" Then
                ' In the kala layout these six components are only hidden. Their text and position
                ' are left as the template has them.
                Try
                    ' The disables run in the order K21, K26, K31 and then the twins. If one
                    ' lookup throws, the ones after it stay as the template set them.
                    CType(CType(report.GetComponentByName("K21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                    CType(CType(report.GetComponentByName("K26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                    CType(CType(report.GetComponentByName("K31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                    CType(CType(report.GetComponentByName("K21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                    CType(CType(report.GetComponentByName("K26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                    CType(CType(report.GetComponentByName("K31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                Catch ex As Exception

                End Try
            Else
                ' Each nafti field has its own guard, so a failure in the MeghdareTabieiLitr field
                ' does not stop the VaznMakhsoos or ShenaseAnbarNaft fields.
                Try
                    ' A Nothing MeghdareTabieiLitr prints "". Otherwise the value is printed
                    ' as stored, with no number format. A Nothing BK throws on this test and
                    ' the whole block is skipped.
                    If IsNothing(BK.MeghdareTabieiLitr) = True Then
                        ' Both copies are blanked together, so the twin never shows a leftover
                        ' template value.
                        CType(CType(report.GetComponentByName("K21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                        CType(CType(report.GetComponentByName("K21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                    Else
                        ' The stored value is assigned as it is. No "#,##0" format is applied
                        ' here, unlike K26.
                        CType(CType(report.GetComponentByName("K21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = BK.MeghdareTabieiLitr
                        CType(CType(report.GetComponentByName("K21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = BK.MeghdareTabieiLitr
                    End If
                    ' In the nafti blocks, Enabled is set for both components before any
                    ' position, so a failing coordinate read still leaves the visibility
                    ' applied.
                    CType(CType(report.GetComponentByName("K21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K21
                    CType(CType(report.GetComponentByName("K21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K21
                    ' K22 and K23 place K21, and K24 and K25 place K21Z.
                    CType(CType(report.GetComponentByName("K21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K22
                    CType(CType(report.GetComponentByName("K21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K23
                    CType(CType(report.GetComponentByName("K21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K24
                    CType(CType(report.GetComponentByName("K21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K25
                Catch ex32 As Exception

                End Try
                ' A Nothing BK throws on the test below and leaves K26 and K26Z untouched.
                Try
                    ' A Nothing VaznMakhsoos prints "". Otherwise it is formatted "#,##0", so
                    ' 1250.4 prints "1,250".
                    If IsNothing(BK.VaznMakhsoos) = True Then
                        ' Both copies are blanked together when the value is missing.
                        CType(CType(report.GetComponentByName("K26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                        CType(CType(report.GetComponentByName("K26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                    Else
                        ' Example: a VaznMakhsoos of 0.85 prints "1", since the format keeps no
                        ' decimals.
                        CType(CType(report.GetComponentByName("K26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(BK.VaznMakhsoos, Double).ToString("#,##0")
                        CType(CType(report.GetComponentByName("K26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(BK.VaznMakhsoos, Double).ToString("#,##0")
                    End If
                    ' Enabled comes before placement for both copies, as in K21.
                    CType(CType(report.GetComponentByName("K26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K26
                    CType(CType(report.GetComponentByName("K26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K26
                    ' K27 and K28 place K26, and K29 and K30 place K26Z.
                    CType(CType(report.GetComponentByName("K26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K27
                    CType(CType(report.GetComponentByName("K26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K28
                    CType(CType(report.GetComponentByName("K26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K29
                    CType(CType(report.GetComponentByName("K26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K30
                Catch ex33 As Exception

                End Try
                ' This field does not depend on BK, so it fills even when the waybill has no goods
                ' rows.
                Try
                    ' ShenaseAnbarNaft comes from the waybill row, not from the goods row BK.
                    CType(CType(report.GetComponentByName("K31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShenaseAnbarNaft
                    ' K31 carries the flag for both copies, and it is written before any position.
                    CType(CType(report.GetComponentByName("K31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K31
                    CType(CType(report.GetComponentByName("K31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.K31
                    CType(CType(report.GetComponentByName("K31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K32
                    CType(CType(report.GetComponentByName("K31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K33

                    ' The twin's text is written only after K31's placement. A failure reading K32
                    ' or K33 therefore leaves K31Z enabled but with its template text.
                    CType(CType(report.GetComponentByName("K31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShenaseAnbarNaft
                    ' K34 and K35 place K31Z.
                    CType(CType(report.GetComponentByName("K31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.K34
                    CType(CType(report.GetComponentByName("K31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.K35
                Catch ex34 As Exception

                End Try
            End If
            ' C1 builds its text from three waybill values before any component is touched.
            Try
                ' femigir stays "" unless CityFari holds text.
                Dim femigir As String = ""
                ' In VB a Nothing string compares equal to "", so a missing CityFari also
                ' leaves femigir empty.
                If Not Data.CityFari = "" Then
                    ' Not applies after the comparison, so this runs exactly when CityFari is
                    ' neither empty nor Nothing.
                    femigir = Data.CityFari
                End If
                ' The sub-city is appended straight after the city with no separator, and the
                ' city code goes on a new line. Example: CitySend "A", CityFari "B",
                ' CodeCitySend "11" print "AB" with "11" below it.
                CType(CType(report.GetComponentByName("C1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CitySend & femigir & vbCrLf & Data.CodeCitySend
                ' C1 enables both copies, C2 and C3 place C1, and C4 and C5 place C1Z.
                CType(CType(report.GetComponentByName("C1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.C1
                CType(CType(report.GetComponentByName("C1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.C2
                CType(CType(report.GetComponentByName("C1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.C3
                CType(CType(report.GetComponentByName("C1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.CitySend & femigir & vbCrLf & Data.CodeCitySend
                CType(CType(report.GetComponentByName("C1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.C1
                CType(CType(report.GetComponentByName("C1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.C4
                CType(CType(report.GetComponentByName("C1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.C5
            Catch ex35 As Exception

            End Try
            Try
                ' The receiver version starts from its own empty default, so the sender's CityFari
                ' never carries into it.
                Dim femigir2 As String = ""
                ' The receiver's city is built the same way from GG. If GG is Nothing, this
                ' block throws and C6 and C6Z keep their template text.
                If Not GG.CityFari = "" Then
                    ' This is set only when the receiver's CityFari has text.
                    femigir2 = GG.CityFari
                End If
                ' Example: City "A", CityFari "" and CodeCity "21" print "A" with "21" on the next
                ' line.
                CType(CType(report.GetComponentByName("C6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.City & femigir2 & vbCrLf & GG.CodeCity
                ' C6 enables both copies, C7 and C8 place C6, and C9 and C10 place C6Z.
                CType(CType(report.GetComponentByName("C6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.C6
                CType(CType(report.GetComponentByName("C6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.C7
                CType(CType(report.GetComponentByName("C6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.C8
                CType(CType(report.GetComponentByName("C6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = GG.City & femigir2 & vbCrLf & GG.CodeCity
                CType(CType(report.GetComponentByName("C6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.C6
                CType(CType(report.GetComponentByName("C6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.C9
                CType(CType(report.GetComponentByName("C6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.C10
            Catch ex36 As Exception

            End Try
            Try
                ' The money fields are cast to Double and printed with "#,##0", so 2500000
                ' prints "2,500,000" with the current culture's separator. The layout uses
                ' bases M1, M6, M11 and so on in steps of five.
                CType(CType(report.GetComponentByName("M1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.KerayePaye, Double).ToString("#,##0")
                ' M1 holds KerayePaye. M2 and M3 place M1, and M4 and M5 place M1Z.
                CType(CType(report.GetComponentByName("M1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M1
                CType(CType(report.GetComponentByName("M1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M2
                CType(CType(report.GetComponentByName("M1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M3
                CType(CType(report.GetComponentByName("M1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.KerayePaye, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M1
                CType(CType(report.GetComponentByName("M1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M4
                CType(CType(report.GetComponentByName("M1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M5
            Catch ex37 As Exception

            End Try
            Try
                ' Base 6 holds HazineBargiri, placed by M7 and M8 for M6 and by M9 and M10 for
                ' M6Z. Example: 350000 prints "350,000".
                CType(CType(report.GetComponentByName("M6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HazineBargiri, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M6
                CType(CType(report.GetComponentByName("M6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M7
                CType(CType(report.GetComponentByName("M6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M8
                CType(CType(report.GetComponentByName("M6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HazineBargiri, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M6
                CType(CType(report.GetComponentByName("M6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M9
                CType(CType(report.GetComponentByName("M6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M10
            Catch ex38 As Exception

            End Try
            Try
                ' Base 11 holds HazineBaskool, and M12 and M13 place M11.
                CType(CType(report.GetComponentByName("M11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HazineBaskool, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M11
                CType(CType(report.GetComponentByName("M11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M12
                CType(CType(report.GetComponentByName("M11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M13

                ' M14 and M15 place the twin, which shows the same formatted amount.
                CType(CType(report.GetComponentByName("M11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HazineBaskool, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M11
                CType(CType(report.GetComponentByName("M11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M14
                CType(CType(report.GetComponentByName("M11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M15
            Catch ex39 As Exception

            End Try
            Try
                ' Base 16 holds HazineAnbarDari, placed by M17 and M18 for M16 and by M19 and M20
                ' for M16Z.
                CType(CType(report.GetComponentByName("M16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HazineAnbarDari, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M16
                CType(CType(report.GetComponentByName("M16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M17
                CType(CType(report.GetComponentByName("M16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M18
                CType(CType(report.GetComponentByName("M16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HazineAnbarDari, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M16
                CType(CType(report.GetComponentByName("M16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M19
                CType(CType(report.GetComponentByName("M16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M20
            Catch ex40 As Exception

            End Try
            Try
                ' Base 21 holds HaghSazman, placed by M22 and M23 for M21 and by M24 and M25 for
                ' M21Z.
                CType(CType(report.GetComponentByName("M21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HaghSazman, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M21
                CType(CType(report.GetComponentByName("M21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M22
                CType(CType(report.GetComponentByName("M21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M23
                CType(CType(report.GetComponentByName("M21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.HaghSazman, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M21
                CType(CType(report.GetComponentByName("M21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M24
                CType(CType(report.GetComponentByName("M21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M25
            Catch ex41 As Exception

            End Try
            ' Only KolKeraye is tested for Nothing. PishKeraye is added untested, so an exception
            ' from the sum or the cast skips the rest of this block, flags and positions included.
            Try
                ' A Nothing KolKeraye blanks M26. Otherwise M26 shows KolKeraye plus
                ' PishKeraye, and those two are also printed separately in M36 and M31.
                ' Example: 5,000,000 + 1,000,000 prints "6,000,000".
                If IsNothing(Data.KolKeraye) = True Then
                    ' Both copies are blanked together when KolKeraye is missing, and the flags
                    ' and positions below still apply.
                    CType(CType(report.GetComponentByName("M26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                    CType(CType(report.GetComponentByName("M26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = ""
                Else
                    ' The sum is formed before the cast, so the format sees one combined value and
                    ' rounds it once.
                    CType(CType(report.GetComponentByName("M26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.KolKeraye + Data.PishKeraye, Double).ToString("#,##0")
                    CType(CType(report.GetComponentByName("M26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.KolKeraye + Data.PishKeraye, Double).ToString("#,##0")
                End If
                ' M26 enables both copies, M27 and M28 place M26, and M29 and M30 place M26Z.
                CType(CType(report.GetComponentByName("M26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M26
                CType(CType(report.GetComponentByName("M26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M26
                CType(CType(report.GetComponentByName("M26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M27
                CType(CType(report.GetComponentByName("M26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M28
                CType(CType(report.GetComponentByName("M26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M29
                CType(CType(report.GetComponentByName("M26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M30
            Catch ex42 As Exception

            End Try
            Try
                ' Base 31 holds PishKeraye alone, placed by M32 and M33 for M31 and by M34 and M35
                ' for M31Z.
                CType(CType(report.GetComponentByName("M31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.PishKeraye, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M31
                CType(CType(report.GetComponentByName("M31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M32
                CType(CType(report.GetComponentByName("M31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M33
                CType(CType(report.GetComponentByName("M31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.PishKeraye, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M31
                CType(CType(report.GetComponentByName("M31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M34
                CType(CType(report.GetComponentByName("M31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M35
            Catch ex43 As Exception

            End Try
            Try
                ' M36 is KolKeraye alone, the same amount that M26 adds PishKeraye to and that
                ' M56 spells out.
                CType(CType(report.GetComponentByName("M36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Convert.ToString(Data.KolKeraye), Double).ToString("#,##0")
                ' M37 and M38 place M36, and M39 and M40 place M36Z.
                CType(CType(report.GetComponentByName("M36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M36
                CType(CType(report.GetComponentByName("M36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M37
                CType(CType(report.GetComponentByName("M36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M38
                ' The twin's value takes the same path through its string form, parsed back with
                ' the current culture before formatting.
                CType(CType(report.GetComponentByName("M36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Convert.ToString(Data.KolKeraye), Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M36
                CType(CType(report.GetComponentByName("M36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M39
                CType(CType(report.GetComponentByName("M36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M40
            Catch ex44 As Exception

            End Try
            Try
                ' Base 41 holds MeghdarKomisiomKham, placed by M42 and M43 for M41 and by M44 and
                ' M45 for M41Z.
                CType(CType(report.GetComponentByName("M41"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.MeghdarKomisiomKham, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M41"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M41
                CType(CType(report.GetComponentByName("M41"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M42
                CType(CType(report.GetComponentByName("M41"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M43
                CType(CType(report.GetComponentByName("M41Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.MeghdarKomisiomKham, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M41Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M41
                CType(CType(report.GetComponentByName("M41Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M44
                CType(CType(report.GetComponentByName("M41Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M45
            Catch ex45 As Exception

            End Try
            Try
                ' Base 46 holds MaliatKomisiomKham, placed by M47 and M48 for M46 and by M49 and
                ' M50 for M46Z.
                CType(CType(report.GetComponentByName("M46"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.MaliatKomisiomKham, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M46"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M46
                CType(CType(report.GetComponentByName("M46"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M47
                CType(CType(report.GetComponentByName("M46"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M48
                CType(CType(report.GetComponentByName("M46Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.MaliatKomisiomKham, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M46Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M46
                CType(CType(report.GetComponentByName("M46Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M49
                CType(CType(report.GetComponentByName("M46Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M50
            Catch ex46 As Exception

            End Try
            ' This block decides visibility first and then writes text and position. The khpayane
            ' field can therefore be hidden yet still carry its text.
            Try
                ' A zero or Nothing khpayane disables M51 and M51Z. Otherwise both follow
                ' SettingPrint.M51. "Or" evaluates both sides, and a Nothing comparison
                ' combined with True gives True.
                If Data.khpayane = 0 Or IsNothing(Data.khpayane) Then
                    ' A zero amount hides both copies, whatever SettingPrint.M51 says.
                    CType(CType(report.GetComponentByName("M51"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                    CType(CType(report.GetComponentByName("M51Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                Else
                    ' Example: khpayane 150000 with M51 True shows both copies.
                    CType(CType(report.GetComponentByName("M51"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M51
                    CType(CType(report.GetComponentByName("M51Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M51
                End If
                ' The text and position are written whatever the Enabled decision above was,
                ' with the amount following a fixed label.
                CType(CType(report.GetComponentByName("M51"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "هزینه پایانه : " & CType(Data.khpayane, Double).ToString("#,##0")
                ' M52 and M53 place M51, and M54 and M55 place M51Z. Example: 150000 prints the
                ' label followed by "150,000".
                CType(CType(report.GetComponentByName("M51"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M52
                CType(CType(report.GetComponentByName("M51"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M53

                CType(CType(report.GetComponentByName("M51Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "هزینه پایانه : " & CType(Data.khpayane, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("M51Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M54
                CType(CType(report.GetComponentByName("M51Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M55
            Catch ex47 As Exception

            End Try
            Try
                ' Many holds the amount in words for both M56 and M56Z.
                Dim Many As String
                ' The spelling has its own guard, so a failure here only blanks the text. The
                ' flags and positions below still apply.
                Try
                    ' KolKeraye is cast to Double and then to Long with CLng before going to
                    ' Num2Text.ToFarsi. CLng rounds a half to the even neighbour, so 1234.5
                    ' gives 1234 and 1235.5 gives 1236. The leading spaces are part of the
                    ' printed text. Any failure leaves Many as "", and M56 is still enabled
                    ' and placed.
                    Many = "         قابل پرداخت به حروف : " & JntNum2Text.Num2Text.ToFarsi(CLng(CType(Data.KolKeraye, Double))) & " ریال"
                Catch ex As Exception
                    ' On failure both copies receive "".
                    Many = ""
                End Try
                ' M56 enables both copies, M57 and M58 place M56, and M59 and M60 place M56Z,
                ' which closes the M group at M60.
                CType(CType(report.GetComponentByName("M56"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Many
                CType(CType(report.GetComponentByName("M56"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M56
                CType(CType(report.GetComponentByName("M56"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M57
                CType(CType(report.GetComponentByName("M56"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M58
                CType(CType(report.GetComponentByName("M56Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Many
                CType(CType(report.GetComponentByName("M56Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.M56
                CType(CType(report.GetComponentByName("M56Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.M59
                CType(CType(report.GetComponentByName("M56Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.M60
            Catch ex48 As Exception

            End Try
            ' The insurance fields use the B settings, with bases B1, B6, B11 and B16.
            ' Contract number and insurer name are printed as stored, while the two amounts
            ' use "#,##0".
            Try
                ' B1 holds ShomareGharardadBimegar as stored. B2 and B3 place B1, and B4 and B5
                ' place B1Z.
                CType(CType(report.GetComponentByName("B1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShomareGharardadBimegar
                CType(CType(report.GetComponentByName("B1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B1
                CType(CType(report.GetComponentByName("B1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B2
                CType(CType(report.GetComponentByName("B1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B3
                CType(CType(report.GetComponentByName("B1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShomareGharardadBimegar
                CType(CType(report.GetComponentByName("B1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B1
                CType(CType(report.GetComponentByName("B1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B4
                CType(CType(report.GetComponentByName("B1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B5
            Catch ex49 As Exception

            End Try
            Try
                ' Base 6 holds NameBimeGar, placed by B7 and B8 for B6 and by B9 and B10 for B6Z.
                CType(CType(report.GetComponentByName("B6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameBimeGar
                CType(CType(report.GetComponentByName("B6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B6
                CType(CType(report.GetComponentByName("B6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B7
                CType(CType(report.GetComponentByName("B6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B8
                CType(CType(report.GetComponentByName("B6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.NameBimeGar
                CType(CType(report.GetComponentByName("B6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B6
                CType(CType(report.GetComponentByName("B6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B9
                CType(CType(report.GetComponentByName("B6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B10
            Catch ex50 As Exception

            End Try
            Try
                ' Base 11 holds JamArzeshKala, formatted, placed by B12 and B13 for B11 and by B14
                ' and B15 for B11Z. Example: 2500000 prints "2,500,000".
                CType(CType(report.GetComponentByName("B11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.JamArzeshKala, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("B11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B11
                CType(CType(report.GetComponentByName("B11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B12
                CType(CType(report.GetComponentByName("B11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B13
                CType(CType(report.GetComponentByName("B11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.JamArzeshKala, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("B11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B11
                CType(CType(report.GetComponentByName("B11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B14
                CType(CType(report.GetComponentByName("B11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B15
            Catch ex51 As Exception

            End Try
            Try
                ' Base 16 closes the B group at B20. B17 and B18 place B16, and B19 and B20 place
                ' B16Z.
                CType(CType(report.GetComponentByName("B16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.MablaghBime, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("B16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B16
                CType(CType(report.GetComponentByName("B16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B17
                CType(CType(report.GetComponentByName("B16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B18
                CType(CType(report.GetComponentByName("B16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = CType(Data.MablaghBime, Double).ToString("#,##0")
                CType(CType(report.GetComponentByName("B16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.B16
                CType(CType(report.GetComponentByName("B16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.B19
                CType(CType(report.GetComponentByName("B16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.B20
            Catch ex52 As Exception

            End Try
            Try
                ' ShName, SazmanCode and AdressCompany are taken from the waybill and
                ' converted with .ToString. A Nothing value therefore throws and skips its
                ' block, leaving the template text.
                CType(CType(report.GetComponentByName("S1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShName.ToString
                ' S1 enables both copies, S2 and S3 place S1, and S4 and S5 place S1Z.
                CType(CType(report.GetComponentByName("S1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.S1
                CType(CType(report.GetComponentByName("S1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.S2
                CType(CType(report.GetComponentByName("S1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.S3
                CType(CType(report.GetComponentByName("S1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.ShName.ToString
                CType(CType(report.GetComponentByName("S1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.S1
                CType(CType(report.GetComponentByName("S1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.S4
                CType(CType(report.GetComponentByName("S1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.S5
            Catch ex53 As Exception

            End Try
            Try
                ' Base 6 holds SazmanCode, placed by S7 and S8 for S6 and by S9 and S10 for S6Z.
                CType(CType(report.GetComponentByName("S6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SazmanCode.ToString
                CType(CType(report.GetComponentByName("S6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.S6
                CType(CType(report.GetComponentByName("S6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.S7
                CType(CType(report.GetComponentByName("S6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.S8
                CType(CType(report.GetComponentByName("S6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.SazmanCode.ToString
                CType(CType(report.GetComponentByName("S6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.S6
                CType(CType(report.GetComponentByName("S6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.S9
                CType(CType(report.GetComponentByName("S6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.S10
            Catch ex54 As Exception

            End Try
            Try
                ' Base 11 holds AdressCompany and ends the S group at S15. S12 and S13 place S11,
                ' and S14 and S15 place S11Z.
                CType(CType(report.GetComponentByName("S11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.AdressCompany.ToString
                CType(CType(report.GetComponentByName("S11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.S11
                CType(CType(report.GetComponentByName("S11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.S12
                CType(CType(report.GetComponentByName("S11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.S13
                CType(CType(report.GetComponentByName("S11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.AdressCompany.ToString
                CType(CType(report.GetComponentByName("S11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.S11
                CType(CType(report.GetComponentByName("S11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.S14
                CType(CType(report.GetComponentByName("S11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.S15
            Catch ex55 As Exception

            End Try
            ' The T group gathers the delivery date, tracking codes, notes, warning and
            ' labelled lines, with bases T1 through T36 in steps of five.
            Try
                ' T1 holds TarikhTahvil. T2 and T3 place T1, and T4 and T5 place T1Z.
                CType(CType(report.GetComponentByName("T1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TarikhTahvil
                CType(CType(report.GetComponentByName("T1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T1
                CType(CType(report.GetComponentByName("T1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T2
                CType(CType(report.GetComponentByName("T1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T3
                CType(CType(report.GetComponentByName("T1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TarikhTahvil
                CType(CType(report.GetComponentByName("T1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T1
                CType(CType(report.GetComponentByName("T1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T4
                CType(CType(report.GetComponentByName("T1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T5
            Catch ex56 As Exception

            End Try
            Try
                ' MSG starts empty and grows by one line for each code that is not empty.
                Dim MSG As String = ""

                ' Every tracking code that is not empty adds one line, made of its label and
                ' then the code. The order is havale, barnameh, bime, server, and each line
                ' ends with a line break. A Nothing code counts as empty and adds no line.
                If Not Convert.ToString(Data.CodeRahgiriHavale) = "" Then
                    ' Example: with only CodeRahgiriBarnameh set to "55", MSG is one line: the
                    ' barnameh label, "55" and a line break.
                    MSG = MSG & "ر-حواله " & Data.CodeRahgiriHavale & vbCrLf
                End If

                If Not Convert.ToString(Data.CodeRahgiriBarnameh) = "" Then
                    MSG = MSG & "ر-بارنامه " & Data.CodeRahgiriBarnameh & vbCrLf
                End If

                ' Lines are added in this fixed order whatever codes are present. A waybill with
                ' only bime and server codes prints those two lines, in that order.
                If Not Convert.ToString(Data.CodeRahgiriBime) = "" Then
                    MSG = MSG & "ر-بیمه " & Data.CodeRahgiriBime & vbCrLf
                End If

                If Not Convert.ToString(Data.CodeRahgiriServer) = "" Then
                    MSG = MSG & "ر-سرور " & Data.CodeRahgiriServer & vbCrLf
                End If
                ' T6 receives the lines exactly as built, trailing line break included, and ""
                ' when every code is empty.
                CType(CType(report.GetComponentByName("T6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = MSG
                ' T6 enables both copies, T7 and T8 place T6, and T9 and T10 place T6Z.
                CType(CType(report.GetComponentByName("T6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T6
                CType(CType(report.GetComponentByName("T6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T7
                CType(CType(report.GetComponentByName("T6"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T8
                CType(CType(report.GetComponentByName("T6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = MSG
                CType(CType(report.GetComponentByName("T6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T6
                CType(CType(report.GetComponentByName("T6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T9
                CType(CType(report.GetComponentByName("T6Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T10
            Catch ex57 As Exception

            End Try
            Try
                ' Base 11 holds TozihBarnameh as stored, placed by T12 and T13 for T11 and by T14
                ' and T15 for T11Z.
                CType(CType(report.GetComponentByName("T11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TozihBarnameh
                CType(CType(report.GetComponentByName("T11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T11
                CType(CType(report.GetComponentByName("T11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T12
                CType(CType(report.GetComponentByName("T11"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T13
                CType(CType(report.GetComponentByName("T11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.TozihBarnameh
                CType(CType(report.GetComponentByName("T11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T11
                CType(CType(report.GetComponentByName("T11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T14
                CType(CType(report.GetComponentByName("T11Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T15
            Catch ex58 As Exception

            End Try
            Try
                ' Unlike the other blocks, a failure here disables T16 and T16Z, so a Nothing
                ' warningMessage hides the field instead of showing template text. If one of
                ' these components is missing, the Catch itself throws, and that reaches the
                ' outer handler.
                CType(CType(report.GetComponentByName("T16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.warningMessage.ToString
                ' T16 enables both copies, T17 and T18 place T16, and T19 and T20 place T16Z.
                CType(CType(report.GetComponentByName("T16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T16
                CType(CType(report.GetComponentByName("T16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T17
                CType(CType(report.GetComponentByName("T16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T18
                CType(CType(report.GetComponentByName("T16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.warningMessage.ToString
                CType(CType(report.GetComponentByName("T16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T16
                CType(CType(report.GetComponentByName("T16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T19
                CType(CType(report.GetComponentByName("T16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T20
            Catch ex As Exception
                ' The handler only hides both copies and does not touch their text or position.
                CType(CType(report.GetComponentByName("T16"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                CType(CType(report.GetComponentByName("T16Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
            End Try

            Try
                ' Base 21 holds Tsabet, placed by T22 and T23 for T21 and by T24 and T25 for T21Z.
                CType(CType(report.GetComponentByName("T21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.Tsabet
                CType(CType(report.GetComponentByName("T21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T21
                CType(CType(report.GetComponentByName("T21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T22
                CType(CType(report.GetComponentByName("T21"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T23
                CType(CType(report.GetComponentByName("T21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = Data.Tsabet
                CType(CType(report.GetComponentByName("T21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T21
                CType(CType(report.GetComponentByName("T21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T24
                CType(CType(report.GetComponentByName("T21Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T25
            Catch ex59 As Exception

            End Try
            Try
                ' In VB, joining Nothing to a string adds nothing, so a missing UserOperator
                ' prints the label alone instead of failing. The same holds for the
                ' shareholder and economic-code labels below.
                CType(CType(report.GetComponentByName("T26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "کاربر : " & Data.UserOperator
                ' T26 enables both copies, T27 and T28 place T26, and T29 and T30 place T26Z.
                CType(CType(report.GetComponentByName("T26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T26
                CType(CType(report.GetComponentByName("T26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T27
                CType(CType(report.GetComponentByName("T26"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T28
                CType(CType(report.GetComponentByName("T26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "کاربر : " & Data.UserOperator
                CType(CType(report.GetComponentByName("T26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T26
                CType(CType(report.GetComponentByName("T26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T29
                CType(CType(report.GetComponentByName("T26Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T30
            Catch ex60 As Exception

            End Try
            Try
                ' Base 31 holds the NameSahamdarBarnameh line, placed by T32 and T33 for T31 and
                ' by T34 and T35 for T31Z.
                CType(CType(report.GetComponentByName("T31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "سهامدار : " & Data.NameSahamdarBarnameh
                CType(CType(report.GetComponentByName("T31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T31
                CType(CType(report.GetComponentByName("T31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T32
                CType(CType(report.GetComponentByName("T31"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T33
                CType(CType(report.GetComponentByName("T31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "سهامدار : " & Data.NameSahamdarBarnameh
                CType(CType(report.GetComponentByName("T31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T31
                CType(CType(report.GetComponentByName("T31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T34
                CType(CType(report.GetComponentByName("T31Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T35
            Catch ex61 As Exception

            End Try
            '------------------------------------eghtesadi---------------------------------------------------
            Try
                ' Base 36 ends the T group at T40. T37 and T38 place T36, and T39 and T40 place
                ' T36Z.
                CType(CType(report.GetComponentByName("T36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "کداقتصادی : " & Data.codeEghtesadi
                CType(CType(report.GetComponentByName("T36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T36
                CType(CType(report.GetComponentByName("T36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T37
                CType(CType(report.GetComponentByName("T36"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T38
                CType(CType(report.GetComponentByName("T36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "کداقتصادی : " & Data.codeEghtesadi
                CType(CType(report.GetComponentByName("T36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.T36
                CType(CType(report.GetComponentByName("T36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.T39
                CType(CType(report.GetComponentByName("T36Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.T40
            Catch ex As Exception

            End Try
            '----------------------------------------------------------------
            Try
                ' Only the first three goods rows are listed. Z counts the lines added, and
                ' the loop stops after the third. Which three appear depends on the order the
                ' query returns, and every line ends with a line break.
                Dim T As String = ""
                ' Z counts the lines written, and it is compared after each append.
                Dim Z As Integer = 0
                ' Enumerating BKs runs its deferred query here, against the context that stays
                ' open until the Finally.
                For Each i In BKs
                    ' Each listed goods line is built from several parts. The name is KalaFari
                    ' if set, otherwise KalaAsli. The weight follows the same rule as the K16
                    ' total: Vazn2 when set and non-zero, otherwise Vazn. Then come the row,
                    ' order and havale segments, and each one appears only when its field is
                    ' non-empty. The two Pooyesh segments sit inside the true branch of the
                    ' havale IIf, so they print only when ShomareHavaleKarkhane is set. IIf
                    ' evaluates both branches every time, and every line ends with a line
                    ' break. Example: KalaAsli "Cement", KalaFari "", Vazn 12000, Vazn2 0,
                    ' RadifBarbari "7", rest empty gives "Cement - وزن : 12,000 - ردیف : 7".
                    T += IIf(i.KalaFari = "", i.KalaAsli, i.KalaFari) & " - وزن : " & IIf(i.Vazn2 = 0 Or IsNothing(i.Vazn2), CType(i.Vazn, Double).ToString("#,##0"), i.Vazn2) & IIf(i.RadifBarbari = "" Or IsNothing(i.RadifBarbari) = True, "", " - ردیف : " & i.RadifBarbari) & IIf(i.RadifSefareshKarkhane = "" Or IsNothing(i.RadifSefareshKarkhane) = True, "", " - سفارش :  " & i.RadifSefareshKarkhane) & IIf(i.ShomareHavaleKarkhane = "" Or IsNothing(i.ShomareHavaleKarkhane) = True, "", " - حواله : " & i.ShomareHavaleKarkhane & IIf(i.ShomareDastoorPooyesh = "" Or IsNothing(i.ShomareDastoorPooyesh) = True, "", " - ش د م : " & i.ShomareDastoorPooyesh) & IIf(i.ShomareHavalePooyesh = "" Or IsNothing(i.ShomareHavalePooyesh) = True, "", " - ش ح م : " & i.ShomareHavalePooyesh)) & vbCrLf
                    ' Each visited goods row adds exactly one line.
                    Z += 1
                    ' The test comes after the increment, so at most three lines are written. With
                    ' fewer rows the loop ends on its own.
                    If Z >= 3 Then
                        Exit For
                    End If
                Next

                ' With no goods rows, T stays "" and BB1 prints blank but is still placed. BB2 and
                ' BB3 place BB1, and BB4 and BB5 place BB1Z.
                CType(CType(report.GetComponentByName("BB1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = T
                CType(CType(report.GetComponentByName("BB1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.BB1
                CType(CType(report.GetComponentByName("BB1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.BB2
                CType(CType(report.GetComponentByName("BB1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.BB3
                CType(CType(report.GetComponentByName("BB1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = T
                CType(CType(report.GetComponentByName("BB1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.BB1
                CType(CType(report.GetComponentByName("BB1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.BB4
                CType(CType(report.GetComponentByName("BB1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.BB5
            Catch ex62 As Exception

            End Try
            Try
                ' The label and number go into E1 before the visibility test runs.
                CType(CType(report.GetComponentByName("E1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "کوتاژ: " & Data.KootajNumber.ToString
                ' An empty or Nothing KootajNumber disables E1 and E1Z. Otherwise both
                ' follow SettingPrint.E1. The text is written before this test in either case.
                If Data.KootajNumber = "" Or IsNothing(Data.KootajNumber) Then
                    ' An empty KootajNumber hides both copies, regardless of SettingPrint.E1.
                    CType(CType(report.GetComponentByName("E1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                    CType(CType(report.GetComponentByName("E1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                Else
                    ' Example: KootajNumber "8842" with E1 True shows both copies, each reading
                    ' the label and "8842".
                    CType(CType(report.GetComponentByName("E1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.E1
                    CType(CType(report.GetComponentByName("E1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = SettingPrint.E1
                End If
                ' E2 and E3 place E1, and E4 and E5 place E1Z. The twin's text is written only
                ' after its flag.
                CType(CType(report.GetComponentByName("E1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.E2
                CType(CType(report.GetComponentByName("E1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.E3
                CType(CType(report.GetComponentByName("E1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiSimpleText).Text = "کوتاژ: " & Data.KootajNumber.ToString
                CType(CType(report.GetComponentByName("E1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Left = SettingPrint.E4
                CType(CType(report.GetComponentByName("E1Z"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Top = SettingPrint.E5
            Catch ex63 As Exception

            End Try
            '------------------------------- Terafiki ---------------------------------------------------
            If Data.BarTerafiki = True Then
                ' The three status flags are set outside any inner Try. A component name
                ' missing from the template throws to the outer handler, and no preview opens.
                ' Each flag drives a component and its "1" twin. Their positions are left as
                ' the template has them, and a Nothing flag counts as False.
                CType(CType(report.GetComponentByName("State_Terafiki"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = True
                ' The component with the "1" suffix is enabled together with State_Terafiki, so
                ' both show or hide as a pair.
                CType(CType(report.GetComponentByName("state_Terafiki1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = True
            Else
                ' Every call sets both states explicitly, so the preview never depends on how the
                ' template saved them.
                CType(CType(report.GetComponentByName("State_Terafiki"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                CType(CType(report.GetComponentByName("state_Terafiki1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
            End If
            '----------------------------------------------------------------
            If Data.EbtalSystem = True Then
                ' EbtalSystem follows the same rule: True shows both components, and anything else
                ' hides both.
                CType(CType(report.GetComponentByName("State_EbtalSystem"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = True
                CType(CType(report.GetComponentByName("State_EbtalSystem1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = True
            Else
                CType(CType(report.GetComponentByName("State_EbtalSystem"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                CType(CType(report.GetComponentByName("State_EbtalSystem1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
            End If
            '-----------------------------------------------------------------------------
            If Data.KerayePasAzResid = True Then
                ' KerayePasAzResid drives its pair in the same way.
                CType(CType(report.GetComponentByName("State_KerayePasAzResid"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = True
                CType(CType(report.GetComponentByName("State_KerayePasAzResid1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = True
            Else
                CType(CType(report.GetComponentByName("State_KerayePasAzResid"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
                CType(CType(report.GetComponentByName("State_KerayePasAzResid1"), Stimulsoft.Report.Components.StiText), Stimulsoft.Report.Components.StiComponent).Enabled = False
            End If

            ' StiOptions settings are static and process-wide. These viewer button choices
            ' stay in force for every report shown later in the same process, not only for
            ' this waybill.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True

            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False

            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

            ' The localization file is a static setting too, reloaded from the Report folder
            ' on every call before the report is compiled.
            Stimulsoft.Report.StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory + "Report/fa.xml")

            ' Compile runs after every component edit above, so those edits are part of the
            ' compiled report that Show renders. Changes made to the template after this point
            ' would not reach the preview.
            report.Compile()

            ' Show(True) opens the preview as a modal dialog, so this call returns only after
            ' the viewer is closed.
            report.Show(True)
        Catch ex As Exception
            ' Every exception not absorbed by a field block ends here. That includes a missing
            ' template or localization file, a missing CompanyInf, ConfigApp or SettingPrint
            ' row, an unprotected component lookup, and compile errors. The exception
            ' message is shown and no preview opens.
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.OK, MsgMhIcon.Error)
            ' Exit Sub still passes through the Finally below, so the context is disposed on the
            ' error path as well.
            Exit Sub
        Finally
            ' Dispose runs after Show returns, so the context stays alive while the modal viewer
            ' is open. From here on, BKs and every other query on it can no longer be used.
            db.Dispose()
        End Try
    End Sub

End Class
