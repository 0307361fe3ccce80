' Three button handlers on this form send the tracking code typed in txtcoderahgiri to
' SazmanHavale to fetch bijak details, read the current state, or cancel the havale. Each handler
' sets busyIndicator while it awaits a Tuple, then treats a non-empty Item2 as error text: it
' shows the errors, calls SazmanHavale.Abort and ends. The state and cancel handlers then write
' the result back to an El_Havale row through the shared db context and call SaveChanges.
Imports System.Windows
Imports MhclassLib
Imports System.Data.Entity
Imports System.Data.Entity.Validation
Imports System.Data.SqlClient


Partial Class Barnameh_Havale

    Async Sub btngetinfobijak_Click(sender As Object, e As RoutedEventArgs) Handles btngetinfobijak.Click
        Dim coderahgiri As String
        ' Any exception while reading the code is reported as an invalid tracking code, and the
        ' handler ends.
        Try
            coderahgiri = txtcoderahgiri.Text.Trim
            ' A code equal to this literal is refused here, before any confirmation prompt or
            ' remote call.
            If coderahgiri = "بدون شماره" Then
                PersianMessageBox_Mhclass.Show("حواله بدون کدرهگیری را نمیتوان از آن اطلاعات بیجک را دریافت کرد", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("کدرهگیری حواله معتبر نیست!!!", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End Try
        Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("شما قصد دریافت اطلاعات بیجک حواله با کد رهگیری " & coderahgiri.ToString() & " را دارید" & vbCrLf & "آیا قصد ادامه عملیات را دارید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
        ' Only a Yes answer starts the remote call; No skips straight to the layout update.
        If result = MessageBoxResult.Yes Then

            ' The busy state is cleared as soon as the await returns, before Item2 is checked, so
            ' it is off on both the error path and the success path.
            busyIndicator.IsBusy = True

            Dim infobijak As Tuple(Of HavaleSazman.BijakInfoCnt2, String) = Await SazmanHavale.HavaleBijak(coderahgiri)
            Dim bijakinfo As Tuple(Of HavaleSazman.BijakInfoCnt2, String) = infobijak
            busyIndicator.IsBusy = False
            If bijakinfo.Item2 <> "" Then
                PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & bijakinfo.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                SazmanHavale.Abort()
                Me.busyIndicator.IsBusy = False
                Exit Sub
            End If
            ' Details are shown only when the returned bijak code is non-empty; an empty code with
            ' no error text shows nothing at all.
            If bijakinfo.Item1.CodeBijak <> "" Then
                Dim info As String = ""
                ' Builds one "label : value" line per field, each ending in vbCrLf, so the message
                ' box lists the fields one below another.
                info = info & "کد بیجک : " & bijakinfo.Item1.CodeBijak & vbCrLf &
                                    "نوع بیجک : " & bijakinfo.Item1.BijakType & vbCrLf &
                                    "کد سند : " & bijakinfo.Item1.CodeSanad & vbCrLf &
                                    "تاریخ سند : " & bijakinfo.Item1.TarikhSanad & vbCrLf &
                                    "کد واحد شمارش : " & bijakinfo.Item1.CodeVahedeShomaresh & vbCrLf &
                                    "واحد شمارش : " & bijakinfo.Item1.VahedeShomaresh & vbCrLf &
                                    "شرح کالا : " & bijakinfo.Item1.SharheKala & vbCrLf &
                                    "کد کالا : " & bijakinfo.Item1.CodeKala & vbCrLf &
                                    "تعداد : " & bijakinfo.Item1.Tedad & vbCrLf &
                                    "وزن خالص : " & bijakinfo.Item1.VazneKhales & vbCrLf &
                                    "وزن ناخالص : " & bijakinfo.Item1.VazneNaKhales & vbCrLf &
                                    "وزن مخصوص : " & bijakinfo.Item1.VazneMakhsoos & vbCrLf &
                                    "مقدار طبیعی لیتر : " & bijakinfo.Item1.MeghdareTabieiLitr & vbCrLf &
                                    "شماره کانتینر : " & bijakinfo.Item1.ShomareKantinar & vbCrLf &
                                    "اندازه کانتینر : " & bijakinfo.Item1.AndazeKantiner & vbCrLf
                PersianMessageBox_Mhclass.Show(info, "اطلاعات بیجک", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Information)


            End If
        End If
        Me.UpdateLayout()
    End Sub

    ''' <summary>
    ''' This handler has no confirmation prompt and no input check; the trimmed text goes straight
    ''' to the service.
    ''' </summary>
    Async Sub btngetcurentstate_Click(sender As Object, e As RoutedEventArgs) Handles btngetcurentstate.Click
        busyIndicator.IsBusy = True

        Dim curentstate As Tuple(Of String, String) = Await SazmanHavale.HavaleCurrentState(txtcoderahgiri.Text.Trim)
        Dim rslt As Tuple(Of String, String) = curentstate
        busyIndicator.IsBusy = False
        Dim state As String = ""
        If rslt.Item2 <> "" Then
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & rslt.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            SazmanHavale.Abort()
            Me.busyIndicator.IsBusy = False
            Exit Sub
        End If


        ' The text box is filled first, and the database update below reads its value from the
        ' text box rather than from rslt.
        txtvaziatjari.Text = rslt.Item1.ToString()
        ''update fieldvaziet Jari
        If idhavale <> 0 Then
            ' When idhavale is non-zero the row is found by its ID; otherwise it is found by
            ' tracking code inside a Try. In that second branch any failure is swallowed,
            ' including no matching row, where FirstOrDefault returns Nothing and the assignment
            ' throws. The state stays on screen but nothing is saved.
            Dim updaterow = db.El_Havale.Select(Function(x) x).Where(Function(X) X.ID = idhavale).FirstOrDefault
            updaterow.FieldVaziatJari = txtvaziatjari.Text
            db.SaveChanges()
        Else
            Try
                Dim updaterow = db.El_Havale.Select(Function(x) x).Where(Function(X) X.FieldCodeRahgiriHavale = Trim(txtcoderahgiri.Text)).FirstOrDefault
                updaterow.FieldVaziatJari = txtvaziatjari.Text
                db.SaveChanges()
            Catch ex As Exception

            End Try

        End If
        Me.UpdateLayout()
    End Sub

    Async Sub btnebtal_Click(sender As Object, e As RoutedEventArgs) Handles btnebtal.Click
        ' Needs non-empty numeric text, so "12a" or "" goes to the invalid-number message without
        ' a prompt.
        If txtcoderahgiri.Text <> "" And IsNumeric(txtcoderahgiri.Text) Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("شما قصد ابطال حواله با کد رهگیری " & txtcoderahgiri.Text.ToString() & " را دارید" & vbCrLf & "آیا قصد ادامه عملیات ابطال را دارید؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
            If result = MessageBoxResult.Yes Then

                busyIndicator.IsBusy = True
                ' The raw, untrimmed text is sent to the service, while the database lookup below
                ' compares against the trimmed text.
                Dim result2 As Tuple(Of String, String) = Await SazmanHavale.EbtalHavale(txtcoderahgiri.Text)
                Dim rslt As Tuple(Of String, String) = result2
                busyIndicator.IsBusy = False
                If rslt.Item2 <> "" Then
                    PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & rslt.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    SazmanHavale.Abort()
                    Me.busyIndicator.IsBusy = False
                    Exit Sub
                End If

                ' A non-empty Item1 is the service's reply. The matching row is marked
                ' EbtalSazman, and any lookup or save failure is ignored, so the reply is shown
                ' either way.
                If rslt.Item1 <> "" Then
                    'update fieldvaziet ebtal
                    Try
                        Dim updaterow = db.El_Havale.Where(Function(x) x.FieldCodeRahgiriHavale = txtcoderahgiri.Text.Trim()).Select(Function(x) x).FirstOrDefault
                        updaterow.EbtalSazman = True
                        db.SaveChanges()
                    Catch ex As Exception
                    End Try
                    PersianMessageBox_Mhclass.Show(rslt.Item1.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Information)

                End If
            End If
        Else
            PersianMessageBox_Mhclass.Show("شماره حواله نامعتبر است", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
    End Sub

End Class
