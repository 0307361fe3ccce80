' Shows a window that lists merged records from the Sp_listbime stored procedure for a chosen date
' and time range, and prints them. When the window loads, it fills in a default range. Clicking
' the filter button runs pross on the UI thread behind a loading indicator. pross builds dtPrint,
' binds it to the grid and composes the totals text in Ozan. The print button then hands dtPrint
' and Ozan to PrintChap.ListBimePrint, so it needs a completed pross first.
Imports System.Threading

Public Class ListBime
    ''' <summary>
    ''' Entity context that pross uses to call the stored procedure; it lives as long as the window.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Holds the materialized result of the last query; it is shared, so every window instance
    ''' overwrites the same list.
    ''' </summary>
    Public Shared aa As IEnumerable(Of Object)
    Dim dtPrint As DataTable
    ''' <summary>
    ''' Totals caption built by pross and passed to the print routine along with dtPrint.
    ''' </summary>
    Public Shared Ozan As String = ""
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Sets the default range to the last 60 Persian calendar days, covering whole days from
    ''' midnight to 23:59:59.
    ''' </summary>
    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        BtnFilter.Focus()
        Dim m As New Arash.PersianDate(Now())
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhAz.Text = m.AddDays(-60).ToString
        txtTarikhTa.Text = m.ToString
        txtSaatAz.Text = "00:00:00"
        txtSaatTa.Text = "23:59:59"

    End Sub
    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)

        ' If either picker has no date, the nullable comparison yields Nothing and the check is
        ' skipped.
        If txtTarikhAz.SelectedDate > txtTarikhTa.SelectedDate Then
            MhclassLib.PersianMessageBox_Mhclass.Show("The start date is higher than the end date. Please select again", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Cancel, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
            Return
        End If
        IMGlOADING.Visibility = Windows.Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait


        ' The brief background sleep lets the indicator and wait cursor appear; the continuation
        ' runs pross on the UI synchronization context because pross reads text boxes and sets the
        ' grid source.
        Task.Factory.StartNew(Sub()
                                  Thread.Sleep(100)
                              End Sub) _
                             .ContinueWith(Sub()
                                               Try
                                                   Me.pross()
                                               Catch ex As Exception
                                                   MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Cancel, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
                                               Finally
                                                   ' Runs whether pross succeeds or throws, so the
                                                   ' indicator and cursor are always restored.
                                                   IMGlOADING.Visibility = Windows.Visibility.Hidden
                                                   Mouse.OverrideCursor = Nothing
                                               End Try


                                           End Sub, TaskScheduler.FromCurrentSynchronizationContext)
    End Sub
    Protected Sub pross()
        Dim total
        Dim AmountKol, CostKol, SumCharge As Decimal
        Dim r As Object
        ' Date and time are passed as the raw text of the pickers and boxes, and ToList runs the
        ' query once so the loops below do not requery.
        aa = db.Sp_listbime(txtTarikhAz.Text, Me.txtSaatAz.Text, Me.txtTarikhTa.Text, Me.txtSaatTa.Text, txtshgharardad.Text).ToList
        AmountKol = 0
        CostKol = 0
        SumCharge = 0
        dtPrint = New DataTable("listbimer")

        Dim col1 As DataColumn = New DataColumn("mailcode")
        Dim col13 As DataColumn = New DataColumn("agencycode")
        Dim col2 As DataColumn = New DataColumn("createdate")
        Dim col3 As DataColumn = New DataColumn("uid")
        Dim col4 As DataColumn = New DataColumn("mobile")
        Dim col5 As DataColumn = New DataColumn("postagecode")
        Dim col6 As DataColumn = New DataColumn("ParentName")
        Dim col66 As DataColumn = New DataColumn("cost")
        Dim col7 As DataColumn = New DataColumn("parentpostagecode")
        Dim col8 As DataColumn = New DataColumn("parentmobile")
        Dim col9 As DataColumn = New DataColumn("amount")
        Dim col999 As DataColumn = New DataColumn("SumCharge")
        Dim col666 As DataColumn = New DataColumn("Name")

        dtPrint.Columns.Add(col1)
        dtPrint.Columns.Add(col13)
        dtPrint.Columns.Add(col2)
        dtPrint.Columns.Add(col3)
        dtPrint.Columns.Add(col4)
        dtPrint.Columns.Add(col5)
        dtPrint.Columns.Add(col6)
        dtPrint.Columns.Add(col66)
        dtPrint.Columns.Add(col7)
        dtPrint.Columns.Add(col8)
        dtPrint.Columns.Add(col9)
        dtPrint.Columns.Add(col999)
        dtPrint.Columns.Add(col666)

        ' Records are merged by agencycode. A repeated key adds only its amount to the existing
        ' row, whose cost and SumCharge keep the first record's values; the AmountKol and
        ' SumCharge totals count every record.
        For Each itms In aa
            Dim check As Boolean = False
            ' Only records without a charge feed the totals; AmountKol accumulates cost and
            ' SumCharge accumulates amount.
            If itms.haveCharge = False Then
                AmountKol += itms.cost
                SumCharge += itms.amount
            End If

            ' Linear scan of rows built so far to find an existing row with the same agencycode.
            For Each r In dtPrint.Rows
                If r("agencycode").ToString = itms.agencycode Then

                    r("amount") = Convert.ToDecimal(r("amount")) + Convert.ToDecimal(IIf(itms.haveCharge, 0, itms.amount))
                    check = True
                    Exit For
                End If
            Next
            If check = True Then Continue For

            Dim nr = dtPrint.NewRow()

            nr("mailcode") = itms.mailcode
            nr("agencycode") = itms.agencycode
            nr("createdate") = itms.createdate
            nr("uid") = itms.uid
            nr("mobile") = itms.mobile
            ' Postage codes are rearranged by shape; for example, "123456" splits into "12", "3"
            ' and "456" and becomes "1" & "۴۵۶" & "3" & "۱۲". Any exception, such as a null code
            ' or a dashed code shorter than eight characters, falls back to the raw value, and
            ' codes matching no shape leave the column as DBNull.
            Try
                Dim a As String = itms.postagecode
                If a.Length = 5 Then nr("postagecode") = "1" & a
                If a.Length = 6 Then
                    Dim ch1 = a.Substring(0, 2).ToString
                    Dim ch2 = a.Substring(2, 1).ToString
                    Dim ch3 = a.Substring(3, 3).ToString


                    nr("postagecode") = "1" & ConverterE(ch3) & ch2 & ConverterE(ch1)
                End If
                ' Runs after the length checks, so a six-character code containing a dash is
                ' overwritten by this layout.
                If a.IndexOf("-") > -1 Then
                    Dim ch1 = a.Substring(0, 2).ToString
                    Dim ch2 = a.Substring(2, 3).ToString
                    Dim ch3 = a.Substring(5, 3).ToString

                    nr("postagecode") = "1" & ConverterE(ch3) & ch2 & ConverterE(ch1)
                End If

            Catch ex As Exception
                nr("postagecode") = itms.postagecode
            End Try


            ' itms is an Object accessed by late binding, so a missing or failing member falls
            ' back to an empty string.
            Try
                nr("ParentName") = itms.ParentName
            Catch ex As Exception
                nr("ParentName") = ""
            End Try
            nr("cost") = itms.cost

            Try
                nr("parentpostagecode") = itms.parentpostagecode
            Catch ex As Exception
                nr("parentpostagecode") = ""
            End Try
            ' parentmobile receives the record's cost, or 0 for charged records.
            nr("parentmobile") = IIf(itms.haveCharge, 0, itms.cost)
            nr("amount") = IIf(itms.haveCharge, 0, itms.amount)


            nr("SumCharge") = IIf(itms.haveCharge, 0, itms.amount)
            nr("Name") = IIf(itms.haveCharge, "", "")
            dtPrint.Rows.Add(nr)
        Next

        ' total is untyped and starts as Nothing, which adds as zero. It sums the merged amount
        ' column, so CostKol counts repeated records as SumCharge does.
        For Each row In dtPrint.Rows
            total += Convert.ToDouble(row("amount"))

        Next
        ' With no rows, total is still Nothing and converts to 0.
        CostKol = total

        datagrid.ItemsSource = dtPrint.DefaultView
        ' The Persian labels caption AmountKol, CostKol and SumCharge, each formatted with
        ' thousands separators and no decimals.
        Ozan = "جمع كل هديه ها :" & AmountKol.ToString("N0") & "   جمع كل نقد منتقل شده به خدمات : " & CostKol.ToString("N0") & "   جمع کارمزد ارز دیجیتال  : " & SumCharge.ToString("N0") & "   "
    End Sub
    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        ' Or evaluates both sides; this is harmless here because datagrid always exists, and the
        ' check stops printing before any filter has run or when the result is empty.
        If IsNothing(dtPrint) Or datagrid.Items.Count = 0 Then
            MhclassLib.PersianMessageBox_Mhclass.Show("no information available", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Cancel, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
            Exit Sub
        End If
        ' Each range end is passed as time and date joined by an underscore.
        PrintChap.ListBimePrint(dtPrint, txtSaatAz.Text & "_" & txtTarikhAz.Text, Me.txtSaatTa.Text & "_" & txtTarikhTa.Text, Ozan)
    End Sub
    ''' <summary>
    ''' DragMove throws unless the left mouse button is down, and that exception is ignored.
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

    ''' <summary>
    ''' Turns ASCII digits into Persian digits; each pass replaces one digit, and the inserted
    ''' Persian characters are never matched by later passes.
    ''' </summary>
    Private Shared Function ConverterE(ByVal str As String) As String
        Dim a() As String = {"۰", "۱", "۲", "۳", "۴", "۵", "۶", "۷", "۸", "۹"}
        ' Each digit character is replaced by the Persian digit of a at that digit's index.
        For b As Integer = 0 To a.Length - 1
            str = str.Replace(b.ToString, a(b))
        Next
        Return str
    End Function
End Class
