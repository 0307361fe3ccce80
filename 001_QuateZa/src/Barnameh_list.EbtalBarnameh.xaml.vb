' Two handlers act on the row selected in the program grid. EbtalBarnameh_Click looks up the
' program, checks it, and asks the user to confirm. It then opens a confirmation dialog, keeps the
' two parts of the dialog's result, and starts a 20-second on-screen countdown that TimerMessage
' drives. RemoveBarnameh_Click checks the text in txtonlinebarname and, where the record has a
' positive server code, tries a server cancel. It then deletes the program, its goods rows and its
' receiver rows in one save, and reruns the filter. Both handlers use the entity context p and
' show a message when anything throws.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Data.Entity

Partial Public Class Barnameh_list
    Inherits Window

    ''' <summary>
    ''' One context serves the window for its whole life, so both handlers' queries and the
    ''' SaveChanges call share its tracked entities.
    ''' </summary>
    Private p As New QuateZaEntities

    Dim mycode_ As String
    ''' <summary>
    ''' Holds the selected row's ID for EbtalBarnameh_Click; RemoveBarnameh_Click declares its own
    ''' local of the same name.
    ''' </summary>
    Dim mymoeadi As Integer

    Dim _sodoorbarnameh As Barnameh

    Dim My_id As String

    Private Sub EbtalBarnameh_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim selected As Object = datagrid.SelectedItem
            ' The first cell's text is converted implicitly to Integer. Non-numeric text throws,
            ' and the outer catch reports it.
            mymoeadi = (TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selected), TextBlock).Text)
            ' FirstOrDefault gives Nothing when no ID matches. The next line then throws into the
            ' outer catch.
            _sodoorbarnameh = (From c In p.Barnameh.Where(Function(b) b.ID = mymoeadi) Select c).FirstOrDefault
            ' A record whose SabtNahai is False stops here with an error and is not taken further.
            If _sodoorbarnameh.SabtNahai = False Then
                PersianMessageBox_Mhclass.Show("این برنامه اطلاعات تکمیلی ثبت شده دارد ، نمی توان آن را ابطال کرد", "", MsgMhButton.Ok, MsgMhIcon.Error)
                Exit Sub
            End If
            ' Any failure while reading these two fields shows a message and ends the handler
            ' before the confirm prompt.
            Try
                mycode_ = _sodoorbarnameh.ShomareBarnameh
                My_id = _sodoorbarnameh.SerialBarnameh

                ' This exact placeholder value in ShomareBarnameh also stops the flow.
                If mycode_ = "فاقد اطلاعات سند" Then
                    PersianMessageBox_Mhclass.Show("علت ابطال را در قسمت توضیحات وارد کنید", "", MsgMhButton.Ok, MsgMhIcon.Error)
                    Exit Sub
                End If

            Catch ex As Exception
                Dim g As MessageBoxResult = PersianMessageBox_Mhclass.Show("فاقد اطلاعات سند", "", MsgMhButton.Ok, MsgMhIcon.Error)
                Exit Sub
            End Try

            Dim h As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا با ابطال برنامه " + " " + " به شماره " + " " + mycode_.ToString + " " + "و سریال" + " " + My_id.ToString + " " + "موافقید؟ ", "", MsgMhButton.YesNo, MsgMhIcon.Asterisk)

            If h = Windows.MessageBoxResult.Yes Then
                Mouse.OverrideCursor = Nothing
                Dim cc As New ConfirmEbtal
                ' The parts are joined with "#" for the confirmation dialog, which hands its
                ' result back through file_otp.
                Dim mytozihat As String = mycode_.ToString + "#" + My_id.ToString + "#" + _sodoorbarnameh.CodeRahgiriHavale.ToString
                cc.ShowDialog(mytozihat, file_otp)
                ' An empty or Nothing result means the dialog produced nothing to use, so nothing
                ' below runs.
                If file_otp = "" Or IsNothing(file_otp) Then
                    Exit Sub
                End If
                ' The result must hold at least one "#": the first part becomes Mycode, the second
                ' myTozih. For example, "123#note#" gives "123" and "note". Without a "#", reading
                ' a(1) throws and the outer catch shows its message.
                Dim a = file_otp.Split("#")
                Mycode = a(0)
                myTozih = a(1)
                lblCounterBarnameh.Content = "برنامه :" + mycode_.ToString + " " + "و سریال" + " " + My_id.ToString
                lblCounterdetail.Content = "پلاک :" + _sodoorbarnameh.PelakVasile + " - " + _sodoorbarnameh.NameDriver1 + " - " + _sodoorbarnameh.FamilyDriver1 + " - " + "تاریخ: " + _sodoorbarnameh.TarikhSodoor
                counter.Visibility = Visibility.Visible
                ' The countdown starts at 20. TimerMessage lowers it once a second and hides the
                ' panel on the tick after it reaches 0, so the panel stays up about 21 seconds.
                lblCounter.Content = 20
                ' The old timer is stopped before it is replaced, so a repeated click does not
                ' leave two timers lowering the same label.
                If timer IsNot Nothing Then timer.Stop()
                timer = New DispatcherTimer
                AddHandler timer.Tick, AddressOf TimerMessage
                timer.Interval = New TimeSpan(0, 0, 1)
                timer.Start()
            End If
        Catch ex As Exception
            Dim f As MessageBoxResult = PersianMessageBox_Mhclass.Show("حذف انجام نشد", "", MsgMhButton.Ok, MsgMhIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Mycode and myTozih receive the parts of the dialog result; file_otp is the variable the
    ''' dialog fills.
    ''' </summary>
    Dim Mycode As String
    Dim myTozih As String
    Dim file_otp As String
    Protected Async Function ebtalkon(code As String, serial As String, id As String, c As Barnameh, otp As String, tozih As String) As Task
        Dim find = c.ShomareBarnameh
        Dim g = c.tarikhsodoor
        Dim ii = c.CodeRahgiriServer


    End Function


    ''' <summary>
    ''' Hooked to Tick through AddressOf. It reads the label back as the current count, so the label
    ''' holds the state.
    ''' </summary>
    Protected Async Function TimerMessage() As Task
        Dim i As Integer = CInt(lblCounter.Content)
        If i > 0 Then
            i -= 1
            lblCounter.Content = i
        Else
            timer.Stop()
            counter.Visibility = Visibility.Hidden
        End If
    End Function

    Private Sub RemoveBarnameh_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim myba As String
            Dim mytr As String
            Dim g As String
            Dim selected As Sp_BarnameListKol_Result = datagrid.SelectedItem
            myba = selected.ShomareBarname
            mytr = selected.tarikhsodoor
            ' Value throws when IssabtNahayi is null. Otherwise g becomes the text "True" or
            ' "False" for the test further down.
            g = selected.IssabtNahayi.Value
            Dim myss = (TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selected), TextBlock).Text)
            Dim mymoeadi As Integer
            mymoeadi = Convert.ToInt32(myss)

            Dim h As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا با ابطال برنامه " + " " + myba.ToString + " " + "موافقید؟ ", "", MsgMhButton.YesNo, MsgMhIcon.Asterisk)

            If h = Windows.MessageBoxResult.Yes Then
                ' Text longer than four characters shows a message naming that text and ends the
                ' handler without deleting.
                If Len(txtonlinebarname.Text) > 4 And txtonlinebarname.Text <> "" Then
                    PersianMessageBox_Mhclass.Show("برنامه شماره " + " " + myba.ToString + " " + " و تاریخ " + " " + mytr.ToString + " " + "با خطای " + txtonlinebarname.Text.ToString + " " + "ابطال شد", "", MsgMhButton.Ok, MsgMhIcon.Error)
                    Exit Sub
                End If
                ' When g is "False" and the text box is empty, an error is shown and nothing is
                ' deleted.
                If g = "False" And (Len(txtonlinebarname.Text) < 3 And txtonlinebarname.Text = "") Then
                    PersianMessageBox_Mhclass.Show("برای برنامه ثبت شده باید خطای بارنامه طرح وارد شود", "", MsgMhButton.Ok, MsgMhIcon.Error)
                    Exit Sub
                End If

                Dim barna = (From c In p.Barnameh.Where(Function(b) b.ID = mymoeadi) Select c).FirstOrDefault
                Try
                    Dim company = p.CompanyInf.FirstOrDefault
                    Dim Idbarnameonline As Integer = 0
                    Try
                        ' A missing or non-numeric server code leaves Idbarnameonline at 0, which
                        ' skips the server cancel.
                        Idbarnameonline = Convert.ToInt32(barna.CodeRahgiriServer)
                    Catch ex As Exception

                    End Try
                    ' The server is contacted only for a positive code and when the company
                    ' setting nobatdehi_elambar contains "0".
                    If Idbarnameonline > 0 And company.nobatdehi_elambar.Contains("0") Then
                        Dim m As New elambar.cancel_result
                        Dim v As elambar.issue_return
                        Try
                            m.InquiryId = Idbarnameonline
                        Catch ex As Exception

                        End Try
                        m.Sign = ""
                        Try
                            v = elambar.cancel1000bar(m)
                        Catch ex As Exception
                            ' A thrown call is turned into a failed result, so the message check
                            ' below handles both cases the same way.
                            v = New elambar.issue_return With {.IsSuccess = False, .Message = ex.Message}
                        End Try
                        ' A failed or unreachable server cancel only shows its message. The local
                        ' delete still goes ahead.
                        If v.IsSuccess = False Then
                            Dim dv As MessageBoxResult = PersianMessageBox_Mhclass.Show(v.Message, "", MsgMhButton.Ok, MsgMhIcon.None)
                            Idbarnameonline = 0
                        Else
                            Dim ae As MessageBoxResult = PersianMessageBox_Mhclass.Show("نتیجه ابطال در سرور  " + v.Message, "", MsgMhButton.Ok, MsgMhIcon.None)
                        End If

                    End If

                Catch

                End Try
                ' The header, its goods rows (by ParentID) and its receiver rows (by BarnamehID)
                ' are all marked for removal. The single SaveChanges then commits them together.
                p.Barnameh.Remove(barna)

                Dim list As IEnumerable(Of Barnameh_Kala) = p.Barnameh_Kala.RemoveRange(p.Barnameh_Kala.Where(Function(i) i.ParentID = mymoeadi))
                Dim list_ As IEnumerable(Of Barnameh_Girande) = p.Barnameh_Girande.RemoveRange(p.Barnameh_Girande.Where(Function(i) i.BarnamehID = mymoeadi))
                Dim n As Integer = p.SaveChanges()

                Dim u As MessageBoxResult = PersianMessageBox_Mhclass.Show("برنامه حذف شد", "", MsgMhButton.Ok, MsgMhIcon.None)
                t = Nothing
                ' The filter handler runs again after the delete.
                BtnFilter_Click(sender, e)
            End If
        Catch ex As Exception
            Dim h As MessageBoxResult = PersianMessageBox_Mhclass.Show("برنامه حذف نشد", "", MsgMhButton.Ok, MsgMhIcon.Error)
        End Try

    End Sub


End Class
