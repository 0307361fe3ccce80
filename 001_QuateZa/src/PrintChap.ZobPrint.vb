' Builds and displays a Stimulsoft report for one Barnameh record, picked by the id argument. The
' Report\Zob.dat template is loaded first. A compiled assembly of it is then reused from a
' per-runtime cache folder under local application data, or compiled into that folder when absent.
' The Barnameh, the first CompanyInf and Pishfarz rows, and the newest Barnameh_Girande of the
' first Barnameh_Kala child are read through one QuateZaEntities context and fill the report
' variables. Then one DataTable row per Barnameh_Kala child is built, including a CRLF-joined
' barcode text. The table is registered as DataSource1 and the viewer is shown; any exception ends
' in a message box, and the context is disposed in Finally.
Option Strict Off
Imports MhclassLib
Imports System.IO
Imports System.Drawing
Imports System.IO.Compression
Imports System.Collections.Generic
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Data.Entity

Imports Stimulsoft.Report
Imports System.Xaml
Imports System.Windows.Media
Imports System.CodeDom.Compiler.CodeDomProvider
Imports System.Windows
Imports System.CodeDom.Compiler


Imports Arash
Imports System.Security.AccessControl
Imports System.Data.Odbc
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class PrintChap

#Region "Zob"

    ''' <summary>
    ''' The id is matched against both Barnameh.ID and Barnameh_Kala.ParentID, so it is the key that
    ''' ties the header record to its line items.
    ''' </summary>
    Public Shared Sub ZobPrint(id As String)
        ' Disposed in the Finally block, which also runs when the loop leaves through Exit Sub.
        Dim db As New QuateZaEntities()
        Try

            Dim res As StiReport = New StiReport()

            ' The template must be loaded before GetReportAssemblyCacheName is called below,
            ' because the cache file name is taken from the loaded report.
            res.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\Zob.dat")

            ' The cache folder is LocalApplicationData\Stimulsoft\CompiledReports\<CLR system
            ' version>, so an assembly compiled under one runtime version is looked up only under
            ' that version.
            Dim compiledReportFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            compiledReportFolder = System.IO.Path.Combine(compiledReportFolder, "Stimulsoft\\CompiledReports")
            compiledReportFolder = System.IO.Path.Combine(compiledReportFolder, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())

            Dim repFn As String = System.IO.Path.Combine(compiledReportFolder, res.GetReportAssemblyCacheName())
            ' On a cache hit, res is replaced by the report loaded from the compiled assembly.
            ' Otherwise the loaded template is compiled to repFn, so later calls take the cached
            ' path.
            If File.Exists(repFn) Then
                res = StiReport.GetReportFromAssembly(repFn, True)
            Else
                ' The folder has to exist before Compile writes the assembly file into it.
                If Not Directory.Exists(compiledReportFolder) Then
                    Directory.CreateDirectory(compiledReportFolder)
                End If
                res.Compile(repFn)
            End If


            ' Nothing when no Barnameh has this ID; the first member access on barname then throws
            ' into the outer Catch, and no report is shown.
            Dim barname As Barnameh = (From x In db.Barnameh
                                         Where x.ID = id
                                         Select x).FirstOrDefault()


            ' First CompanyInf row with no ordering; it supplies the header variables, the
            ' signature image and the codes that lead the barcode text.
            Dim sazman As CompanyInf = (From x In db.CompanyInf
                                      Select x).FirstOrDefault()

            ' Only the first child is used, and only to locate barngir, so every data row shares
            ' the same destination record.
            Dim kala = (From x In db.Barnameh_Kala
                        Where x.ParentID = id
                         ).FirstOrDefault

            ' Descending ID order makes FirstOrDefault pick the Barnameh_Girande with the highest
            ' ID under that child.
            Dim barngir = (From x In db.Barnameh_Girande
                              Where x.ParentID = kala.ID
                              Order By x.ID Descending
                                Select x).FirstOrDefault

            ' First Pishfarz row; its TarikhTaHavaleZob gives the day offset for t2, and
            ' SaatTaHavaleZob is copied into s2.
            Dim pishfarz As Pishfarz = (From x In db.Pishfarz
                                    Select x).FirstOrDefault()

            ' Variables are set by name and must match the variable names defined in Zob.dat.
            res("tel") = sazman.Tel1
            res("mobile") = sazman.ModirMob
            res("fax") = sazman.Tel2
            res("address") = sazman.Address
            res("companyname") = sazman.Name
            res("shbarnameh") = barname.ShomareBarnameh
            res("tarikhsodoor") = barname.TarikhSodoor
            ' A null or non-image byte array throws here; the error is swallowed and the emza
            ' variable keeps whatever the template holds.
            Try
                res("emza") = System.Drawing.Image.FromStream(New MemoryStream(sazman.ImgNameSahebZob))
            Catch ex As Exception

            End Try

            ' The table name and column names must match the DataSource1 fields in the template.
            ' Columns created from a name alone are String typed.
            Dim Data As New DataTable("DataSource1")
            Dim shhavale As New DataColumn("shhavale")
            Dim shsefaresh As New DataColumn("shsefaresh")
            Dim namekharidar As New DataColumn("namekharidar")
            Dim sharhmahsool As New DataColumn("sharhmahsool")
            Dim vazn As New DataColumn("vazn")
            Dim shahrmaghsad As New DataColumn("shahrmaghsad")
            Dim codemellidriver As New DataColumn("codemellidriver")
            Dim mobiledriver As New DataColumn("mobiledriver")
            Dim hooshmanddriver As New DataColumn("hooshmanddriver")
            Dim namedriver As New DataColumn("namedriver")
            Dim shgavahinamehdriver As New DataColumn("shgavahinamehdriver")
            Dim sodoordriver As New DataColumn("sodoordriver")
            Dim shkootaj As New DataColumn("shkootaj")
            Dim sahebemza As New DataColumn("sahebemza")
            Dim t1 As New DataColumn("t1")
            Dim t2 As New DataColumn("t2")
            Dim s1 As New DataColumn("s1")
            Dim s2 As New DataColumn("s2")
            Dim hooshmandvasile As New DataColumn("hooshmandvasile")
            Dim namevasile As New DataColumn("namevasile")
            Dim namebargir As New DataColumn("namebargir")
            Dim entezamivasile As New DataColumn("entezamivasile")
            Dim entezamibargir As New DataColumn("entezamibargir")
            Dim radifbarbari As New DataColumn("radifbarbari")
            Dim molahezat As New DataColumn("molahezat")

            Dim barcode As New DataColumn("barcode")

            Dim emza As New DataColumn("emza")

            Data.Columns.Add(shhavale)
            Data.Columns.Add(shsefaresh)
            Data.Columns.Add(namekharidar)
            Data.Columns.Add(sharhmahsool)
            Data.Columns.Add(vazn)
            Data.Columns.Add(shahrmaghsad)
            Data.Columns.Add(codemellidriver)
            Data.Columns.Add(mobiledriver)
            Data.Columns.Add(hooshmanddriver)
            Data.Columns.Add(namedriver)
            Data.Columns.Add(shgavahinamehdriver)
            Data.Columns.Add(sodoordriver)
            Data.Columns.Add(shkootaj)
            Data.Columns.Add(sahebemza)
            Data.Columns.Add(t1)
            Data.Columns.Add(t2)
            Data.Columns.Add(s1)
            Data.Columns.Add(s2)
            Data.Columns.Add(hooshmandvasile)
            Data.Columns.Add(namevasile)
            Data.Columns.Add(namebargir)
            Data.Columns.Add(entezamivasile)
            Data.Columns.Add(entezamibargir)
            Data.Columns.Add(radifbarbari)
            Data.Columns.Add(molahezat)

            Data.Columns.Add(barcode)

            Data.Columns.Add(emza)

            ' A deferred query that runs when the For Each enumerates it, producing one report row
            ' per Barnameh_Kala with this ParentID.
            Dim kala2 = From x In db.Barnameh_Kala
                        Where x.ParentID = id


            For Each Serv In kala2

                Dim row As DataRow = Data.NewRow()

                ' Each field sits in its own Try, so a failing value leaves only that column
                ' DBNull and the row is still added.
                Try
                    row("shhavale") = Serv.ShomareHavaleKarkhane
                Catch ex As Exception

                End Try
                Try
                    ' RadifSefaresh is left-padded with zeros to three characters and appended to
                    ' RadifSefareshKarkhane, e.g. "12" and 7 give "12007".
                    row("shsefaresh") = Serv.RadifSefareshKarkhane + Serv.RadifSefaresh.ToString.PadLeft(3, "0").ToString
                Catch ex As Exception

                End Try

                Try
                    row("namekharidar") = Serv.namesefaresh
                Catch ex As Exception
                    ' This failure, unlike the others, aborts the whole report after showing the
                    ' message. Rows built so far are discarded.
                    PersianMessageBox_Mhclass.Show("خطا در همگام سازی شماره حواله کارخانه در کالا و فرم سفارش حواله ", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)

                    Exit Sub
                End Try

                Try
                    row("sharhmahsool") = Serv.KalaFari
                Catch ex As Exception

                End Try

                Try

                    row("vazn") = Serv.Vazn
                Catch ex As Exception

                End Try
                Try
                    ' If barngir is Nothing, the exception is swallowed and the city column stays
                    ' empty in every row.
                    row("shahrmaghsad") = barngir.City
                Catch ex As Exception

                End Try

                Try
                    ' The driver and vehicle columns come from the single Barnameh, so they repeat
                    ' unchanged in each row.
                    row("codemellidriver") = barname.CodeMelliDriver1
                Catch ex As Exception

                End Try

                Try
                    row("mobiledriver") = barname.MobileDriver1
                Catch ex As Exception

                End Try


                Try
                    row("hooshmanddriver") = barname.HooshmandDriver1
                Catch ex As Exception

                End Try

                Try
                    row("namedriver") = barname.NameDriver1 + " " + barname.FamilyDriver1

                Catch ex As Exception

                End Try

                Try
                    row("shgavahinamehdriver") = barname.ShGavahinameDriver1

                Catch ex As Exception

                End Try

                Try
                    row("sodoordriver") = barname.CityGavahinameDriver1

                Catch ex As Exception

                End Try

                Try
                    row("shkootaj") = barname.KootajNumber

                Catch ex As Exception

                End Try


                Try
                    row("sahebemza") = sazman.NameSahebZob

                Catch ex As Exception

                End Try

                Dim tarikh As String = barname.TarikhSodoor
                ' TarikhSodoor is sliced as yyyy/MM/dd: "1402/05/09" gives 1402, 05 and 09 (Mid
                ' with a length past the end returns the rest). This step sits outside any inner
                ' Try, so a malformed date or a missing Pishfarz aborts the report through the
                ' outer Catch.
                Dim Todaye As New PersianDate(Mid(tarikh, 1, 4), Mid(tarikh, 6, 2), Mid(tarikh, 9, 10))
                Dim tarikhTaHavale As PersianDate = Todaye.AddDays(Convert.ToInt32(pishfarz.TarikhTaHavaleZob))


                row("t1") = tarikh
                ' With a 30-day offset, 1402/05/09 becomes 1402/06/08, because month 5 has 31
                ' days. Padding the year to two places leaves a four-digit year unchanged.
                row("t2") = tarikhTaHavale.Year.ToString.PadLeft(2, "0") + "/" + tarikhTaHavale.Month.ToString.PadLeft(2, "0") + "/" + tarikhTaHavale.Day.ToString.PadLeft(2, "0")

                ' Keeps the first five characters, so a time rendered as 08:30:00 becomes 08:30.
                row("s1") = Mid(barname.saat.ToString, 1, 5)

                row("s2") = pishfarz.SaatTaHavaleZob


                Try

                    row("hooshmandvasile") = barname.HooshmandVasile

                Catch ex As Exception

                End Try

                Try

                    row("namevasile") = barname.NameVasileKarkhane

                Catch ex As Exception

                End Try
                Try

                    row("namebargir") = barname.NameBargir

                Catch ex As Exception

                End Try

                Try

                    ' A 5-character plate is shown as-is. A 6-character plate is split into two
                    ' digits, one letter and three digits, then reordered as three digits, letter
                    ' and two digits, with the digits converted by toPersianNumber. A plate
                    ' containing the three-character substring الف is split as 2+3+3. The checks
                    ' are independent Ifs, so a later match overwrites an earlier one, and any
                    ' exception falls back to the raw plate.
                    Dim strPelak As String = barname.PelakVasile

                    If strPelak.Length = 5 Then
                        row("entezamivasile") = "پلاک  " + strPelak
                    End If

                    If strPelak.Length = 6 Then
                        Dim y2 As String = strPelak.Substring(0, 2).ToString
                        Dim letter As String = strPelak.Substring(2, 1).ToString
                        Dim peloo As String = strPelak.Substring(3, 3).ToString
                        row("entezamivasile") = "پلاک  " + toPersianNumber(peloo) + letter + toPersianNumber(y2)

                    End If
                    If strPelak.IndexOf("الف") > -1 Then
                        Dim y2 As String = strPelak.Substring(0, 2).ToString

                        Dim letter As String = strPelak.Substring(2, 3).ToString
                        Dim peloo As String = strPelak.Substring(5, 3).ToString
                        row("entezamivasile") = "پلاک  " + toPersianNumber(peloo) + letter + toPersianNumber(y2)

                    End If

                Catch ex As Exception
                    row("entezamivasile") = barname.PelakVasile
                End Try

                Try
                    ' Serial and city are joined with one space; if either throws, the column
                    ' stays empty.
                    row("entezamibargir") = barname.SerialVasile + " " + barname.CityPelakVasile
                Catch ex As Exception

                End Try
                Try
                    row("radifbarbari") = Serv.RadifBarbari
                Catch ex As Exception

                End Try
                row("molahezat") = ""

                ''بارکد
                Dim str As String
                Dim str2 As String
                ' CRLF separates every field of the barcode text built below.
                Dim str4 As String = vbCrLf

                Dim sh_barname As String

                ' Today's Persian date as yyyy/MM/dd; it is passed through toEnglishNumber before
                ' going into the barcode.
                Dim pp As New MD.PersianDateTime.PersianDateTime(Now)
                Dim today As String = Convert.ToString(pp.ToString("yyyy/MM/dd"))

                Try
                    ' Characters 3–4, a slash, then characters 0–1 of SerialBarnameh, e.g. "12345"
                    ' gives "45/12". On failure sh_barname stays Nothing, which concatenates as
                    ' empty.
                    sh_barname = barname.SerialBarnameh.Substring(3, 2) + "/" + barname.SerialBarnameh.Substring(0, 2)
                Catch ex As Exception

                End Try

                ' Parses the plate again for the barcode. A 6-character plate puts its three-digit
                ' part in str5 and its two-digit part in str6, and drops the letter. A 5-character
                ' plate goes whole into str5. The الف form goes into str5 in reordered form. No
                ' Try guards this block, so a null plate ends the report in the outer Catch.
                str = barname.PelakVasile

                Dim str5 As String = ""
                Dim str6 As String = ""
                If str.Length = 6 Then
                    Dim y2 As String = str.Substring(0, 2)
                    Dim letter As String = str.Substring(3, 3)
                    Dim y3 As String = str.Substring(2, 1)
                    str5 = letter
                    str6 = y2
                End If
                If str.Length = 5 Then
                    str5 = str
                End If

                If str.IndexOf("الف") > -1 Then
                    Dim y2 As String = str.Substring(0, 2)

                    Dim letter As String = str.Substring(2, 3)

                    Dim y3 As String = str.Substring(5, 3)

                    str5 = y3 + letter + y2
                End If

                ' The barcode text is a fixed sequence of company, Barnameh, item, driver and
                ' vehicle fields, each followed by CRLF. It ends with TarikhSodoor, two spaces and
                ' a final CRLF. A missing barngir contributes an empty city code.
                str2 = sazman.SazmanCode.ToString + str4 + sazman.ZobCode + str4 + toEnglishNumber(today).ToString + str4 + barname.ShomareBarnameh + "  " + sh_barname + str4 + barname.KootajNumber + str4 + Serv.RadifSefareshKarkhane + str4 + Serv.RadifSefaresh.ToString + str4 + Serv.ShomareHavaleKarkhane + str4 & Serv.Vazn & str4 + If(barngir Is Nothing, "", barngir.CodeCity) + str4 + barname.CodeMelliDriver1 + str4 + barname.MobileDriver1 + str4 + barname.HooshmandDriver1 + str4 + barname.ShGavahinameDriver1 + str4 + barname.CodeCityGavahinameDriver1 + str4 + barname.HooshmandVasile + str4 + barname.CodeBargir + str4 + str5 + str4 + str6 + str4 + barname.SerialVasile + str4 + barname.CodeCityPelakVasile + str4 + barname.CodeVasile + str4 + Serv.RadifBarbari + str4 + sazman.Tel1 + str4 + sazman.ModirMob + str4 + barname.TarikhSodoor + "  " + str4


                row("barcode") = str2.ToString
                Data.Rows.Add(row)
            Next

            res.Dictionary.Synchronize()


            res.RegData("DataSource1", Data)
            ' StiOptions are shared static settings, so these viewer choices also apply to any
            ' later viewer opened in the process.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            ' The localization file is loaded from the application folder before the viewer is
            ' opened.
            Stimulsoft.Report.StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Report/fa.xml")
            res.Show(True)
        Catch ex As Exception
            ' Null lookups, date parsing errors and report errors all end here, and only the
            ' exception message is shown.
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Finally
            db.Dispose()
        End Try
    End Sub


#End Region


End Class
