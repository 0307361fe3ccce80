' Handlers for the PooyeshList window that work on the row selected in datagrid. One handler swaps
' the sender and receiver text boxes between organization details and person details, using a
' single-record lookup keyed by the row's three IDs; the button caption itself records which view
' is showing. Another handler reads the first selected cell as an integer ID and passes it to
' PrintChap.modirfani. A third checks a date range, shows a loading state, and clears it in a
' continuation that runs on the UI thread.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports MD.PersianDateTime
Imports MhclassLib


Partial Public Class PooyeshList
    Inherits System.Windows.Window


    ''' <summary>
    ''' The caption is the only toggle state. If it holds the organization phrase, organization
    ''' fields are shown and the caption switches to the owner phrase; otherwise person fields are
    ''' shown and the caption switches back.
    ''' </summary>
    Private Sub btnChangeSazman_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' With no selected row, item11 is Nothing, so reading its IDs throws inside the inner
            ' Try and the handler exits with nothing changed.
            Dim item11 As Sp_BarnameListKol_Pooyesh_Result = CType(datagrid.SelectedItem, Sp_BarnameListKol_Pooyesh_Result)
            Dim item As Sp_BarnameListKol_Single_Result
            Try
                ' FirstOrDefault yields Nothing when no row matches; the first member read below
                ' then throws into the outer Catch before any box is written.
                item = db.Sp_BarnameListKol_Single(item11.barnamehID, item11.KalaID, item11.GirandeID).FirstOrDefault
            Catch ex As Exception
                Exit Sub
            End Try
            If btnChangeSazman.Content.ToString.Contains("سازمان پس گیرنده دریافت کننده") Then
                txtsender.Text = item.SazmanNameSend & " " & item.SazmanFamilySend
                txtgirande.Text = item.gSazmanName & " " & item.gSazmanFamily
                txtadresssender.Text = item.SazmanAddressSend
                txtadressgirande.Text = item.gSazmanAddress
                btnChangeSazman.Content = "مالک/نماینده قانونی"
                ' Each branch swaps the green (30,130,3) and blue (51,153,255) brushes between the
                ' button and the four text boxes.
                btnChangeSazman.Background = New SolidColorBrush(Color.FromArgb(255, 51, 153, 255))
                txtsender.Background = New SolidColorBrush(Color.FromArgb(255, 30, 130, 3))
                txtgirande.Background = New SolidColorBrush(Color.FromArgb(255, 30, 130, 3))
                txtadresssender.Background = New SolidColorBrush(Color.FromArgb(255, 30, 130, 3))
                txtadressgirande.Background = New SolidColorBrush(Color.FromArgb(255, 30, 130, 3))
                ' The tooltips copy the new address text, so they change in step with each toggle.
                txtadresssender.ToolTip = txtadresssender.Text
                txtadressgirande.ToolTip = txtadressgirande.Text
            Else
                txtsender.Text = item.nameSender & " " & item.FamilySender
                txtgirande.Text = item.GirandeName & " " & item.GirandeFamily
                ' A Persian comma joins the city and the address, for example city "A" and address
                ' "B" give "A،B".
                txtadresssender.Text = item.citySender & "،" & item.SenderAddress
                txtadressgirande.Text = item.GirandeCityName & "،" & item.GirandeAddress
                btnChangeSazman.Content = "سازمان پس گیرنده دریافت کننده"
                btnChangeSazman.Background = New SolidColorBrush(Color.FromArgb(255, 30, 130, 3))
                txtsender.Background = New SolidColorBrush(Color.FromArgb(255, 51, 153, 255))
                txtgirande.Background = New SolidColorBrush(Color.FromArgb(255, 51, 153, 255))
                txtadresssender.Background = New SolidColorBrush(Color.FromArgb(255, 51, 153, 255))
                txtadressgirande.Background = New SolidColorBrush(Color.FromArgb(255, 51, 153, 255))
                txtadresssender.ToolTip = txtadresssender.Text
                txtadressgirande.ToolTip = txtadressgirande.Text
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Async Sub SazmanSG_Click(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub PrintModirfani_Click(sender As Object, e As RoutedEventArgs)


        Try
            ' A missing selection, a first cell that is not a TextBlock, or non-integer text all
            ' throw and lead to the warning message.
            Dim selectedItem = datagrid.SelectedItem

            '--- Cell Value
            Dim ID = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            PrintChap.modirfani(ID)
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(
                "شما ردیفی را برای چاپ ، از لیست انتخاب نکرده اید. لطفاً یک مورد را تیک قرمز زده و چاپ نمایید.", "",
                PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
        End Try

    End Sub


    Private Sub btnReciveMalek_Click(sender As Object, e As RoutedEventArgs)
        ' Both dates must be set, or the click does nothing. Only whole days count, so a span of
        ' 31 days passes and 32 days is rejected.
        If Not (txtTarikhTa.SelectedDate.HasValue AndAlso txtTarikhAz.SelectedDate.HasValue) Then Return
        ' A reversed range gives a negative day count and passes the check; for example, Ta one
        ' day before Az gives -1.
        If (txtTarikhTa.SelectedDate - txtTarikhAz.SelectedDate).Value.Days > 31 Then
            Dim msh = PersianMessageBox_Mhclass.Show("فیلتر جستجو بزرگ است. لطفاً فیلترهای جدید اعمال کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
            Return
        End If
        ' The indicator and wait cursor set here stay on until the continuation below resets them.
        IMGlOADING1.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait

        ' The continuation is scheduled on the current synchronization context, so it can touch
        ' window controls.
        Task.Factory.StartNew(Sub()
                              End Sub).ContinueWith(
                              Sub()
                                  ' Each click creates a new entity context.
                                  Dim QuatezaEntities As QuatezaEntities = New QuatezaEntities


                                  IMGlOADING1.Visibility = Visibility.Hidden
                                  Mouse.OverrideCursor = Cursors.Arrow
                                  ' The busy indicator is cleared together with the loading image
                                  ' and cursor.
                                  busyIndicator.IsBusy = False


                              End Sub, TaskScheduler.FromCurrentSynchronizationContext)

    End Sub


End Class
