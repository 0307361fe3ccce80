Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The association's (Kanoon) file: the bills of a range of issue dates that have a tracking code
''' but no Kanoon code yet (Rahgirikkk), sent one by one through ServiceKanoonEsfahan.SendBarnameh.
''' </summary>
Public Class FileKanoon
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Built once in Loaded and refilled by each filter. Its ID column is typed Long, so BtnSend
    ''' reads it back without parsing.
    ''' </summary>
    Dim dt As New DataTable("Kanoon")

    Private Sub FileKanoon_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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

    Private Sub FileKanoon_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The columns are added in Loaded, which runs once per window, so refilling never adds
        ' them twice. Natije holds each send's answer.
        dt.Columns.Add("ID", GetType(Long))
        dt.Columns.Add("ShomareBarnameh")
        dt.Columns.Add("TarikhSodoor")
        dt.Columns.Add("CodeRahgiriBarnameh")
        dt.Columns.Add("Natije")
        Dim PersianDateNow As New Arash.PersianDate(Now)
        txtTarikhAz.Text = PersianDateNow.AddDays(-7).ToString()
        txtTarikhTa.Text = PersianDateNow.ToString()
        ' Loaded runs the filter over the last seven days, so the pending bills are listed on
        ' open.
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        Dim az As String = txtTarikhAz.Text
        Dim ta As String = txtTarikhTa.Text
        ' A fresh context per filter means the listed values come from the database, not from
        ' entities the previous context already holds.
        db = New QuateZaEntities
        ' Clear removes the rows but keeps the columns, so the grid's binding to DefaultView stays
        ' valid.
        dt.Clear()
        ' The date bounds are compared as text in the database. A bill qualifies when it has a
        ' tracking code and its Rahgirikkk is null or empty, so bills stored with 200 or 201 drop
        ' out on the next filter.
        For Each b In db.Barnameh.Where(Function(x) x.TarikhSodoor >= az And x.TarikhSodoor <= ta And x.CodeRahgiriBarnameh <> "" And
                                         (x.Rahgirikkk Is Nothing Or x.Rahgirikkk = "")).OrderBy(Function(x) x.ID).ToList
            dt.Rows.Add(b.ID, b.ShomareBarnameh, b.TarikhSodoor, b.CodeRahgiriBarnameh, "")
        Next
        datagrid.ItemsSource = dt.DefaultView
        lbl1.Content = "تعداد: " + dt.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' SendBarnameh answers with the service's code, "200" or "201", when the bill was taken; that
    ''' answer is kept in Rahgirikkk. Any other answer is only shown in the row.
    ''' </summary>
    Private Sub BtnSend_Click(sender As Object, e As RoutedEventArgs)
        If dt.Rows.Count = 0 Then
            PersianMessageBox_Mhclass.Show("داده ای  برای ارسال وجود ندارد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        Mouse.OverrideCursor = Cursors.Wait
        Dim ok As Integer = 0
        For Each row As DataRow In dt.Rows
            Dim id As Long = row("ID")
            Dim b As String
            ' Each bill is sent on its own; a thrown exception becomes that row's result text, so
            ' one failure does not stop the loop.
            Try
                b = ServiceKanoonEsfahan.SendBarnameh(id, "")
            Catch ex As Exception
                b = ex.Message
            End Try
            row("Natije") = b
            If b = "200" Or b = "201" Then
                ' The bill is loaded through the context of the last filter, and the change is
                ' saved at once, so a later failure leaves the earlier answers stored.
                db.Barnameh.Where(Function(x) x.ID = id).FirstOrDefault.Rahgirikkk = b
                db.SaveChanges()
                ok += 1
            End If
        Next
        Mouse.OverrideCursor = Nothing
        ' The summary compares all rows with accepted ones: with 10 rows and 7 answers of 200 or
        ' 201, it shows 10 and 7. The other three keep their answers only in the grid.
        PersianMessageBox_Mhclass.Show("تعداد کل: " & dt.Rows.Count.ToString & vbCrLf & "تعداد ارسال شده: " & ok.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
    End Sub
End Class
