' A WPF window that lists records returned by the Sp_BarnameListKol_Pooyesh procedure for a date
' and time range and a set of check-box filters. On load it fills default values, with the range
' running from 15 days ago to today, and then runs the filter. The filter shows a loading image
' and a wait cursor, then runs Pross on the UI thread. Pross calls the procedure, narrows the rows
' by the remaining amount and copies them to tt. On the first pass it hands off to search, which
' keeps rows from the last year and binds them to the grid.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Data
Imports System.Data.Entity
Imports System.Threading.Tasks
Imports QuateZa.Core.DataLayer.Encoder
Imports QuateZa.Modules.Pack

Partial Public Class PooyeshList
    Inherits System.Windows.Window

    Private context As QuateZaEntities
    Private m_num2txt As JntNum2Text.Num2Text
    Private m_tarikhe_shoru As String = ""
    Private IsSearching As Boolean = False
    Dim isinitialing As Boolean = True
    Private _Loadrecord As Boolean = False

    ''' <summary>
    ''' Shared, so every open instance of this window reads and replaces the same result; tt keeps
    ''' the copy made by Pross.
    ''' </summary>
    Public Shared t As IEnumerable(Of Sp_BarnameListKol_Pooyesh_Result) = Nothing
    Public Shared tt As IEnumerable(Of Sp_BarnameListKol_Pooyesh_Result) = Nothing

    Public Sub New()
        context = New QuateZaEntities
        m_num2txt = New JntNum2Text.Num2Text
        InitializeComponent()
    End Sub
    Private Sub Barnameh_list_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim b = Me.txtShomareBarname.Focus
    End Sub
    ''' <summary>
    ''' Escape first hides the SelectKala panel if it is showing, and only otherwise closes the
    ''' window; any exception here is swallowed.
    ''' </summary>
    Private Sub Barnameh_list_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Try
                If SelectKala.Visibility = Visibility.Visible Then
                    SelectKala.Visibility = Visibility.Hidden
                Else
                    Me.Close()
                End If
            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub Barnameh_list_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded


        Dim uu = context.Database.ExecuteSqlCommand(VConvert.DecryptString("zh6d+/wUVQ==*"))
        btnChangeSazman.Content = VConvert.DecryptString("Y4Mch8+sjQ==*")
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long

        txtSaatAz.Text = VConvert.DecryptString("OTA6MDA6MDA=*")
        txtSaatTa.Text = VConvert.DecryptString("MjM6NTk6MDA=*")
        Dim PD As New Arash.PersianDate(Now)
        ' The default range starts 15 days before the current Persian date and ends today.
        txtTarikhAz.Text = PD.AddDays(-15).ToString()
        txtTarikhTa.Text = PD.ToString()
        Dim b = Me.txtShomareBarname.Focus
        BtnFilter_Click(sender, e)


    End Sub

    Private Sub BtnFilter_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        t = Nothing
        tt = Nothing
        IMGlOADING.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait


        ' The empty task only provides a continuation scheduled on the UI synchronization context,
        ' so Pross can read the controls safely. Because that continuation cannot run until this
        ' handler returns, it sees _Loadrecord already set to True.
        Task.Factory.StartNew(Sub()

                              End Sub).ContinueWith(Sub()
                                                        Try
                                                            Pross()
                                                        Catch ex As Exception
                                                            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                                        End Try
                                                        ' Runs whether or not Pross threw, so the loading
                                                        ' image and cursor are always restored.
                                                        IMGlOADING.Visibility = Visibility.Hidden
                                                        Mouse.OverrideCursor = Nothing
                                                    End Sub, TaskScheduler.FromCurrentSynchronizationContext())
        _Loadrecord = True

    End Sub
    Protected Sub Pross()

        ' An unchecked or indeterminate box gives 0 and a checked one gives 1.
        Dim vanbedonemalekeyat As Byte = If(Ch_bedooneShomare.IsChecked, 1, 0)
        Dim vanBbedonevaziat As Byte = If(CH_SabtMovaghat.IsChecked, 1, 0)
        Dim vanBSabtArsh As Byte = If(Ch_OnlinePooyesh.IsChecked, 1, 0)

        t = context.Sp_BarnameListKol_Pooyesh(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, vanbedonemalekeyat, 0, 0, vanBbedonevaziat, vanBSabtArsh).ToList()

        ' When both boxes or neither are checked, no amount filter applies; Kamel alone keeps rows
        ' with mandekol = 0, and Naghes alone keeps rows with mandekol > 0.
        If CH_Kamel.IsChecked = True And CH_Naghes.IsChecked = True Then
        ElseIf CH_Kamel.IsChecked = True Then
            t = t.Where(Function(x) x.mandekol = 0)
        ElseIf CH_Naghes.IsChecked = True Then
            t = t.Where(Function(x) x.mandekol > 0)
        End If

        tt = t
        ' Resetting the flag after search means that a Pross started from search does not call
        ' search again.
        If _Loadrecord = True Then
            search()
            _Loadrecord = False
        End If

    End Sub
    Protected Sub search()

        If IsNothing(t) Then
            Pross()
        End If
        If t.Count > 1 Then
        Else
            t = tt
        End If

        ' This keeps only rows inserted within a year of now, so a row inserted 13 months ago is
        ' dropped even if the chosen range covers it.
        t = t.Where(Function(p) p.InsertTime >= Now.AddYears(-1))
        datagrid.ItemsSource = t.ToList()
        Countertxt.Content = datagrid.Items.Count.ToString
    End Sub

    Private Sub datagrid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles datagrid.MouseDoubleClick

    End Sub


    Private Async Sub datagrid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles datagrid.PreviewKeyDown

    End Sub
End Class
