' Export and print handlers for the Brisano_form window, both driven by the DataTable dd_data5.
' The Excel button writes that table to an .xlsx file on a background task and passes the file to
' ArchiveFile on the UI thread once writing succeeds. The print button builds a Stimulsoft report
' at run time from a stored template, adding one header cell and one data cell per column. It then
' compiles the report or reuses a cached assembly, fills header variables from the first
' CompanyInf row and the date and time text boxes, and shows it. The other handlers drag or close
' the window, and a shared helper turns Persian digits into ASCII digits.
Imports Microsoft.Win32
Imports System.Windows.Threading

Imports System.Security.AccessControl
Imports System.Data.Entity.SqlServer.SqlProviderServices
Imports System.IO.Compression

Imports System.Data.SqlClient

Imports System.IO
Imports System.Net.Mail
Imports System.Linq.Expressions

Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.CodeDom
Imports Stimulsoft.Base
Imports Stimulsoft.Base.Drawing

Imports System.Drawing.Printing
Imports MhclassLib
Imports System.Runtime.InteropServices


Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports MD.PersianDateTime
Imports QuateZa.HamNPardakht

Imports System.Windows.Input
Imports System.Windows.Media

Imports Xceed
Imports Xceed.Wpf.Toolkit

Partial Public Class Brisano_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Asks for a target path, then exports dd_data5 without blocking the window; the loading image
    ''' and wait cursor stay up until the continuation runs.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As RoutedEventArgs)
        Dim sf As Microsoft.Win32.SaveFileDialog = New Microsoft.Win32.SaveFileDialog()
        sf.DefaultExt = ".xlsx"
        sf.Filter = "excel (.xlsx)|*.xlsx"
        sf.Title = " ÐÎíÑå"

        Dim result As Boolean? = sf.ShowDialog()

        ' ShowDialog gives False or Nothing when the user cancels, and neither makes this
        ' comparison true, so only a confirmed choice proceeds.
        If result = True Then
            Try

                Dim strExpor As String = sf.FileName

                Try

                    ' A missing or column-less table is rejected before any UI state changes, so
                    ' this throw lands in the Catch below and the loading indicator is never
                    ' shown.
                    If dd_data5 Is Nothing OrElse dd_data5.Columns.Count = 0 Then Throw New Exception("اطلاعاتی یافت نشد.")
                    Dim strMsg As String = ""
                    ' The failure branch of the continuation resets both the loading image and the
                    ' cursor.
                    IMGlOADING1.Visibility = Visibility.Visible
                    Mouse.OverrideCursor = Cursors.Wait

                    ' The export runs on a pool thread and ArchiveFile runs back on the UI thread.
                    ' ContinueWith runs even when the export fails, so it checks the task first.
                    ' Errors inside the task never reach the Catch below.
                    Task.Factory.StartNew(Sub() xExporter.ExportToXlsx(dd_data5, strExpor)) _
                    .ContinueWith(New Action(Of Task)(Sub(t As Task)
                                                          ' IsFaulted is true when ExportToXlsx threw;
                                                          ' GetBaseException unwraps the AggregateException so
                                                          ' the user sees the original message.
                                                          If t.IsFaulted Then
                                                              Mouse.OverrideCursor = Nothing
                                                              IMGlOADING1.Visibility = Visibility.Collapsed
                                                              PersianMessageBox_Mhclass.Show(t.Exception.GetBaseException().Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                                          Else
                                                              ' Reached only after ExportToXlsx has returned
                                                              ' without error, so ArchiveFile gets a finished
                                                              ' file.
                                                              ArchiveFile(strExpor)
                                                          End If
                                                      End Sub), TaskScheduler.FromCurrentSynchronizationContext())

                Catch ex As Exception
                    ' Shows a fixed prefix followed by the exception text, then returns; only the
                    ' empty-table check or a failure to start the task reaches here.
                    PersianMessageBox_Mhclass.Show("خطا در اتصال به بانک اطلاعاتی ، لطفا با انفورماتیک تماس بگیرید  " & ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Return
                End Try

            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Builds the report column by column from dd_data5's schema, so whatever columns the table
    ''' holds are printed without editing the template.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As RoutedEventArgs)

        ' The converted row count is used as a Boolean: zero rows means nothing happens and no
        ' message is shown, and any positive count proceeds.
        If Convert.ToUInt32(dd_data5.Rows.Count) Then

            Try
                Dim report As StiReport
                Dim page As StiPage
                Dim header As StiHeaderBand
                Dim data As StiDataBand
                Dim cacheFolder As String
                Dim cacheFile As String
                Dim company As CompanyInf
                Dim persianNow As MD.PersianDateTime.PersianDateTime

                report = New StiReport()

                ' The template path comes from regr.PublicVar and is resolved against the
                ' application folder; the template supplies the layout and the variables filled
                ' later.
                report.Load(AppDomain.CurrentDomain.BaseDirectory & regr.PublicVar.PATTERN_USER_FHPY_LIST_DATA)

                report.ScriptLanguage = StiReportLanguageType.CSharp
                ' Registering under "DictionaryEngine" and then synchronizing creates the data
                ' source that the data band below binds to by that same name.
                report.RegData("DictionaryEngine", dd_data5)
                report.Dictionary.Synchronize()

                ' Only the first page of the template receives the generated bands.
                page = CType(report.Pages.Items(0), StiPage)

                ' Add the Header band 
                header = New StiHeaderBand()
                header.Height = 0.5
                header.Name = "pageheader"
                page.Components.Add(header)

                ' Add the Data band 
                data = New StiDataBand()
                data.DataSourceName = "DictionaryEngine"
                data.Height = 0.5
                data.Name = "databand"
                page.Components.Add(data)

                Dim widthPos = 0.0
                Dim textWidth = StiAlignValue.AlignToMinGrid(5, 0.1, True)

                Dim i As Integer = 1
                Dim textC As StiText
                Dim textH As StiText
                ' Each column yields a header cell showing its caption and a data cell bound to
                ' its value, both placed at the same horizontal offset widthPos.
                For Each c As DataColumn In dd_data5.Columns

                    ' Widths are chosen by exact column name: the listed names get 0.9, 10, 11 or
                    ' 13 units, and any other column gets 5. A column whose name differs by one
                    ' character falls to the default width.
                    If c.ColumnName = "سرشماره تغیییریافت" Then
                        textWidth = 0.9
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "نوع تغییر" Then
                        textWidth = 13
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "شرح قشای فعلی" Then
                        textWidth = 13
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "شرح قشای قبلی" Then
                        textWidth = 11
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))


                    ElseIf c.ColumnName = "کد و نام رشته" Then
                        textWidth = 10
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "شرح سطح / مدرک" Then
                        textWidth = 10
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "موضوع تفضیلی" Then
                        textWidth = 0.9
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "وضعیت" Then
                        textWidth = 0.9
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "وضعیت تاهل" Then
                        textWidth = 0.9
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "جنسیت" Then
                        textWidth = 0.9
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    ElseIf c.ColumnName = "نام پدر" Then
                        textWidth = 0.9
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))
                    Else
                        textWidth = 5
                        textC = New StiText(New RectangleD(widthPos, 0, textWidth, 0.5))
                        textH = New StiText(New RectangleD(widthPos, 0, textWidth, 0.8F))

                    End If
                    ' Caption rather than ColumnName is shown, so a caption set on the DataTable
                    ' changes the heading text without affecting the data binding.
                    textH.Text.Value = c.Caption
                    Dim fontTitle1 = New System.Drawing.Font("B Mitra", 11, System.Drawing.FontStyle.Bold)
                    textH.Font = fontTitle1
                    textH.HorAlignment = StiTextHorAlignment.Center
                    ' The counter i keeps component names unique across columns; for example, the
                    ' third column gets "Header _3" and "Data _3".
                    textH.Name = "Header _" & i.ToString
                    textH.Border.Side = StiBorderSides.All
                    header.Components.Add(textH)

                    ' ReplaceSymbols turns the column name into the symbol form Stimulsoft uses in
                    ' expressions, and the braces make the cell evaluate it for each row.
                    textC.Text.Value = "{" & StiCodeDomSerializator.ReplaceSymbols(c.ColumnName) & "}"
                    textC.Name = "Data _" & i.ToString
                    Dim fontTitle = New System.Drawing.Font("B Mitra", 11)
                    textC.Font = fontTitle
                    textC.HorAlignment = StiTextHorAlignment.Center
                    textC.Border.Side = StiBorderSides.All

                    'how to  write expression :
                    Dim cond = New StiCondition()

                    cond.Expression = "{%{EndTime}=''ttt''}"
                    cond.Item = StiFilterItem.Expression

                    cond.Font = fontTitle

                    textC.Conditions.Add(cond)


                    data.Components.Add(textC)


                    ' Advancing by the chosen width places the cells edge to edge, so after the
                    ' loop widthPos holds the total table width.
                    widthPos = widthPos + textWidth
                    i = i + 1
                Next

                report.Pages(0).PaperSize = PaperKind.A4
                report.Pages(0).Orientation = StiPageOrientation.Landscape

                ' The total width divided by 21 gives the number of page widths the table spans,
                ' rounded by CInt to the nearest integer with ties going to even. For example,
                ' eight default columns give 40 / 21 ≈ 1.90, so 2 segments; three give 15 / 21 ≈
                ' 0.71, so 1; a total under 10.5 gives 0.
                report.Pages(0).SegmentPerWidth = CInt(widthPos / 21)

                ' Right-to-left makes the page place its components from the right edge, matching
                ' the Persian captions.
                CType(report.Pages(0), StiPanel).RightToLeft = True

                ' Compiled report assemblies are cached per user under
                ' LocalApplicationData\ReportsCache\<runtime version>, in a file named by the
                ' cache name the report computes for itself.
                cacheFolder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                cacheFolder = System.IO.Path.Combine(cacheFolder, "ReportsCache")
                cacheFolder = System.IO.Path.Combine(cacheFolder, RuntimeEnvironment.GetSystemVersion())
                cacheFile = System.IO.Path.Combine(cacheFolder, report.GetReportAssemblyCacheName())
                If File.Exists(cacheFile) Then
                    ' A report loaded from the cached assembly is a new instance with no data, so
                    ' dd_data5 must be registered again.
                    report = StiReport.GetReportFromAssembly(cacheFile, True)
                    report.RegData("DictionaryEngine", dd_data5)
                Else
                    If Not Directory.Exists(cacheFolder) Then
                        Directory.CreateDirectory(cacheFolder)
                    End If
                    ' The first print for a given cache name compiles the report and writes the
                    ' assembly, so later prints can load it instead of compiling.
                    report.Compile(cacheFile)
                End If

                ' Variables are assigned only now, on whichever instance the cache step produced;
                ' the first CompanyInf row fills the company fields.
                company = (From ci In db.CompanyInf Select ci).FirstOrDefault()
                report("CompanyName") = company.Name
                report("CompanyTel") = company.Tel1
                report("ModirMobile") = company.ModirMob
                report("CompanyAddress") = company.Address
                persianNow = New MD.PersianDateTime.PersianDateTime(Now)
                report("PrintDate") = persianNow.ToString()
                ' The title is built from the raw text of the four date and time boxes, so it
                ' shows exactly what the user typed.
                report("Title") = "گزارش از تاریخ " & txtTarikhAz.Text & " ساعت " & txtSaatAz.Text & " تا تاریخ " & txtTarikhTa.Text & " ساعت " & txtSaatTa.Text

                ' StiOptions are static, so these viewer settings and the Persian localization
                ' also apply to any later report viewer in the same process.
                StiOptions.Viewer.Windows.ShowPrintButton = True
                StiOptions.Viewer.Windows.ShowOpenButton = False
                StiOptions.Viewer.Windows.ShowSaveButton = True
                StiOptions.Viewer.Windows.ShowBookmarksPanel = False
                StiOptions.Viewer.Windows.ShowSendEMailButton = False
                StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
                StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Localization\fa.xml")

                ' Render(False) renders without a progress window before the viewer opens.
                report.Render(False)
                report.Show(True)


            Catch ex As Exception


                ' Any failure in loading, compiling, querying or rendering ends here with its
                ' message, and no report is shown.
                PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)

            End Try

        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws when the left mouse button is not down, which a click with another
            ' button can cause; the exception is ignored so such clicks do not crash the window.
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same drag behaviour as Rectangle_MouseDown, applied to the label.
    ''' </summary>
    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Replaces each Persian digit, U+06F0 to U+06F9 (the Extended Arabic-Indic digits), with the
    ''' ASCII digit of the same value; for example, "۱۲۳" becomes "123". The persian array only sets
    ''' the loop count of ten, and all other characters pass through unchanged.
    ''' </summary>
    Shared Function toEnglishNumber(input As String) As String

        Dim persian As String() = {"", "", "", "", "", "", "", "", "", ""}
        Dim english As String() = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

        For j As Integer = 0 To persian.Length - 1
            ' ChrW(&H6F0 + j) is the digit whose value is j, so english(j) is its replacement.
            input = input.Replace(ChrW(&H6F0 + j).ToString(), english(j))
        Next

        Return input
    End Function


End Class
