' Drives a window that filters weight-based financial records and prints reports from them. On
' load it sets default date and time bounds. When the opener passes a three-string tuple in Tag,
' it also pre-fills one group of filter boxes and runs the filter at once. The filter button
' checks the dates, shows a loading state and defers the query to the UI thread, where pross calls
' Sp_MaliVazni with the filter boxes, drops rows without a HavaleStatus and binds the rest to the
' grid. The print button picks a report routine by the combo index.
Imports System.ComponentModel
Imports Stimulsoft.Report
Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Partial Public Class KholaseMaliVazni
    Inherits System.Windows.Window


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' One context serves every query this window makes for its whole life.
    ''' </summary>
    Dim db As QuateZaEntities = New QuateZaEntities

    ''' <summary>
    ''' Shared, so each run of pross in any instance of this window replaces the rows held here and
    ''' in tt.
    ''' </summary>
    Public Shared t As IEnumerable(Of Sp_MaliVazni_Result)
    Public Shared tt As IEnumerable(Of Sp_MaliVazni_Result)

    Dim dataTanzimi = New DataTable(Mohasebat.sp_MaliVaziiSharAndTarefAnbar.Name)
    ''' <summary>
    ''' PreviewKeyDown tunnels from the window down, so Escape closes it even when a child control
    ''' has focus.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Escape Then Me.Close()
    End Sub

    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim n As Boolean = BtnFilter.Focus()
        Dim pM1 As New Arash.PersianDate(Now)
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        ' The default range is the last 60 days up to the end of today.
        txtTarikhAz.Text = pM1.AddDays(-60).ToString
        txtTarikhTa.Text = pM1.ToString
        ' With these times the range covers whole days, from the first second of the start date to
        ' the last second of the end date.
        txtSaatAz.Text = "00:00:00"
        txtSaatTa.Text = "23:59:59"

        If Not IsNothing(Me.Tag) Then
            Try
                ' Item1 picks the filter group and Item2 and Item3 supply its values; a Tag of
                ' another type throws here, and the empty Catch leaves only the defaults set
                ' above.
                Dim texts As Tuple(Of String, String, String) = CType(Me.Tag, Tuple(Of String, String, String))
                If texts.Item1 = "ارسال کننده" Then txtnamesender.Text = texts.Item2 : txtsendfamily.Text = texts.Item3
                If texts.Item1 = "گيرنده" Then txtnameGirande.Text = texts.Item2 : txtsendfamilygirande.Text = texts.Item3
                If texts.Item1 = "هوشمندراننده" Then txthooshmandriver.Text = texts.Item2
                If texts.Item1 = "بارگير" Then
                    Select Case 1
                        Case 1
                            txtpelakvasile.Text = texts.Item2 : txtserialvasile.Text = texts.Item3

                        Case 2
                    End Select
                End If

                ' Runs the same path as a button click, so the window opens already filtered.
                BtnFilter_Click(sender, e)


            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)

        ' The selected dates are compared, so this check follows calendar order whatever the
        ' display format.
        If txtTarikhAz.SelectedDate > txtTarikhTa.SelectedDate Then

            ' The query is skipped, and the loading image and wait cursor are set only after this
            ' check passes.
            Dim xtit = MhclassLib.PersianMessageBox_Mhclass.Show("تاریخ شروع از میزان گزارش مالی از تاریخ پایان بزرگتر می باشد.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)

            Exit Sub
        End If

        IMGlOADING.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait

        ' The first task does nothing: pross reads the boxes and fills the grid, so it runs in
        ' ShowFilterResult, which is scheduled on the synchronization context that is current at this call;
        ' BtnFilter_Click must run on the UI thread.
        Dim ts As Task = Task.Factory.StartNew(Sub()
                                               End Sub).ContinueWith(AddressOf ShowFilterResult, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext)

    End Sub

    Protected Sub pross()

        Dim s1 As String
        ' An empty plate part is sent as a fixed placeholder word rather than as an empty string.
        If txtsh1.Text = "" Then
            s1 = "پلاک"
        Else
            s1 = txtsh1.Text
        End If
        Dim s2 As String
        If txtsh2.Text = "" Then
            s2 = "سریال"
        Else
            s2 = txtsh2.Text
        End If
        ' ToList runs the procedure once here, so the filter below works on rows in memory; city
        ' and province go in as their boxes' Tag values, not their text.
        t = db.Sp_MaliVazni("", txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, s1, s2, txtnamesender.Text, txtsendfamily.Text, txthooshmandriver.Text, txtCodeMelli.Text, txtpelakvasile.Text, txtserialvasile.Text, txtbargir.Text, txtnameGirande.Text, txtsendfamilygirande.Text, txtshahrmaghsad.Text, txtsahamdar.Text, txtCitySelect.Tag, txtOstanSelect.Tag, txtkala.Text, txtkalaTozih.Text, txtShomareSefaresh.Text, "").ToList


        ' Rows with no HavaleStatus are dropped before binding.
        t = t.Where(Function(s) Not ((s.HavaleStatus Is Nothing)))

        tt = t
        If t.Count > 1 Then
        Else
            t = tt

        End If
        ' The grid gets a concrete list, so it doesn't re-evaluate the deferred Where.
        datagrid.ItemsSource = t.ToList
    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        dataTanzimi = Nothing
        If datagrid.Items.Count = "0" Then

            Dim xtit = MhclassLib.PersianMessageBox_Mhclass.Show("موردی جهت نمایش وجود ندارد.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        ' Indexes 0 to 4 each select one print routine; no selection (-1) or any other index
        ' prints nothing.
        If combo.SelectedIndex = 0 Then
            p_Krayehayeinahiee_Tanzimi_100Darsadii()
        ElseIf combo.SelectedIndex = 1 Then
            p_Krayehayeinahiee_Tanzimi_AzAnbar()

        ElseIf combo.SelectedIndex = 2 Then
            p_Krayehayeinahiee_Tanzimi_MostaghimAzMabda()
        ElseIf combo.SelectedIndex = 3 Then

            p_Karkard_TashiM_VazNahayi()
        ElseIf combo.SelectedIndex = 4 Then

            p_Mosavabat_Anbar()

        End If

    End Sub
End Class
