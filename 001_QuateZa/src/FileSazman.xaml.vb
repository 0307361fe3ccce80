Imports System.IO
Imports System.Text
Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The organisation's file: the bills of a range of issue dates, saved as a CSV file. It also keeps
''' the company's province (the first two digits of its city code) in codecityCompany, which the
''' dorrorelFileSazman.khatashow converter compares with a row's city code; it is read from
''' CompanyInf on first use ("" when that fails) and again in Loaded.
''' </summary>
Public Class FileSazman
    ''' <summary>
    ''' The window's own context, kept for its whole lifetime; Loaded reads CompanyInf through it
    ''' and every filter reads Barnameh through it.
    ''' </summary>
    Dim db As New QuateZaEntities
    Shared _codecityCompany As String

    Public Shared Property codecityCompany As String
        Get
            ' The getter tests for Nothing, not for empty, so a failed read leaves "" and it never
            ' queries again; only the setter, which Loaded calls, can replace that value.
            If _codecityCompany Is Nothing Then
                _codecityCompany = ""
                Try
                    ' Any exception leaves the value at "": no company row (FirstOrDefault gives
                    ' Nothing), an empty CityCode, or a code shorter than two characters.
                    _codecityCompany = New QuateZaEntities().CompanyInf.FirstOrDefault.CityCode.Substring(0, 2)
                Catch ex As Exception
                End Try
            End If
            Return _codecityCompany
        End Get
        Set(value As String)
            _codecityCompany = value
        End Set
    End Property

    Private Sub FileSazman_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub FileSazman_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' Reads the province again on every load and stores it in the shared property, so
            ' every user of codecityCompany sees it; if this read fails, the earlier value stays.
            codecityCompany = db.CompanyInf.FirstOrDefault.CityCode.Substring(0, 2)
        Catch ex As Exception
        End Try
        Dim PersianDateNow As New Arash.PersianDate(Now)
        ' The default range runs from 30 days ago to today, as Persian date text; the filter
        ' compares this text directly with TarikhSodoor.
        txtTarikhAz.Text = PersianDateNow.AddDays(-30).ToString()
        txtTarikhTa.Text = PersianDateNow.ToString()
        ' Runs the filter once on load, so the grid opens already filled.
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        Dim az As String = txtTarikhAz.Text
        Dim ta As String = txtTarikhTa.Text
        ' Both bounds are inclusive, and the dates are compared as text. The members of the
        ' anonymous type become the CSV columns in BtnSave_Click, so adding a member here adds a
        ' column there.
        datagrid.ItemsSource = (From b In db.Barnameh
                                Where b.TarikhSodoor >= az And b.TarikhSodoor <= ta
                                Order By b.ID
                                Select New With {b.ID, b.ShomareBarnameh, b.SerialBarnameh, b.TarikhSodoor, b.saat, b.CodeRahgiriBarnameh,
                                    b.NameDriver1, b.FamilyDriver1, b.CodeMelliDriver1, b.HooshmandVasile, b.PelakVasile, b.SerialVasile,
                                    b.KerayePaye, b.KolKeraye, b.HaghSazman, b.EbtalSazman}).ToList
        lbl1.Content = "تعداد: " + datagrid.Items.Count.ToString
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As RoutedEventArgs)
        If datagrid.Items.Count = 0 Then
            PersianMessageBox_Mhclass.Show("اطلاعاتی در جدول وجود ندارد !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        Dim dlg As New Microsoft.Win32.SaveFileDialog With {.Filter = "CSV|*.csv", .FileName = "Sazman.csv"}
        ' Cancelling the dialog returns False, and nothing is written.
        If dlg.ShowDialog() <> True Then
            Exit Sub
        End If
        ' Every row comes from the same query, so they all share this anonymous type, and reading
        ' the first row's properties covers them all.
        Dim props = datagrid.Items(0).GetType.GetProperties
        Dim sb As New StringBuilder
        sb.AppendLine(String.Join(",", props.Select(Function(p) p.Name)))
        For Each item In datagrid.Items
            ' Commas inside values become spaces, so each line keeps one field per column; for
            ' example "Tehran, North" is written as "Tehran  North". Convert.ToString turns
            ' Nothing into "".
            sb.AppendLine(String.Join(",", props.Select(Function(p) Convert.ToString(p.GetValue(item)).Replace(",", " "))))
        Next
        ' Overwrites any existing file. Encoding.UTF8 writes a byte-order mark ahead of the
        ' Persian text.
        File.WriteAllText(dlg.FileName, sb.ToString, Encoding.UTF8)
        ' Reached only if the write did not throw; an exception from WriteAllText leaves this
        ' handler before the message appears.
        PersianMessageBox_Mhclass.Show("فایل با موفقیت ذخیره شد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
    End Sub
End Class
