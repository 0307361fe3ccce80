' A WPF window registers a goods transfer slip with a remote service, keeps a local copy through
' Entity Framework, and then uses the slip's tracking code to fetch its waybill data, refresh its
' current status or cancel it. Each remote call goes through SazmanHavale and returns a tuple
' whose Item2 holds error text, and busyIndicator is shown while the call runs. A successful
' insert writes the tracking code into txtcoderahgiri, and the waybill, status and cancel handlers
' all read that box, whether an insert filled it or it was typed in. The context db and the shared
' idhavale tie the saved row to later status updates.
Imports Stimulsoft.Report
Imports System.Drawing.Printing
Imports System.Data.Entity
Imports Stimulsoft.Report.Components
Imports System.Data.Entity.Validation
Imports System.Windows
Imports System.Windows.Forms
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Stimulsoft.Base.IO
Imports MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon
Imports System.Data.SqlClient

Partial Public Class Barnameh_Havale
    Inherits Window
    ''' <summary>
    ''' One context lives as long as the window, so the insert, status and cancel handlers all save
    ''' through it, and the rows it has loaded or added stay tracked between clicks.
    ''' </summary>
    Dim db As New EN_QuateZa
    ''' <summary>
    ''' Being Shared, the value outlives the window and is seen by every instance. It stays 0 until
    ''' an insert succeeds in this process, and the status check only matches by key when it is
    ''' non-zero.
    ''' </summary>
    Public Shared idhavale As Integer = 0

   Private Sub btnok_Click(sender As Object, e As RoutedEventArgs)

        ' DoAssync is an Async Sub, so the click handler returns once DoAssync reaches its first
        ' Await, and there is no task to wait on.
        Me.DoAssync()

    End Sub
    Private Async Sub DoAssync()

        btnClose.Focus()

        ' Only the fields the service needs are sent. The city codes come from the Tag of the city
        ' boxes, not from their text.
        Dim Mahdoodiat = New SazmanHavale.str_Havale With {
            .AnyType = NoveMabda.SelectedValue,
            .AnbCode = txtCodeAnbarSend.Text,
            .KarteHooshmandRanandeh = txtHooshmandDriver1.Text,
            .KartHooshmandNavgan = txtHooshmandVasile.Text,
            .BargirPlateSerial = txtSerialVasile.Text,
            .BargirPlateNo = txtPelakVasile.Text,
            .ShomareSanad = txtShomareBarnameh.Text,
            .TarikheSanad = txtTarikh.Text,
            .ShomareMelliFerestandeh = txtCodeMelliSend.Text,
            .NameFerestandeh = txtNameSend.Text,
            .FamileFerestandeh = txtFamilySend.Text,
            .ShomareMelliGirandeh = txtCodeMelliGirande.Text,
            .NameGirandeh = txtNameGirande.Text,
            .FamileGirandeh = txtFamilyGirande.Text,
            .CodeMaghsad = txtCityGirande.Tag,
            .CodePostiMaghsad = txtCodePostiGirande.Text,
            .AdreseMaghsad = txtAddressGirande.Text,
            .CodeMabdaa = txtCitySend.Tag,
            .AnbCodeReceive = txtCodeAnbarGirande.Text,
            .HavaleBargashti = IIf(ch_return.IsChecked, True, False),
            .DriverPassword = txtPasswordDriver.Text,
            .NavganPassword = txtPasswordnavgan.Text
            }

        busyIndicator.IsBusy = True
        Dim Natijeh = Await SazmanHavale.HavaleInsert(Mahdoodiat)
        busyIndicator.IsBusy = False

        ' Item3 is written before the error check, so on failure the box keeps it. On success,
        ' Item1 overwrites it at the next step.
        If Natijeh.Item3 <> "" Then
            txtcoderahgiri.Text = Natijeh.Item3.ToString
            btnClose.Focus()

        End If

        ' On the error path nothing is stored locally and the form is left as filled, so the user
        ' can correct it and submit again.
        If Natijeh.Item2 <> "" Then
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natijeh.Item2)
            SazmanHavale.Abort()
            busyIndicator.IsBusy = False
            Exit Sub
        Else

            txtcoderahgiri.Text = Natijeh.Item1.ToString
            btnClose.Focus()

            Try
                ' The local row holds more than was sent, such as driver name, mobile, vehicle
                ' names and time. It also stores the tracking code just put in the box, the
                ' current status text, an empty waybill field and a not-cancelled flag.
                ' Convert.ToInt32 turns a Nothing value or Tag into 0, but non-numeric text throws
                ' and lands in the general catch.
                Dim elh As New El_Havale With {
                    .AnyType = Convert.ToInt32(NoveMabda.SelectedValue),
                    .AnbCode = txtCodeAnbarSend.Text,
                    .KarteHooshmandRanandeh = txtHooshmandDriver1.Text,
                    .NameRanande = txtNameDriver1.Text,
                    .FamilyRanande = txtFamilyDriver1.Text,
                    .MobileRanande = txtMobileDriver1.Text,
                    .KartHooshmandNavgan = txtHooshmandVasile.Text,
                    .CityNavgan = txtCityPelakBargir.Text,
                    .NameVasile = txtNamevasile.Text,
                    .NameBargir = txtNameBargir.Text,
                    .BargirPlateSerial = txtSerialVasile.Text,
                    .BargirPlateNo = txtPelakVasile.Text,
                    .ShomareSanad = txtShomareBarnameh.Text,
                    .TarikheSanad = txtTarikh.Text,
                    .Saat = txtsaat.Text,
                    .ShomareMelliFerestandeh = txtCodeMelliSend.Text,
                    .NameFerestandeh = txtNameSend.Text,
                    .FamileFerestandeh = txtFamilySend.Text,
                    .CityFerestandeh = txtCitySend.Text,
                    .CodePostiFerestandeh = txtCodePostiSend.Text,
                    .ShomareMelliGirandeh = txtCodeMelliGirande.Text,
                    .NameGirandeh = txtNameGirande.Text,
                    .FamileGirandeh = txtFamilyGirande.Text,
                    .CityGirandeh = txtCityGirande.Text,
                    .CodeAnbarGirandeh = txtCodeAnbarGirande.Text,
                    .CodeMaghsad = Convert.ToInt32(txtCityGirande.Tag),
                    .CodePostiMaghsad = txtCodePostiGirande.Text,
                    .AdreseMaghsad = txtAddressGirande.Text,
                    .CodeMabdaa = Convert.ToInt32(txtCitySend.Tag),
                    .FieldCodeRahgiriHavale = txtcoderahgiri.Text,
                    .FieldVaziatJari = txtvaziatjari.Text,
                    .FieldBijak = "",
                    .EbtalSazman = False,
                    .HavaleBargashti = IIf(ch_return.IsChecked, True, False),
                    .DriverPassword = txtPasswordDriver.Text,
                    .NavganPassword = txtPasswordnavgan.Text,
                    .govahinameDriver = txtShomareGavahinameDriver1.Text,
                    .addressmabda = txtAddressSend.Text
                    }

                db.El_Havale.Add(elh)

                db.SaveChanges()
                ' The key is kept so the status check can later find this exact row without
                ' relying on the tracking code alone.
                Barnameh_Havale.idhavale = elh.ID

            Catch ex As DbEntityValidationException
                ' For validation failures, each failing property is reported in
                ' its own message box.
                For Each x In ex.EntityValidationErrors

                    For Each y In x.ValidationErrors
                        MsgBox(y.PropertyName & " " & y.ErrorMessage)

                    Next
                Next
            Catch ex As Exception
                ' By this point the service has already accepted the slip, so its tracking code
                ' stays in the box even though the local save failed.
                PersianMessageBox_Mhclass.Show(ex.Message)
            End Try

            btnClose.Focus()
        End If

    End Sub
    Private Sub btnprint_Click(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Async Sub btnbijak_Click(sender As Object, e As RoutedEventArgs)


        Dim Moghadar As String

        Try

            Moghadar = txtcoderahgiri.Text.Trim

            ' A fixed placeholder text in the box means no real code was issued, so nothing is
            ' sent to the service.
            If Moghadar = "بدون شماره" Then
                PersianMessageBox_Mhclass.Show("حواله بدون کدرهگیری را نمیتوان از آن اطلاعات بیجک را دریافت کرد")
                Exit Sub
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("کدرهگیری حواله معتبر نیست!!!")
            Exit Sub
        End Try

        ' Any answer other than Yes skips the service call and goes straight to the layout
        ' refresh.
        Dim res = PersianMessageBox_Mhclass.Show("شما قصد دریافت اطلاعات بیجک حواله با کد رهگیری " & Moghadar.ToString & " را دارید" & vbCrLf & "آیا قصد ادامه عملیات را دارید؟", "", MsgMhButton.YesNo, MsgMhIcon.Question)

        If res = Windows.MessageBoxResult.Yes Then

            busyIndicator.IsBusy = True

            Dim Natijeh = Await SazmanHavale.HavaleBijak(Moghadar)

            busyIndicator.IsBusy = False

            ' As in the insert, an error text in Item2 ends the handler before any result is read.
            If Natijeh.Item2 <> "" Then
                PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natijeh.Item2)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            Else

                ' When the service returns no waybill code, nothing is shown and the handler ends
                ' quietly.
                If Natijeh.Item1.CodeBijak <> "" Then

                    Dim shortmessage As String = ""

                    ' Each field becomes one "label : value" line, and the text ends with a
                    ' trailing line break.
                    shortmessage = shortmessage & "کد بیجک : " & Natijeh.Item1.CodeBijak &
                        vbCrLf & "نوع بیجک : " & Natijeh.Item1.BijakType &
                        vbCrLf & "کد سند : " & Natijeh.Item1.CodeSanad &
                        vbCrLf & "تاریخ سند : " & Natijeh.Item1.TarikhSanad &
                        vbCrLf & "کد واحد شمارش : " & Natijeh.Item1.CodeVahedeShomaresh &
                        vbCrLf & "واحد شمارش : " & Natijeh.Item1.VahedeShomaresh &
                        vbCrLf & "شرح کالا : " & Natijeh.Item1.SharheKala &
                        vbCrLf & "کد کالا : " & Natijeh.Item1.CodeKala &
                        vbCrLf & "تعداد : " & Natijeh.Item1.Tedad &
                        vbCrLf & "وزن خالص : " & Natijeh.Item1.VazneKhales &
                        vbCrLf & "وزن ناخالص : " & Natijeh.Item1.VazneNaKhales &
                        vbCrLf & "وزن مخصوص : " & Natijeh.Item1.VazneMakhsoos &
                        vbCrLf & "مقدار طبیعی لیتر : " & Natijeh.Item1.MeghdareTabieiLitr &
                        vbCrLf & "شماره کانتینر : " & Natijeh.Item1.ShomareKantinar &
                        vbCrLf & "اندازه کانتینر : " & Natijeh.Item1.AndazeKantiner &
                        vbCrLf
                    PersianMessageBox_Mhclass.Show(shortmessage, "اطلاعات بیجک", MsgMhButton.OK, MsgMhIcon.Information)

                End If

            End If
        End If
        ' This runs after a No answer or a finished lookup, but not after any of the early exits
        ' above.
        UpdateLayout()
    End Sub
    Private Async Sub btnbarresi_Click(sender As Object, e As RoutedEventArgs)

        busyIndicator.IsBusy = True

        ' The code is sent trimmed, with no check that it is non-empty or numeric, unlike the
        ' cancel handler.
        Dim Natijeh = Await SazmanHavale.HavaleCurrentState(txtcoderahgiri.Text.Trim)

        busyIndicator.IsBusy = False

        Dim msg_natije As String = ""

        If Natijeh.Item2 <> "" Then
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natijeh.Item2)
            SazmanHavale.Abort()
            busyIndicator.IsBusy = False
            Exit Sub
        Else
            ' The status is written into the box first, because the local row is then updated from
            ' the box's text.
            txtvaziatjari.Text = Natijeh.Item1.ToString

            ' When the entered code belongs to the slip saved in this session, its row is found by
            ' key. Otherwise the row is looked up by the trimmed tracking code.
            If idhavale <> 0 AndAlso db.El_Havale.Any(Function(X) X.ID = Barnameh_Havale.idhavale AndAlso X.FieldCodeRahgiriHavale = Trim(txtcoderahgiri.Text)) Then

                ' The Any check above guarantees a row with this key exists, so FirstOrDefault
                ' returns it here.
                Dim havale = (From x In db.El_Havale
                              Select x).Where(Function(X) X.ID = Barnameh_Havale.idhavale).FirstOrDefault

                havale.FieldVaziatJari = txtvaziatjari.Text
                db.SaveChanges()

            Else


                ' Any exception here, including the one raised when no row has this code, is
                ' caught and ignored. The status is still shown on screen but is not stored.
                Try

                    Dim havale = (From x In db.El_Havale
                                  Select x).Where(Function(X) X.FieldCodeRahgiriHavale = Trim(txtcoderahgiri.Text)).FirstOrDefault

                    havale.FieldVaziatJari = txtvaziatjari.Text
                    db.SaveChanges()

                Catch ex As Exception

                End Try
            End If

        End If

        UpdateLayout()

    End Sub
    Private Async Sub btnbatel_Click(sender As Object, e As RoutedEventArgs)

        ' Both tests must pass: an empty box or text such as "12a" fails IsNumeric and gets the
        ' invalid-number message below.
        If txtcoderahgiri.Text <> "" And IsNumeric(txtcoderahgiri.Text) Then
            Dim res = PersianMessageBox_Mhclass.Show("شما قصد ابطال حواله با کد رهگیری " & txtcoderahgiri.Text.ToString & " را دارید" & vbCrLf & "آیا قصد ادامه عملیات ابطال را دارید؟", "", MsgMhButton.YesNo, MsgMhIcon.Question)

            If res = Windows.MessageBoxResult.Yes Then

                busyIndicator.IsBusy = True

                ' The code is sent as typed, while the local lookup below trims it.
                Dim Natijeh = Await SazmanHavale.EbtalHavale(txtcoderahgiri.Text)

                busyIndicator.IsBusy = False

                If Natijeh.Item2 <> "" Then
                    PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natijeh.Item2)
                    SazmanHavale.Abort()
                    busyIndicator.IsBusy = False
                    Exit Sub
                Else
                    ' An empty Item1 with no error means nothing is marked locally and no message
                    ' is shown.
                    If Natijeh.Item1 <> "" Then

                        Try
                            ' The local row is marked cancelled only after the service confirms
                            ' the cancellation. If no row matches, nothing is stored and the
                            ' service's message is still shown. If the save fails, the message is
                            ' shown with an error.
                            Dim havale = (From x In db.El_Havale
                                          Where x.FieldCodeRahgiriHavale = txtcoderahgiri.Text.Trim
                                          Select x).FirstOrDefault

                            If havale IsNot Nothing Then
                                havale.EbtalSazman = True
                                db.SaveChanges()
                            End If

                        Catch ex As Exception
                            PersianMessageBox_Mhclass.Show(Natijeh.Item1.ToString & vbCrLf & vbCrLf & "مشکلی در مرحله ثبت به وجود آمده است" & vbCrLf & ex.Message, "", MsgMhButton.OK, MsgMhIcon.Error)
                            Exit Sub
                        End Try

                        ' The service's confirmation is shown whether or not a local row was found
                        ' and marked.
                        PersianMessageBox_Mhclass.Show(Natijeh.Item1.ToString, "", MsgMhButton.OK, MsgMhIcon.Information)

                    End If
                End If
            End If
        Else
            ' Reached only when the code is empty or not numeric. No service call is made.
            PersianMessageBox_Mhclass.Show("شماره حواله نامعتبر است")
            Exit Sub
        End If

    End Sub
End Class
