' Builds and shows a Stimulsoft report from the data on this window. ShowReport first checks the
' grid, then loads the report template and reuses a compiled copy of it from a per-user cache,
' compiling it on first use. It fills the report's variables from the first company record and the
' form's text boxes and fields, builds two DataTables from the collections aa and cc (or one
' placeholder row each when HeaderCheck is ticked), and registers them before showing the viewer.
' ToPersianDigits is a standalone helper that swaps each ASCII digit for an entry of its own
' table.
Imports MhclassLib
Imports System.Data.Entity
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports Stimulsoft.Report
Imports QuateZa.A
Imports Xceed.Wpf.Toolkit

Partial Public Class KholaseMali
    Inherits System.Windows.Window

    ''' <summary>
    ''' Any exception from the template, cache, database or table-building steps is caught at the
    ''' end and shown as a warning, so the method never throws to its caller.
    ''' </summary>
    Private Sub ShowReport()
        ' Compares the grid's item count with the value from
        ' c6760bcf407f2bcbc35747f33d26a1722(6705). When they match, only a warning box is shown
        ' and no report is built.
        If datagrid.Items.Count = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(6705) Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(90212), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        Else
            ' dti holds one row per run of consecutive numbers. Its four columns are first number,
            ' last number, serial and count, and they are filled in the range loop further down.
            Dim dti As New DataTable
            Dim colnan As New DataColumn(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98485))
            Dim colnantaa As New DataColumn(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98504))
            Dim colserial As New DataColumn(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98523))
            Dim colzayeat As New DataColumn(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(71139))
            dti.Columns.Add(colnan)
            dti.Columns.Add(colnantaa)
            dti.Columns.Add(colserial)
            dti.Columns.Add(colzayeat)

            ' dtq holds one row per item whose property (99392) is set, with a combined
            ' number/serial text and the value read from property 30469.
            Dim dtq As New DataTable
            Dim coltaa As New DataColumn(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66364))
            Dim colq As New DataColumn(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(30469))
            dtq.Columns.Add(coltaa)
            dtq.Columns.Add(colq)


            Try
                Dim report As New StiReport()
                report.Load(AppDomain.CurrentDomain.BaseDirectory + c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98532))

                Dim storedPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                ' The compiled report is cached under the user's local application data folder, in
                ' a subfolder per runtime version returned by RuntimeEnvironment.GetSystemVersion.
                ' Assemblies built under one runtime are therefore never loaded under another.
                storedPath = Path.Combine(storedPath, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(64362))
                storedPath = Path.Combine(storedPath, RuntimeEnvironment.GetSystemVersion())

                ' The cache file name comes from the loaded template, so a changed template gets a
                ' different name and is compiled again rather than served from a stale assembly.
                Dim compiledPath As String = Path.Combine(storedPath, report.GetReportAssemblyCacheName())

                If File.Exists(compiledPath) Then
                    ' When a cached assembly exists, the report object loaded above is replaced by
                    ' the compiled one, and the compile step is skipped.
                    report = StiReport.GetReportFromAssembly(compiledPath, True)
                Else
                    If Not Directory.Exists(storedPath) Then
                        Directory.CreateDirectory(storedPath)
                    End If
                    ' The target folder must exist before Compile writes the assembly into it,
                    ' which is why it is created just above when missing.
                    report.Compile(compiledPath)
                End If
                ' FirstOrDefault returns Nothing when there is no company row, so the .Name access
                ' below then throws. The Catch block reports that as a warning message.
                Dim CompanyInf = dbe.CompanyInf.Select(Function(x) x).FirstOrDefault
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(70391)) = CompanyInf.Name.ToString ''نام شرکت
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(46736)) = CompanyInf.SazmanCode.ToString ''نام سازمان
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(74943)) = txtTarikhAz.Text ''تاریخ از
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(74960)) = txtTarikhTa.Text ''تاریخ تا
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91168)) = txtSaatAz.Text ''ساعت از
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91181)) = txtSaatTa.Text ''ساعت تا
                ' txtTarikhdar, txtSaatdar and txt1 to txt24 are assigned as they are, not through
                ' .Text like the controls above, so the report gets whatever values these members
                ' hold when ShowReport runs.
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98579)) = txtTarikhdar
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98602)) = txtSaatdar
                ' Each optional field below falls back to the same value from key 91219 when its
                ' input is blank, so the report variable is always assigned.
                If txtsendfamily.Text <> "" Then ''مسئول ارسال محموله
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91194)) = txtsendname.Text + c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(4550) + txtsendfamily.Text
                Else
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91194)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91219)

                End If
                If txthooshmandriver.Text <> "" Then ''هوشمند
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(2055)) = txthooshmandriver.Text
                Else
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(2055)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91219)
                End If
                ' The fallback is used only when both boxes are empty. If just one is filled, the
                ' separator from key 66786 is still placed between the two parts.
                If txtpelakvasile.Text = "" And txtserialvasile.Text = "" Then ''وسیله نقلیه
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91226)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91219)
                Else
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91226)) = txtpelakvasile.Text + c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66786) + txtserialvasile.Text
                End If
                If txtsahamdar.Text = "" Then ''محموله سهامدار
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(1816)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(91219)
                Else
                    report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(1816)) = txtsahamdar.Text
                End If
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97642)) = txt1
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97649)) = txt2
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97670)) = txt3
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97697)) = txt4
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97724)) = txt5
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97755)) = txt6
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97774)) = txt7
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97797)) = txt8
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97826)) = txt9
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97845)) = txt10
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97894)) = txt11
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97939)) = txt12
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97966)) = txt13
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(97997)) = txt14
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98026)) = txt15
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98049)) = txt16
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98074)) = txt17
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98103)) = txt18
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98132)) = txt19
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98165)) = txt20
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98186)) = txt21
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98213)) = txt22
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98246)) = txt23
                report(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98277)) = txt24
                ' When HeaderCheck is unticked, both tables are built from aa. When it is ticked,
                ' the Else branch writes one row per table with the value from key 31259 in every
                ' column.
                If Not HeaderCheck.IsChecked Then ''بازه

                    ' cc takes every item of aa. The numbered list below keeps only the items
                    ' whose property (99392) is not Nothing, so the two collections can differ in
                    ' size.
                    cc = aa.AsEnumerable.Select(Function(x) x).AsQueryable
                    Dim list As IEnumerable(Of Object) = aa
                    list = list.AsEnumerable.Where(Function(x) Not CallByName(x, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(99392), CallType.Get) Is Nothing).AsQueryable
                    Dim listcount As Long = list.Count
                    ' VB array bounds are inclusive, so nidis has listcount + 1 elements and the
                    ' fill loop leaves the last one unset.
                    Dim nidis(listcount) As chap
                    Dim f As Integer = 0
                    For Each d In list
                        nidis(f).Shomare = CallByName(d, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66364), CallType.Get)
                        nidis(f).serial = CallByName(d, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(77758), CallType.Get)
                        Dim newrow As DataRow = dtq.NewRow()
                        ' The first dtq column joins the item's number and serial with the
                        ' separator from key 40512. The second copies property 30469 unchanged.
                        newrow(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66364)) = CallByName(d, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66364), CallType.Get) & c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(40512) & CallByName(d, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(77758), CallType.Get)
                        newrow(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(30469)) = CallByName(d, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(30469), CallType.Get)
                        dtq.Rows.Add(newrow)
                        f += 1
                    Next
                    ' When no item passed the filter, dtq still gets one row with the key-4550
                    ' value in both columns, so the report's second table is never empty.
                    If f = 0 Then
                        Dim newrow2 As DataRow = dtq.NewRow()
                        newrow2(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66364)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(4550)
                        newrow2(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(30469)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(4550)
                        dtq.Rows.Add(newrow2)

                    End If
                    listcount = cc.Count
                    ' nidis2 also gets one spare slot past the last item. The range loop compares
                    ' each item with the next one, so that spare slot is what the final item is
                    ' compared with.
                    Dim nidis2(listcount) As chap
                    f = 0
                    For Each d In cc
                        nidis2(f).Shomare = CallByName(d, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66364), CallType.Get)
                        nidis2(f).serial = CallByName(d, c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(77758), CallType.Get)
                        f += 1
                    Next

                    ' These counters split nidis2 into runs where each number is one more than the
                    ' previous and the serial is unchanged. indexto holds the end of the last
                    ' closed run, starting at -1, and newfrom counts how many steps the current
                    ' run has grown.
                    Dim newindex As Integer = 0
                    Dim newfrom As Integer = 0
                    Dim newto As Integer = 0
                    Dim indexto As Integer = -1
                    Dim indexfrom As Integer = 0
                    For Each d In nidis2
                        ' Example with numbers 5, 6, 7, 10 on one serial (listcount 4): steps 0
                        ' and 1 extend a run with newto = 0. Step 2 breaks and writes 5..7 with
                        ' count 3, setting indexto to 2. Step 3 compares 10 with the spare slot,
                        ' breaks with newfrom 0, and writes 10..10 with count 1.
                        If nidis2(newindex).Shomare + 1 = nidis2(newindex + 1).Shomare And nidis2(newindex).serial = nidis2(newindex + 1).serial Then
                            ' newto is recomputed as the index after the last closed run. indexto
                            ' only changes when a run is closed, so this always points at the
                            ' first element of the current run.
                            newto = indexto + 1
                            newfrom += 1
                        Else
                            ' newfrom = 0 means the item did not extend a run, so it forms a
                            ' one-item range on its own.
                            If newfrom = 0 Then
                                indexfrom = newindex
                                indexto = newindex
                            Else
                                indexfrom = newto
                                indexto = newindex
                            End If
                            Dim dr As DataRow = dti.NewRow()
                            dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98485)) = nidis2(indexfrom).Shomare
                            dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98504)) = nidis2(indexto).Shomare
                            dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98523)) = nidis2(indexto).serial
                            ' The count is last minus first plus one, for example 7 - 5 + 1 = 3
                            ' for the range 5..7.
                            dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(71139)) = CInt((nidis2(indexto).Shomare - (nidis2(indexfrom).Shomare))) + 1
                            dti.Rows.Add(dr)
                            newfrom = 0
                        End If
                        newindex += 1
                        ' The loop stops once every real item has been handled, so the spare slot
                        ' is only ever read as a comparison partner and never written to dti.
                        If newindex = listcount Then
                            Exit For
                        End If
                    Next

                Else
                    Dim dr As DataRow = dti.NewRow()

                    dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98485)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(31259)
                    dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98504)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(31259)
                    dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(98523)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(31259)
                    dr(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(71139)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(31259)
                    dti.Rows.Add(dr)

                    Dim dr2 As DataRow = dtq.NewRow()

                    dr2(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(66364)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(31259)
                    dr2(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(30469)) = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(31259)

                    dtq.Rows.Add(dr2)
                End If
                Dim ds As New DataSet()

                dti.TableName = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(44066)
                dtq.TableName = c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(93886)
                ds.Tables.Add(dti)
                ds.Tables.Add(dtq)

                report.Dictionary.Synchronize()
                ' The report's data sources are registered under the names from keys 93012 and
                ' 93893. The report template must use these same names to find dti and dtq.
                report.RegData(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(93012), dti)
                report.RegData(c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(93893), dtq)

                ' StiOptions are static, so these viewer button and panel settings and the
                ' localization file apply to every report viewer opened afterwards in this
                ' process, not only to this one.
                StiOptions.Viewer.Windows.ShowPrintButton = True
                StiOptions.Viewer.Windows.ShowOpenButton = False
                StiOptions.Viewer.Windows.ShowSaveButton = True
                StiOptions.Viewer.Windows.ShowBookmarksPanel = False
                StiOptions.Viewer.Windows.ShowSendEMailButton = False
                StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
                StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory + c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(64278))

                report.Show(True)

            Catch ex As Exception
                ' Only the exception's message is shown, and nothing is rethrown. The window stays
                ' open after a failed load, compile or data step.
                PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Replaces each ASCII digit character "0" to "9" with the table entry at the same index, in
    ''' that order. For example, "12" becomes entry 1 followed by entry 2.
    ''' </summary>
    Private Shared Function ToPersianDigits(ByVal text As String) As String
        Dim delimiters = New String() {c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33734), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33737), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33740), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33743), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33746), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33749), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33752), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33755), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33758), c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(33761)}
        For j = 0 To delimiters.Length - 1
            ' The replacements run one after another on the growing result, so any digit text
            ' inside an earlier entry would be replaced again by a later pass.
            text = text.Replace(j.ToString, delimiters(j))
        Next
        Return text
    End Function

End Class
