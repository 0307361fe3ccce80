' Lets the user pick a Persian date and time range, loads the voided waybills in that range from a
' stored procedure into a grid, and sends them to a printed report. Filtering shows a loading
' image and a wait cursor, pauses briefly on a background task, then runs the query on the UI
' thread and binds the result. The result list is held in a Shared field, so printing reads
' whatever the last filter loaded, and printing is refused while the grid is empty. A value
' converter tags records whose city code lies outside the company's area.
Imports Microsoft.Windows.Controls
Imports Arash
Imports System.Drawing.Printing
Imports System.Globalization
Imports QuateZa.FileSazman
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Input
Imports MhclassLib

Public Class PrintBarnamehBatele
    Private ctx As QuateZaEntities = New QuateZaEntities()
    ''' <summary>
    ''' Filled by pross and read by the print handler. Being Shared, it is one list across all
    ''' instances of this window.
    ''' </summary>
    Public Shared aa As IEnumerable(Of Object)
    Public Shared bb As IEnumerable(Of Object)
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub PrintBarnamehBatele_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim eee = BtnFilter.Focus()
        Dim tre = New PersianDate(Now)
        Me.txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long

        ' The default range covers the 60 days up to today, from midnight to 23:59, so filtering
        ' without editing anything shows about two months.
        Me.txtTarikhAz.Text = tre.AddDays(-60).ToString
        Me.txtTarikhTa.Text = tre.ToString
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"

    End Sub
    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)

        ' A Nullable date comparison gives Nothing when either picker is empty, and If treats that
        ' as False, so an empty date goes on to the query instead of raising this message.
        If txtTarikhAz.SelectedDate > txtTarikhTa.SelectedDate Then
            PersianMessageBox_Mhclass.Show("تاریخ ابتدای بازه را بزرگتر از تاریخ انتها شده است !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Else
            Me.IMGlOADING.Visibility = Visibility.Visible
            Mouse.OverrideCursor = Cursors.Wait
            ' The continuation is scheduled on the UI context because pross reads and sets
            ' controls. The query therefore runs on the UI thread, and the short sleep first frees
            ' that thread so the loading image and cursor can be drawn.
            Dim uitask = Task.Factory.StartNew(Sub()
                                                   System.Threading.Thread.Sleep(100)
                                               End Sub).ContinueWith(Sub()
                                                                         Try
                                                                             pross()
                                                                         Catch ex As Exception
                                                                             IMGlOADING.Visibility = Visibility.Hidden
                                                                             Mouse.OverrideCursor = Nothing
                                                                             PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                                                         End Try
                                                                         ' These lines also run after the Catch block, so the
                                                                         ' indicator is cleared whether or not the query
                                                                         ' failed.
                                                                         IMGlOADING.Visibility = Visibility.Hidden
                                                                         Mouse.OverrideCursor = Nothing
                                                                     End Sub, TaskScheduler.FromCurrentSynchronizationContext)
        End If
    End Sub

    Protected Sub pross()
        ' The query receives the pickers' text and the time boxes exactly as shown, not the
        ' SelectedDate values that were checked above.
        aa = ctx.Sp_barnamehBatele(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text).ToList
        datagrid.ItemsSource = (aa.ToList)
        Counter.Content = datagrid.Items.Count
    End Sub
    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        ' The grid is only filled from aa, so an empty grid also covers the case where no filter
        ' has been run yet.
        If datagrid.Items.Count = "0" Then
            PersianMessageBox_Mhclass.Show("اطلاعاتی در جدول وجود ندارد !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Else
            ' Each column name doubles as the key used to fill the rows below, so the strings in
            ' both places must match exactly.
            Dim table As New DataTable("a")
            Dim column As New DataColumn("مشخصات")
            Dim column1 As New DataColumn("کد")
            Dim column2 As New DataColumn("اپراتور")
            Dim column7 As New DataColumn("تاریخ و ساعت")
            table.Columns.Add(column)
            table.Columns.Add(column1)
            table.Columns.Add(column2)
            table.Columns.Add(column7)

            ' Each row is one waybill of the stored procedure's result: driver and plate, number,
            ' void state, and the date and time of issue.
            For Each item As Sp_barnamehBatele_Result In aa
                Dim newrow As DataRow = table.NewRow
                ' For example, a driver named Ali Rezaei with plate 12A345 is shown as "Ali Rezaei
                ' 12A345".
                newrow("مشخصات") = item.NameDriver1 & " " & item.FamilyDriver1 & " " & item.pelakVasile
                newrow("کد") = item.ShomareBarnameh
                Dim ss As String = ""
                ' Voided in the system and at the organisation is printed as spoiled, voided in the
                ' system only as missing, and anything else as blank.
                If item.EbtalSystem = True And item.EbtalSazman = True Then
                    ss = "ضایع"
                ElseIf item.EbtalSystem = True And item.EbtalSazman = False Then
                    ss = "کسری"
                Else
                    ss = ""
                End If
                newrow("اپراتور") = ss
                newrow("تاریخ و ساعت") = item.tarikhsodoor & " " & item.Saat
                table.Rows.Add(newrow)
            Next
            ' The heading is built from the range boxes as they are now, which is the range shown
            ' on the report.
            Dim txt = "بارنامه های باطله از تاریخ" & " " & txtTarikhAz.Text & " ساعت " & txtSaatAz.Text & " لغایت تاریخ " & txtTarikhTa.Text & " ساعت " & txtSaatTa.Text

            PrintChap.BatelePrint(table, txt)
        End If

    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left button is not down, and the exception is swallowed, so
        ' such a click does nothing.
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
End Class
Namespace dorrorelFileSazman
''' <summary>
''' A binding converter that returns a fixed city label when the bound item's city code does not
''' match the company's code, and an empty string otherwise.
''' </summary>
Public Class khatashow
    Implements IValueConverter

    Public Sub New()

    End Sub
    Property Separator() As Char
        Get
        End Get
        Set(value As Char)
        End Set
    End Property



    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Try

            ' The value is late-bound, so any object with a codecity member works. For example,
            ' codecity 215500 gives "21", which is compared with the company code. A null value, a
            ' missing member or a code shorter than two characters ends in the Catch and returns
            ' an empty string.
            If value.codecity.ToString.Substring(0, 2) <> FileSazman.codecityCompany Then
                Return "تهران"
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim param As String()

        ' The parameter must split into at least two parts, because the second part is read. The
        ' result is True only when the value equals the first part.
        param = CType(parameter, String).Split(Separator)
        Dim parA As String = param(0)
        Dim paramB As String = param(1)

        Dim v As String = CType(value, String)


        If v = parA Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
End Namespace
