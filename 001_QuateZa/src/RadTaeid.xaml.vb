' A WPF window that asks Sazman.RadTaeid for records between two Persian dates, shows them in
' DataGrid_Copy and then narrows them locally without querying again. A successful Btn_Click
' stores the returned table in the shared dt and binds the grid to that table's DefaultView.
' btnSearch_Click and btnRemove_Click set RowFilter on that same view, so the grid changes in
' place. Until a load succeeds, dt has no columns and searching does nothing.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib
Public Class RadTaeid
    ''' <summary>
    ''' Shared by every instance of the window and replaced on each successful load; it starts as an
    ''' empty table with no columns.
    ''' </summary>
    Public Shared dt = New DataTable
    Private ctx As New QuateZaEntities()
    Public Shared codehooshmand As String
    Public Shared lbltatikh As String
    ''' <summary>
    ''' PreviewKeyDown tunnels from the window before any child sees it, so Escape closes the window
    ''' whichever control has focus.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Async Sub btnSearchDriver_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then

            btnSearchDriver_Click(sender, e)

        End If
    End Sub
    Private Sub RadTaeid_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The range defaults to the last week: the start box gets today minus seven days and the
        ' end box gets today, both as PersianDate strings.
        Dim nowdate = New Arash.PersianDate(Now)
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhAz.Text = nowdate.AddDays(-7).ToString()
        txtTarikhTa.Text = nowdate.ToString()

    End Sub
    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()

        End If
    End Sub
    ''' <summary>
    ''' Hides the busy overlay after calling Sazman.Abort, which lets the user leave a long load.
    ''' </summary>
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' DragMove throws when the left button is not down, and the empty Catch swallows that, so a
    ''' stray click does nothing.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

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



    Private Async Sub Btn_Click(sender As Object, e As RoutedEventArgs)
        ' If either picker has no date, the nullable comparison yields Nothing, which If treats as
        ' False, so the load goes ahead.
        If (txtTarikhAz.SelectedDate > txtTarikhTa.SelectedDate) Then
            Dim msg = PersianMessageBox_Mhclass.Show("تاریخ شروع بزرگتر از تاریخ پایان است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        busyIndicator.IsBusy = True
        Dim data = Await Sazman.RadTaeid(txtTarikhAz.Text.Trim(), txtTarikhTa.Text.Trim())
        ' A non-empty Item3 is an error text; it is shown and the load is aborted, leaving the
        ' grid and dt as they were.
        If data.Item3 <> "" Then
            Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show(data.Item3, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Sazman.Abort()
            busyIndicator.IsBusy = False
            Return
        End If
        ' The grid binds to the table's DefaultView, and dt is then set to the same table, so
        ' later RowFilter changes show in the grid.
        Dim list As DataView = data.Item1.DefaultView
        DataGrid_Copy.ItemsSource = list
        dt = data.Item1
        ' The label shows Item2 as returned, not the number of rows left after local filtering.
        lblcount.Content = "تعداد: " & data.Item2.ToString()
        busyIndicator.IsBusy = False
    End Sub

    Private Sub DataGrid_Copy_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid_Copy.MouseDoubleClick
        Try
            Dim dataRowView As DataRowView = DataGrid_Copy.SelectedItem
            ' Reads the displayed text of the third selected cell, used as the dialog caption; no
            ' selection or a failed cast lands in the Catch.
            Dim value As String = Convert.ToString((TryCast(DataGrid_Copy.SelectedCells(2).Column.GetCellContent(dataRowView), TextBlock)).Text)
            Dim codehooshmen As String = dataRowView.Row("code_hooshmand")
            Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد هوشمند: " & codehooshmen.ToString(), "کد ملی " & value, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)
        Catch ex As Exception
            Dim msg As MessageBoxResult = PersianMessageBox_Mhclass.Show("لطفا یک رکورد انتخاب کنید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Makes text literal inside a DataColumn LIKE pattern: wildcards and brackets are bracketed
    ''' and a single quote is doubled, so "a*b'c" becomes "a[*]b''c".
    ''' </summary>
    Private Shared Function EscapeLikeValue(value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each ch As Char In value
            If ch = "*"c OrElse ch = "%"c OrElse ch = "["c OrElse ch = "]"c Then
                sb.Append("[").Append(ch).Append("]")
            ElseIf ch = "'"c Then
                sb.Append("''")
            Else
                sb.Append(ch)
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub btnSearch_Click(sender As Object, e As RoutedEventArgs)
        Dim filterSb As New System.Text.StringBuilder()
        ' Each filled box adds a contains match, so typing 12 here gives sh_barname like '*12*'.
        If Not String.IsNullOrEmpty(txtshomarebarnameh.Text) Then filterSb.Append("sh_barname like '*" & EscapeLikeValue(txtshomarebarnameh.Text) & "*'")
        If Not String.IsNullOrEmpty(txttarikh.Text) Then
            ' Clauses are joined with AND, so a row shows only if every filled field matches. The
            ' status choice narrows the result in the same way.
            If filterSb.Length > 0 Then filterSb.Append(" AND ")
            filterSb.Append("tarikh like '*" & EscapeLikeValue(txttarikh.Text) & "*'")
        End If
        If Not String.IsNullOrEmpty(txtcodepostimabda.Text) Then
            If filterSb.Length > 0 Then filterSb.Append(" AND ")
            filterSb.Append("code_posti like '*" & EscapeLikeValue(txtcodepostimabda.Text) & "*'")
        End If
        If Not String.IsNullOrEmpty(txtcodepostimaghsad.Text) Then
            If filterSb.Length > 0 Then filterSb.Append(" AND ")
            filterSb.Append("code_posti_maghsad like '*" & EscapeLikeValue(txtcodepostimaghsad.Text) & "*'")
        End If
        If Not String.IsNullOrEmpty(txtcodemelliferestande.Text) Then
            If filterSb.Length > 0 Then filterSb.Append(" AND ")
            filterSb.Append("code_meli_ferestande like '*" & EscapeLikeValue(txtcodemelliferestande.Text) & "*'")
        End If
        If Not String.IsNullOrEmpty(txtcodemelligirande.Text) Then
            If filterSb.Length > 0 Then filterSb.Append(" AND ")
            filterSb.Append("code_melli_girande like '*" & EscapeLikeValue(txtcodemelligirande.Text) & "*'")
        End If
        ' When ch_all is the checked choice, no vaziat clause is added and every status passes.
        If ch_active.IsChecked = True Then
            If filterSb.Length > 0 Then filterSb.Append(" AND ")
            filterSb.Append("vaziat = 'فعال'")
        ElseIf ch_deactive.IsChecked = True Then
            If filterSb.Length > 0 Then filterSb.Append(" AND ")
            filterSb.Append("vaziat = 'غیرفعال'")
        End If
        ' Before the first load dt has no columns to filter on.
        If dt.Columns.Count = 0 Then Exit Sub
        Dim DV = New DataView()
        DV = dt.DefaultView
        ' An empty filter string removes filtering, so a search with no boxes filled and ch_all
        ' checked shows every row.
        DV.RowFilter = filterSb.ToString()
    End Sub

    ''' <summary>
    ''' Empties every search box and checks ch_all, then clears the RowFilter so the grid shows the
    ''' full loaded table again.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As RoutedEventArgs)
        txtshomarebarnameh.Text = ""
        txtcodepostimabda.Text = ""
        txtcodepostimaghsad.Text = ""
        txttarikh.Text = ""
        txtcodemelligirande.Text = ""
        txtcodemelliferestande.Text = ""
        ch_all.IsChecked = True
        Dim DV = New DataView()
        DV = dt.DefaultView
        DV.RowFilter = ""
    End Sub

End Class
