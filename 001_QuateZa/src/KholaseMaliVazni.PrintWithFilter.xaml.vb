' Builds and shows a Stimulsoft print preview for the window's current filter. PrintWithFilter
' loads the report template, then either reuses a compiled report assembly cached per runtime
' version under local application data or compiles one there. It fills the header variables from
' the first company record and the filter text boxes, then copies the matching rows of tt into a
' DataTable that is registered as "dataset". The other handlers drag or close the borderless
' window, and open city and province pickers whose result is read back after ShowDialog returns.
Imports System.Data
Imports System.IO
Imports System.Windows.Input
Imports MhclassLib
Imports Stimulsoft.Report
Imports System.Runtime.InteropServices
Imports System.Data.Entity

Partial Public Class KholaseMaliVazni
    Inherits Windows.Window

    ''' <summary>
    ''' Entity context created with the window; PrintWithFilter reads the company record through it.
    ''' </summary>
    Dim _db As New QuateZaEntities

Private Sub PrintWithFilter()
        ' Emptiness is judged by the grid's item count, not by tt; an empty grid only shows a
        ' warning and no report is built.
        If datagrid.Items.Count = 0 Then
            Dim msg As Windows.MessageBoxResult = PersianMessageBox_Mhclass.Show("رکوردی برای چاپ وجود ندارد", "", PersianMessageBox_Mhclass.MsgMhButton.OK,
PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        Else


            Dim report As StiReport = New StiReport()
            report.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\KholaseMaliVazni\report.mrt")

            Dim name = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            name = Path.Combine(name, "Stimulsoft")
            name = Path.Combine(name, RuntimeEnvironment.GetSystemVersion())

            ' The file name comes from the loaded template; when the file exists, the compiled
            ' report replaces the loaded one and compilation is skipped.
            Dim assemblyPath As String = Path.Combine(name, report.GetReportAssemblyCacheName())
            If File.Exists(assemblyPath) Then
                report = StiReport.GetReportFromAssembly(assemblyPath, True)

            Else

                ' Compile writes to assemblyPath, so the folder must exist first; the next print
                ' finds the file and takes the cached branch.
                If Not Directory.Exists(name) Then
                    Dim di As DirectoryInfo = Directory.CreateDirectory(name)
                End If

                report.Compile(assemblyPath)

            End If


            Dim CompanyInf = _db.CompanyInf.Select(Function(p) p).FirstOrDefault

            ' Without a company record, the two company variables keep whatever the template
            ' holds.
            If CompanyInf IsNot Nothing Then
                report("NameCompany") = CompanyInf.Name.ToString
                report("CodeSazman") = CompanyInf.SazmanCode.ToString()
            End If


            report("datefrom") = txtTarikhAz.Text
            report("dateto") = txtTarikhTa.Text
            report("timefrom") = txtSaatAz.Text
            report("timeto") = txtSaatTa.Text
            ' An empty box prints the Persian word for "all" in the header instead of a blank.
            If txthooshmandriver.Text <> "" Then
                report("identityvehicle") = txthooshmandriver.Text
            Else
                report("identityvehicle") = "همه"
            End If


            If txtCodeMelli.Text <> "" Then
                report("codemellirando") = txtCodeMelli.Text
            Else
                report("codemellirando") = "همه"
            End If

            Dim dt As New DataTable
            Dim col1 As New DataColumn("tarikhsodoor")
            Dim col2 As New DataColumn("ShomareSerialBarname")
            Dim col3 As New DataColumn("namerando")
            Dim col4 As New DataColumn("codemellirando")
            Dim col5 As New DataColumn("shabarando")


            Dim col6 As New DataColumn("khoroji")
            dt.Columns.Add(col1)
            dt.Columns.Add(col2)
            dt.Columns.Add(col3)
            dt.Columns.Add(col4)
            dt.Columns.Add(col5)
            dt.Columns.Add(col6)
            ' An empty box disables its condition. For example, typing only a national code keeps
            ' rows whose codemelliDriver1 equals it exactly, whatever the vehicle. Both empty
            ' keeps every row.
            Dim filtered = tt.AsEnumerable().Where(
                             Function(P)
                                 Return (
                                             (txthooshmandriver.Text = "" OrElse P.hooshmanVasile = txthooshmandriver.Text) _
                                              AndAlso (txtCodeMelli.Text = "" OrElse P.codemelliDriver1 = txtCodeMelli.Text) _
                                      )
                             End Function).AsQueryable()

            For Each item1 In filtered

                Dim row As DataRow
                row = dt.NewRow

                row("tarikhsodoor") = item1.tarikhsodoor
                ' Number and serial are joined with a slash; for example, 12 and 345 give "12 /
                ' 345".
                row("ShomareSerialBarname") = item1.ShomareBarname & " / " & item1.SerialBarname
                row("namerando") = item1.NameDriver1 & " " & item1.FamilyDriver1
                row("codemellirando") = item1.codemelliDriver1

                ' If reading ShabaBankiDrv1 throws, the cell keeps only the "IR" prefix, so one
                ' bad row does not stop the report.
                Try

                    row("shabarando") = "IR" & item1.ShabaBankiDrv1.ToString
                Catch ex As Exception
                    row("shabarando") = "IR"
                End Try


                ' The khoroji column is always filled with an empty string.
                row("khoroji") = ""
                Dim itemss As String = ""


                dt.Rows.Add(row)

            Next


            ' The table is registered after the dictionary is synchronized, under the data source
            ' name "dataset".
            report.Dictionary.Synchronize()
            report.RegData("dataset", dt)

' These viewer options are shared settings, so they also affect any later viewer the process
' opens.
StiOptions.Viewer.Windows.ShowPrintButton = True
StiOptions.Viewer.Windows.ShowOpenButton = False
StiOptions.Viewer.Windows.ShowSaveButton = True
StiOptions.Viewer.Windows.ShowBookmarksPanel = False
StiOptions.Viewer.Windows.ShowSendEMailButton = False
StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\Stimulsoft.Fa.xml")

            report.Show(True)
        End If
    End Sub




    ''' <summary>
    ''' DragMove throws unless the left button is down; the exception is ignored, so other buttons
    ''' simply do nothing.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Close()

    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As Windows.RoutedEventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' closestate is read from Cityha itself, not from fr. When it is false, the chosen text goes
    ''' to Text and its id to Tag.
    ''' </summary>
    Private Sub btnCitySelect_Click(sender As Object, e As Windows.RoutedEventArgs)
        Dim fr As New Cityha
        fr.Tag = "Filter"
        txtCitySelect.Focus()
        fr.ShowDialog()
        If Not Cityha.closestate Then
            txtCitySelect.Text = fr.TextValue
            txtCitySelect.Tag = fr.AdadValue
        End If


    End Sub



    ''' <summary>
    ''' Same pattern as the city picker, but the name and id are read from shared Ostanha members
    ''' rather than from the dialog instance.
    ''' </summary>
    Private Sub btnSelectOstan_Click(sender As Object, e As Windows.RoutedEventArgs)
        Dim file1 As New Ostanha
        file1.Tag = "Filter"
        txtOstanSelect.Focus()
        file1.ShowDialog()
        If Not Ostanha.StatusClose Then
            txtOstanSelect.Text = Ostanha.NameM
            txtOstanSelect.Tag = Ostanha.IdM
        End If

    End Sub

    ''' <summary>
    ''' Maps Persian digits U+06F0 to U+06F9 onto ASCII by code offset; for example, "۱۲" becomes
    ''' "12". Every other character, including Arabic-Indic digits, passes through unchanged.
    ''' </summary>
    Private Shared Function FaNumToEnNum(faNum As String) As String
        Dim str As String() = New String(9) {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

        For i As Integer = 0 To str.Length - 1
            faNum = faNum.Replace(ChrW(&H6F0 + i).ToString(), str(i))
        Next

        Return faNum
    End Function
End Class
