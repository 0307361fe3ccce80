' Searches records through the Sp_BarnameListKarkerd stored procedure, filtered by a Persian date
' and time range plus several text filters, and prints them as a Stimulsoft report. Loading the
' window fills in a default range of the last 60 days. The filter button validates the inputs and
' then runs pross, which stores the result in the shared field aa and binds it to the grid. The
' print button reads aa again, copies each row into a DataTable and fills report variables from
' company, filter and vehicle data. It then shows the report, caching the compiled report assembly
' on disk.
Imports MhclassLib
Imports Stimulsoft.Report
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Input

Public Class Karkerd
    ''' <summary>
    ''' One context lives as long as the window, and both pross and BtnPrint_Click query through it.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Shared, so it holds the most recent search result across every open Karkerd window.
    ''' BtnPrint_Click reads these rows, not the grid's items, to build the report.
    ''' </summary>
    Public Shared aa As IEnumerable(Of Object)
    Dim dt = New DataTable("Karkerd")


    ''' <summary>
    ''' Escape closes the window from anywhere in it, because the handler runs on the window's
    ''' preview (tunnelling) event.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        BtnFilter.Focus()

        Dim ir As New Arash.PersianDate(Now())
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        ' The default range runs from 60 days before today to today, and the times below widen it
        ' to whole days.
        txtTarikhAz.Text = ir.AddDays(-60).ToString
        txtTarikhTa.Text = ir.ToString

        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        ' SelectedDate values are nullable, so if either picker is empty the comparison is not
        ' True and the check passes.
        If txtTarikhAz.SelectedDate > txtTarikhTa.SelectedDate Then
            PersianMessageBox_Mhclass.show("تاریخ شروع نمی تواند از تاریخ پایان بزرگتر باشد", "", 0, 1)
            Exit Sub
        End If
        ' At least one of the six text filters must be filled; the date range alone is not enough
        ' to search.
        If txthooshmandriver.Text = "" And txtpelakvasile.Text = "" And txtserialvasile.Text = "" And txtGirandeName.Text = "" And txtGirandeFamily.Text = "" And txtcodemelli.Text = "" Then
            PersianMessageBox_Mhclass.show("جهت جست و جو کادر نام را انتخاب نمایید", "", 0, 1)
            Exit Sub
        End If
        IMGlOADING.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait
        ' The 100 ms sleep runs on a background thread, and the continuation returns to the UI
        ' synchronization context. This lets the loading image and wait cursor render before pross
        ' blocks the UI thread, and the controls pross touches must be accessed from the UI
        ' thread.
        Task.Factory.StartNew(Sub() System.Threading.Thread.Sleep(100)).ContinueWith(Sub()
                                                                                         Try
                                                                                             pross()
                                                                                         Catch ex As Exception
                                                                                             PersianMessageBox_Mhclass.show(ex.Message.ToString)
                                                                                         Finally
                                                                                             ' Hides the loading image again.
                                                                                             IMGlOADING.Visibility = Visibility.Hidden
                                                                                             Mouse.OverrideCursor = Nothing
                                                                                         End Try
                                                                                     End Sub, TaskScheduler.FromCurrentSynchronizationContext())
    End Sub

    ''' <summary>
    ''' Passes the date and time texts and all six filters straight to the stored procedure. ToList
    ''' materialises the rows so aa can be enumerated again later by the print handler.
    ''' </summary>
    Protected Sub pross()
        aa = db.Sp_BarnameListKarkerd(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, txthooshmandriver.Text, txtcodemelli.Text, txtpelakvasile.Text, txtserialvasile.Text, txtGirandeName.Text, txtGirandeFamily.Text).ToList()
        datagrid.ItemsSource = aa
    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        ' Checks the grid rather than aa, so printing is refused until a search has filled the
        ' grid.
        If datagrid.Items.Count = 0 Then
            PersianMessageBox_Mhclass.show("داده ای جهت گزارش وجود ندارد")
            Exit Sub
        End If

        Dim dt As New DataTable
        Dim VasileNaghe As New DataColumn("VasileNaghe")
        Dim Codemelidriver As New DataColumn("Codemelidriver")
        Dim ShomarehShenasnameh As New DataColumn("ShomarehShenasnameh")
        Dim PelakNumber As New DataColumn("PelakNumber")
        Dim Serial As New DataColumn("Serial")
        Dim NoeBargir As New DataColumn("NoeBargir")
        Dim ShomareSayer As New DataColumn("ShomareSayer")
        Dim VazneBarandeh As New DataColumn("VazneBarandeh")
        Dim TedadeBarname As New DataColumn("TedadeBarname")
        Dim Name As New DataColumn("Name")
        Dim ShenaseMalek As New DataColumn("ShenaseMalek")

        dt.Columns.Add(VasileNaghe)
        dt.Columns.Add(Codemelidriver)
        dt.Columns.Add(ShomarehShenasnameh)
        dt.Columns.Add(PelakNumber)
        dt.Columns.Add(Serial)
        dt.Columns.Add(NoeBargir)
        dt.Columns.Add(ShomareSayer)
        dt.Columns.Add(VazneBarandeh)
        dt.Columns.Add(TedadeBarname)
        dt.Columns.Add(Name)
        dt.Columns.Add(ShenaseMalek)


        Try

            Dim report As New StiReport
            ' The .mrt template is loaded first so GetReportAssemblyCacheName can derive the cache
            ' file name from it.
            report.Load(AppDomain.CurrentDomain.BaseDirectory & "\Report\Karkerd.mrt")


            'codecache
            Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            folder = System.IO.Path.Combine(folder, "StiCache")
            ' The cache folder is split by runtime version, so an assembly compiled under one
            ' runtime is not reused under another.
            folder = System.IO.Path.Combine(folder, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion)
            Dim cacheFullName As String = System.IO.Path.Combine(folder, report.GetReportAssemblyCacheName())
            If System.IO.File.Exists(cacheFullName) Then
                ' A cached assembly replaces the report loaded from the .mrt, so edits to the
                ' template take effect only once the cache file name changes or the file is
                ' removed.
                report = StiReport.GetReportFromAssembly(cacheFullName, True)
            Else
                If (Not System.IO.Directory.Exists(folder)) Then Dim diInfo As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(folder)
                report.Compile(cacheFullName)
            End If

            ' Uses the first CompanyInf row; if the table is empty, Company is Nothing and the
            ' outer catch shows the error instead of the report.
            Dim Company = db.CompanyInf.Select(Function(x) x).FirstOrDefault
            report("Company") = Company.Name.ToString
            report("AddressComp") = Company.Address.ToString & "," & Company.Tel1.ToString
            report("TarikhAz") = txtSaatAz.Text & "," & txtTarikhAz.Text
            report("TarikhTa") = txtSaatTa.Text & "," & txtTarikhTa.Text

            Dim ir As New Arash.PersianDate(Now())
            report("CurrentDate") = ir.ToString

            Try
                ' If no vehicle with this plate exists, vas is Nothing, the inner catch throws
                ' again, and the outer catch falls back to ",".
                If txtpelakvasile.Text <> "" Then
                    Dim vas As Navgan = db.Navgan.Where(Function(s) s.ShomarePelak = txtpelakvasile.Text).FirstOrDefault
                    Dim pelak = ""
                    Try
                        Dim pel As String = vas.ShomarePelak
                        ' A 5-character plate only gets a leading "0". If no branch matches, pelak
                        ' stays empty.
                        If pel.Length = 5 Then
                            pelak = "0" + pel
                        End If
                        If pel.Length = 6 Then
                            Dim part1 As String = pel.Substring(0, 2).ToString
                            Dim part2 As String = pel.Substring(2, 1).ToString
                            Dim part3 As String = pel.Substring(3, 3).ToString
                            ' Reorders the plate: for "12B345", part1="12", part2="B" and
                            ' part3="345", giving "0۳۴۵B۱۲".
                            pelak = "0" + ToPersianDigits(part3) + part2 + ToPersianDigits(part1)
                        End If
                        ' This check runs after the length-6 branch and overwrites its result. It
                        ' needs at least 8 characters; a shorter value throws and falls back to
                        ' the raw plate.
                        If pel.IndexOf("#") > -1 Then
                            Dim part1 As String = pel.Substring(0, 2).ToString
                            Dim part2 As String = pel.Substring(2, 3).ToString
                            Dim part3 As String = pel.Substring(5, 3).ToString
                            pelak = "0" + ToPersianDigits(part3) + part2 + ToPersianDigits(part1)
                        End If
                    Catch ex As Exception
                        pelak = vas.ShomarePelak
                    End Try


                    report("Navgan") = vas.VasileName & "," & vas.TypeBargir & "," & pelak & "," & vas.MahalShomareGozari & "," & vas.ShomareSerial
                Else
                    report("Navgan") = ","
                End If
            Catch ex As Exception
                report("Navgan") = ","
            End Try

            For Each item In aa

                Dim r = dt.NewRow()

                ' Item members are late-bound on the anonymous result rows, so a misspelt or
                ' renamed column only fails here at run time.
                r("VasileNaghe") = item.Hullname & "," & item.Fullname
                r("Codemelidriver") = item.Codemeli
                r("ShomarehShenasnameh") = item.NoShenasname
                r("PelakNumber") = item.PelakVasile & "" & item.AlphabetVasile & "" & item.SerieSimVasele
                r("Serial") = item.PelakSerial
                r("NoeBargir") = item.TypeBargir
                r("ShomareSayer") = item.ShomareSayer
                Try
                    Dim num As Double = 0
                    ' Gas rows sum three weight fields and other rows sum two. For example, 1000.6
                    ' + 200 gives 1200.6, which CLng rounds to 1201.
                    If item.IsGaz = True Then
                        num = Double.Parse(item.VazniSoltanGaz) + Double.Parse(item.VazniVaghiSoltanMaien) + Double.Parse(item.VazniVaghiGheirSoltan)
                    Else
                        num = Double.Parse(item.VazniSoltanMaydan) + Double.Parse(item.VazniVaghiSoltanMaien)
                    End If
                    r("VazneBarandeh") = CLng(num).ToString
                Catch ex As Exception
                    ' Any unparsable or missing weight makes the whole weight for that row 0
                    ' instead of aborting the report.
                    r("VazneBarandeh") = 0L
                End Try
                r("TedadeBarname") = item.TedadeBarname
                r("Name") = item.NamKar
                r("ShenaseMalek") = item.ShenaseMalek

                dt.Rows.Add(r)
            Next


            report.Dictionary.Synchronize()
            ' The table is registered under the name "dt", which the report uses to find its data.
            report.RegData("dt", dt)

            ' StiOptions are process-wide static settings, so these viewer choices also apply to
            ' any later report viewer in the application.
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False

            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "\Report\Farsi.xml")

            report.Show(True)
        Catch ex As Exception
            PersianMessageBox_Mhclass.show(ex.Message.ToString)
        End Try


    End Sub


    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left button is not pressed, and that exception is swallowed.
        Try : Me.DragMove() : Catch ex As Exception : End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try : Me.DragMove() : Catch ex As Exception : End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try : Me.DragMove() : Catch ex As Exception : End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces each ASCII digit with the matching Persian digit at the same index. For example,
    ''' "345" becomes "۳۴۵". No replacement digit is an ASCII digit, so a later pass cannot undo an
    ''' earlier one.
    ''' </summary>
    Private Shared Function ToPersianDigits(value As String) As String
        Dim digits() As String = {"۰", "۱", "۲", "۳", "۴", "۵", "۶", "۷", "۸", "۹"}
        For i As Integer = 0 To digits.Length - 1
            value = value.Replace(i.ToString, digits(i))
        Next
        Return value
    End Function
End Class
