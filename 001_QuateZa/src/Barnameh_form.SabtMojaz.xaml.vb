' Totals the bill's charges into the total box, filters typed input to digits, checks percentages,
' and starts a temporary save of the bill. jam reads the fee boxes and adds each one whose
' checkbox is ticked, always adds the base fare and supplementary insurance, subtracts a ticked
' prepayment, and may add a commission from the stored defaults. The save button first runs
' SabtMojaz, then rejects a number another bill already finally saved on today's date. After both
' checks pass, it shows a busy state and, after a two-second background wait, calls
' SaveTemporaryAsync on the UI thread.
Imports MhclassLib
Imports System.Threading
Imports System.Windows
Imports System.Windows.Input

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Compared in jam with the currency text "تومان"; only when it matches does the raw commission
    ''' box feed the total.
    ''' </summary>
    Private barmas As Object

    Protected Sub jam()

        ' barnam is loaded or created here but is not read again in this method.
        Dim barnam As New Barnameh
        If mee <> "" Then
            If copystatus = False Then
                barnam = (From p In dbEntities.Barnameh Where p.ID = mee Select p).FirstOrDefault
            Else
                barnam = New Barnameh
                barnam.SabtNahai = True

            End If
        Else
            barnam = New Barnameh
            barnam.SabtNahai = True

        End If

        Dim jam As Double
        jam = 0
        ' Empty fee boxes become "0" on screen, so their ticked amounts add nothing instead of
        ' failing conversion.
        If txtHazineBargiri.Text = "" Then
            txtHazineBargiri.Text = 0
        End If
        If txtHazineBaskool.Text = "" Then
            txtHazineBaskool.Text = 0
        End If
        If txtHazineAnbarDari.Text = "" Then
            txtHazineAnbarDari.Text = 0
        End If
        If txtHazineCodeRahgiri.Text = "" Then
            txtHazineCodeRahgiri.Text = 0
        End If
        If txtHazineKhadamatPaye.Text = "" Then
            txtHazineKhadamatPaye.Text = 0
        End If
        If txtPishKeraye.Text = "" Then
            txtPishKeraye.Text = 0
        End If
        ' Each amount converts from text implicitly; a box that fails conversion throws, the empty
        ' Catch swallows it, and that term is skipped while the rest still count.
        Try
            If Ch_AsarHaghSazmanKolKeraye.IsChecked = True Then
                jam += txtHaghSazman.Text
            End If
        Catch ex As Exception

        End Try

        Try
            If Ch_AsarBimeKolKeraye.IsChecked = True Then
                jam += txtMablaghBime.Text
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarArzeshafzoodeKolKeraye.IsChecked = True Then
                jam += txtArzeshafzoodeBime.Text
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarBargiriKolKeraye.IsChecked = True Then
                jam += txtHazineBargiri.Text
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarBaskoolKolKeraye.IsChecked = True Then
                jam += txtHazineBaskool.Text
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarAnbardariKolKeraye.IsChecked = True Then
                jam += txtHazineAnbarDari.Text
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarHazineCodeRahgiriKolKeraye.IsChecked = True Then
                jam += txtHazineCodeRahgiri.Text
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarKhadamatPaye.IsChecked = True Then
                jam += txtHazineKhadamatPaye.Text
            End If
        Catch ex As Exception

        End Try


        ' The prepayment is the only term subtracted. For example, base fare 1000, ticked
        ' insurance 200 and ticked prepayment 300 give 900.
        Try
            If Ch_PishKeraye.IsChecked = True Then
                jam -= txtPishKeraye.Text
            End If
        Catch ex As Exception

        End Try
        Try

            jam += txtKerayePaye.Text

        Catch ex As Exception
        End Try
        Try
            jam += txtBimeTakmili.Text
        Catch ex As Exception
        End Try

        Dim compute_meghdarKomisiom
        Try


            ' Any failure in this block, such as no Pishfarz row, leaves the commission out of the
            ' total.
            Dim pishs = (From p In dbEntities.Pishfarz).FirstOrDefault

            If pishs.Ch_komisionexit = True Then
                If barmas = "تومان" Then
                    compute_meghdarKomisiom = txtMeghdarKomisiomKham.Text

                Else

                End If
            Else
                compute_meghdarKomisiom = 0
            End If

            jam += compute_meghdarKomisiom
        Catch ex As Exception

        End Try

        ' Math.Round rounds halves to even, so 2.5 shows as 2 and 3.5 as 4.
        txtJamKol.Text = Math.Round(jam)

    End Sub
    ''' <summary>
    ''' Cancels the input when the last character of the composed text is not a digit, so the box
    ''' never receives it.
    ''' </summary>
    Protected Sub typeNumber(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs)


        Dim index As Integer = e.[Text].Length - 1

        If Not Char.IsDigit(e.[Text], index) Then

            e.Handled = True

        End If

    End Sub
    Public Function isvalidDarsad(ByVal str As String) As Boolean
        Dim i As Integer
        ' A failed parse returns False before the range matters, so "50" passes while "101", "-1"
        ' and "abc" fail.
        Return Int32.TryParse(str, i) And i >= 0 And i <= 100
    End Function

    ''' <summary>
    ''' False, after telling the user, when the bill can't be saved: an empty serial, an empty base
    ''' fare, or for a new bill a number already stored under its serial.
    ''' </summary>
    Private Function SabtMojaz() As Boolean
        If txtSerialBarnamehL.Text = "" Or txtSerialBarnamehR.Text = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("سریال بارنامه خالی است", "توجه !", PersianMessageBox_Mhclass.MsgMhButton.OKOnly, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
            Return False
        End If
        If txtKerayePaye.Text = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("هزینه کرایه پایه خالی است", "", PersianMessageBox_Mhclass.MsgMhButton.OKOnly, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            Return False
        End If
        ' The serial-and-number duplicate check runs only for a new bill, and only when the number
        ' is numeric.
        If mee = "" Then
            If IsNumeric(txtShomareBarnameh.Text) = True Then
                ' The serial is stored as right part, "-", left part. For example, "12" and "345"
                ' give "12-345".
                Dim serialbarma As String = txtSerialBarnamehR.Text & "-" & txtSerialBarnamehL.Text
                ' The number is trimmed before comparison, while the serial is compared exactly as
                ' built.
                Dim countShomareSerial = (From p In dbEntities.Barnameh Where p.ShomareBarnameh = txtShomareBarnameh.Text.Trim And p.SerialBarnameh = serialbarma).Count
                If countShomareSerial > 0 Then
                    Dim result = PersianMessageBox_Mhclass.Show("شماره نوع بارنامه نمی تواند خالی باشد و یا تکراری باشد", "", PersianMessageBox_Mhclass.MsgMhButton.OKOnly, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub btnSaveTemporary_Click(sender As Object, e As RoutedEventArgs)
        If Not SabtMojaz() Then Exit Sub
        Dim persianddate As New MD.PersianDateTime.PersianDateTime(Now)
        Dim tarikhsabt As String = persianddate.ToString("yyyy/MM/dd")
        ' CompareDate receives today's Persian date; its result is matched against TarikhSodoor
        ' below.
        Dim compare_Date As String = CompareDate(tarikhsabt)

        ' This check runs for edits too. It rejects a number that another bill already finally
        ' saved on today's Persian date, which is formatted yyyy/MM/dd before CompareDate.
        Dim id As Long = 0
        ' When editing an existing bill that is not a copy, its own ID is excluded so it does not
        ' clash with itself. New bills and copies use 0.
        If mee <> "" And Not CBool(copystatus) Then id = CLng(mee)
        Dim countnahaee = (From p In dbEntities.Barnameh Where p.TarikhSodoor = compare_Date And p.ShomareBarnameh = txtShomareBarnameh.Text And p.SabtNahai = True And p.ID <> id).Count
        If countnahaee > 0 Then
            Dim result = PersianMessageBox_Mhclass.Show("شماره بارنامه تکراری است", "", PersianMessageBox_Mhclass.MsgMhButton.OKOnly, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)

            txtShomareBarnameh.Focus()
            Exit Sub
        End If
        Dim persianDateTools As New Arash.PersianDate(Now)

        ' The issue date and time boxes are set before the save starts, so the save sees them.
        txtTarikhSodoor.Text = persianDateTools.ToString

        txtsaat.Text = DateTime.Now.ToString("t")
        txtloading.Text = "در حال ثبت کردن اطلاعات توافقنامه لطفا صبر کنید ..."
        ' The busy indicator, disabled button and wait cursor keep the user from saving twice
        ' while the task is pending.
        busyIndicator.IsBusy = True
        btnSaveTemporary.Content = "!لطفا صبر کنید.."
        btnSaveTemporary.IsEnabled = False

        Mouse.OverrideCursor = Cursors.Wait

        ' The background task only sleeps; the work happens in the continuation.
        Dim saveTask As Task = Task.Factory.StartNew(Sub()
                                                         Try

                                                             Thread.Sleep(2000)

                                                         Catch ex As Exception

                                                         End Try

                                                     End Sub).ContinueWith(Sub(t)
                                                                               ' The continuation is scheduled on the UI context
                                                                               ' captured in this click handler, so
                                                                               ' SaveTemporaryAsync may touch controls. With the
                                                                               ' default options it runs even if the first task
                                                                               ' faulted.
                                                                               SaveTemporaryAsync()
                                                                           End Sub, TaskScheduler.FromCurrentSynchronizationContext())

    End Sub
End Class
