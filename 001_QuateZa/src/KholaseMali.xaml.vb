' Lets the user filter a financial summary by a date and time range plus several text fields, and
' shows the matching rows in a grid. On load, the range is prefilled from 60 days ago to today,
' covering the whole day. A filter click checks the date order and shows a loading image and wait
' cursor. It then queues pross on the UI thread, which runs a stored procedure through the entity
' context and binds the result. The last result is kept in the shared field aa.
Imports System.Collections
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Input
Imports Arash
Imports Microsoft.Windows.Controls
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Partial Public Class KholaseMali
    Inherits System.Windows.Window

    ''' <summary>
    ''' One context is created per window and reused by every filter click, so it lives until the
    ''' window is garbage collected.
    ''' </summary>
    Private db As New QuateZaEntities()
    ''' <summary>
    ''' Shared, so the last result list is visible to every instance of this window, not just the
    ''' one that ran the query.
    ''' </summary>
    Public Shared aa As IEnumerable(Of Object)
    Private dtload As Object = New DataTable("tblPalak")
    Private tempSelected1 As String
    Private tempSelected2 As String
    Private tempSelected3 As String
    Private tempSelected4 As String
    Private tempSelected5 As String
    Private tempSelected6 As String
    Private tempSelected7 As String
    Private tempSelected8 As String
    Private tempSelected9 As String
    Private tempSelected10 As String
    Private tempSelected11 As String
    Private tempSelected12 As String
    Private tempSelected13 As String
    Private tempSelected14 As String
    Private tempSelected15 As String
    Private tempSelected16 As String
    Private tempSelected17 As String
    Private tempSelected18 As String
    Private tempSelected19 As String
    Private tempSelected20 As String
    Private tempSelected21 As String
    Private tempSelected22 As String
    Private tempSelected23 As String
    Private tempSelected24 As String
    Private tempSelected25 As String
    Private tempSelected26 As String
    Public Shared cc As IEnumerable(Of Object)


    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub VasileName_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' PreviewKeyDown on the window tunnels before focused children see the key, so Escape
        ' closes the window even while a text box or date picker has focus.
        If e.Key = Key.Escape Then Me.Close()
    End Sub
    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        BtnFilter.Focus()
        Dim dt As New Arash.PersianDate(Now)
        txtTarikhAz.SelectedDateFormat = DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = DatePickerFormat.Long
        txtTarikhAz.Text = dt.AddDays(-60).ToString
        txtTarikhTa.Text = dt.ToString
        ' Times bound the whole day, so the default range includes every record on both end dates.
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"
    End Sub
    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)

        ' The selected dates are compared, so this check follows calendar order whatever the
        ' display format.
        If txtTarikhAz.SelectedDate > txtTarikhTa.SelectedDate Then
            PersianMessageBox_Mhclass.Show("تاریخ انتخابی صحیح نیست", "", MsgMhButton.Ok, MsgMhIcon.Error)
        Else
            IMGlOADING.Visibility = Visibility.Visible
            Mouse.OverrideCursor = Cursors.Wait
            ' The empty first task completes at once. The continuation is scheduled on the
            ' captured UI synchronization context, so pross runs on the UI thread after this
            ' handler returns, and it can read the text boxes and set ItemsSource.
            Dim allemDaryafte = Task.Factory.StartNew(Sub()

                                                      End Sub).ContinueWith(Sub()
                                                                                Try
                                                                                    pross()
                                                                                Finally
                                                                                    IMGlOADING.Visibility = Visibility.Hidden
                                                                                    Mouse.OverrideCursor = Nothing
                                                                                End Try
                                                                            End Sub, TaskScheduler.FromCurrentSynchronizationContext)
        End If

    End Sub
    Protected Sub pross()

        Try
            ' Every filter is passed as raw text in a fixed order: from date, from time, to date,
            ' to time, then the name, driver, vehicle and shareholder fields. ToList materializes
            ' the procedure result, which can be enumerated only once.
            aa = db.Sp_kholasemali(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, txtsendname.Text, txtsendfamily.Text, txthooshmandriver.Text, txtcodemellidriver.Text, txtpelakvasile.Text, txtserialvasile.Text, txtsahamdar.Text).ToList()
            ' A second ToList gives the grid its own list, separate from the shared aa.
            datagrid.ItemsSource = aa.ToList()
        Catch ex As Exception
            ' Any failure is only shown to the user, and the grid keeps whatever rows it showed
            ' before.
            PersianMessageBox_Mhclass.Show(ex.Message, "", MsgMhButton.Ok, MsgMhIcon.Error)
        End Try
    End Sub

End Class
