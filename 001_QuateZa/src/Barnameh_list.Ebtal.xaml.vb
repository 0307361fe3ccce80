' Cancels a bill (Barnameh) on the Sazman server, records the outcome in the local database, and
' then sends the bill's data to the insurer through Bime.Save. The countdown tick and the cancel
' button both call ebtalkon with the same mycode_, My_id, mymoeadi and _sodoorbarnameh fields, so
' both paths run one sequence. ebtalkon stops the timer before the server call and sets
' EbtalSystem and EbtalSazman on the matching db.Barnameh row according to the reply. It then
' builds a Str_Bime record, and finally refreshes the list through BtnFilter_Click and calls
' Sazman.Abort.
Imports System.Windows
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

Partial Public Class Barnameh_list

#Region "Function"
    ''' <summary>
    ''' The cancellation flags go on the row matching ShomareBarnameh = code and SerialBarnameh =
    ''' serial, but the insurance tracking code goes on the row whose ID = id; barnamehRow and its
    ''' Barnameh_Kala child supply the insurance fields.
    ''' </summary>
    Private Async Function ebtalkon(code As String, serial As String, id As String, barnamehRow As Barnameh) As Task
        busyIndicator.IsBusy = True
        ' Stopping the timer first means no further tick can reach "0" and start a second
        ' cancellation while this one awaits the server.
        timer.Stop()
        counter.Visibility = Visibility.Hidden
        lblCounter.Content = "20"

        ' Item1 holds a success message, Item2 error text, and Item3 chooses between the two error
        ' branches; the Item2 and Item1 blocks are independent, so a reply carrying both texts
        ' runs both.
        Dim result As Tuple(Of String, String, Boolean) = Await Sazman.EbtalBarnameh(code, serial)

        If result.Item2 <> "" Then
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & result.Item2, "", MsgMhButton.OK, MsgMhIcon.Error)
            ' With Item3 False the user decides whether to mark only EbtalSystem locally, keeping
            ' the server's error text in Ebtaltozih.
            If Not result.Item3 Then
                Dim answer As MessageBoxResult = PersianMessageBox_Mhclass.Show("بارنامه در سرورسازمان باطل نگردید ، آیا فعلا قصد ابطال در سیستم خود را دارید؟ ", "", MsgMhButton.YesNo, MsgMhIcon.Question)
                If answer = MessageBoxResult.Yes Then
                    Dim systemBarnameh = (From x In db.Barnameh
                                          Where x.ShomareBarnameh = code And x.SerialBarnameh = serial
                                          Select x).FirstOrDefault()
                    systemBarnameh.EbtalSystem = True
                    systemBarnameh.Ebtaltozih = result.Item2.ToString()
                    db.SaveChanges()
                    PersianMessageBox_Mhclass.Show("بارنامه با موفقیت در سیستم ابطال شد", "", MsgMhButton.OK, MsgMhIcon.Information)
                ElseIf answer = MessageBoxResult.No Then
                    ' Answering No returns before the insurance step and the list refresh, so t,
                    ' BtnFilter_Click and Sazman.Abort are not reached.
                    busyIndicator.IsBusy = False
                    Exit Function
                End If
            Else
                ' Item3 True with errors is handled as a bill already cancelled on the server, so
                ' both EbtalSystem and EbtalSazman are set.
                PersianMessageBox_Mhclass.Show("بارنامه قبلا در سازمان باطل گردیده است", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Dim cancelledBarnameh = (From x In db.Barnameh
                                         Where x.ShomareBarnameh = code And x.SerialBarnameh = serial
                                         Select x).FirstOrDefault()
                cancelledBarnameh.EbtalSystem = True
                cancelledBarnameh.EbtalSazman = True
                cancelledBarnameh.Ebtaltozih = result.Item2.ToString()
                db.SaveChanges()
            End If
        End If

        If result.Item1 <> "" Then
            ' A failed save is caught and reported, and the server's success message is still
            ' shown after it.
            Try
                Dim sazmanBarnameh = (From x In db.Barnameh
                                      Where x.ShomareBarnameh = code And x.SerialBarnameh = serial
                                      Select x).FirstOrDefault()
                sazmanBarnameh.EbtalSazman = True
                sazmanBarnameh.EbtalSystem = True
                sazmanBarnameh.Ebtaltozih = "بارنامه در سازمان و سیستم باطل شد"
                ' In VB a Nothing string compares equal to "", so the first test already covers
                ' Nothing; Trim adds whitespace-only values, e.g. "   " becomes
                ' "Directly-Destroy".
                If sazmanBarnameh.CodeRahgiriBarnameh = "" OrElse IsNothing(sazmanBarnameh.CodeRahgiriBarnameh) OrElse sazmanBarnameh.CodeRahgiriBarnameh.Trim() = "" Then
                    sazmanBarnameh.CodeRahgiriBarnameh = "Directly-Destroy"
                End If
                db.SaveChanges()
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show("بارنامه در سازمان با موفقیت ابطال شد ، اما به دلایل مشکلات ذخیره سازی در بانک اطللاعاتی وضعیت ابطالی در بانک ذخیره نشد", "", MsgMhButton.OK, MsgMhIcon.Error)
            End Try
            PersianMessageBox_Mhclass.Show(result.Item1.ToString(), "", MsgMhButton.OK, MsgMhIcon.Information)
        End If

        Try
            ' The bill's first kala and that kala's receiver with the highest ID supply goods,
            ' packing and destination fields; any exception in this block outside the inner tries
            ' falls to the outer catch.
            Dim kala = db.Barnameh_Kala.Where(Function(x) x.ParentID = barnamehRow.ID).FirstOrDefault()
            Dim girande = db.Barnameh_Girande.Where(Function(x) x.ParentID = kala.ID).OrderByDescending(Function(x) x.ID).FirstOrDefault()
            Dim bimeInfo As New Bime.Str_Bime
            ' With no active TarifBime row the error is shown and ShGharardad stays unset, yet the
            ' record is still built and sent.
            Try
                Dim tarif = db.TarifBime.Where(Function(x) x.Vaziat = True).FirstOrDefault()
                bimeInfo.ShGharardad = tarif.ShomareGharardad.ToString()
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show("شماره قرارداد بیمه معتبر نیست!!!", "", MsgMhButton.OK, MsgMhIcon.Error)
            End Try
            Dim company = (From x In db.CompanyInf Select x).FirstOrDefault()
            bimeInfo.CodeDaftar = company.SazmanCode.ToString()
            bimeInfo.SerialBarnameh = barnamehRow.SerialBarnameh
            bimeInfo.ShomareBarnameh = barnamehRow.ShomareBarnameh
            bimeInfo.TarikhSodoor = barnamehRow.TarikhSodoor
            ' Keeps the first five characters, e.g. "14:35:20" gives "14:35"; a shorter saat
            ' throws and lands in the outer catch.
            bimeInfo.Saat = barnamehRow.saat.Substring(0, 5)
            bimeInfo.NoveMahmoole = kala.KalaAsli
            bimeInfo.VasileHaml = barnamehRow.NameVasileKarkhane
            bimeInfo.NoveBasteBandi = kala.NameBasteBandi
            bimeInfo.CitySend = barnamehRow.CitySend
            bimeInfo.CityGirandeh = girande.City
            bimeInfo.ShomarePelak = barnamehRow.PelakVasile
            bimeInfo.SerialPelak = barnamehRow.SerialVasile
            bimeInfo.CityPelak = barnamehRow.CityPelakVasile
            bimeInfo.ArzeshMahmoole = CStr(barnamehRow.JamArzeshKala)
            bimeInfo.KerayeBar = CStr(barnamehRow.KerayePaye)
            bimeInfo.HaghBimeDaryafti = CStr(barnamehRow.MablaghBime)
            bimeInfo.NameDriver = barnamehRow.NameDriver1
            bimeInfo.OperatorBarnameh = barnamehRow.NameOperator
            bimeInfo.CodeEbtal = "1"
            bimeInfo.Key = CStr(barnamehRow.ID)
            bimeInfo.SenderNAme = barnamehRow.NameSend
            bimeInfo.SenderAddress = barnamehRow.AddressSend
            bimeInfo.ReciveName = girande.Name
            bimeInfo.ReciveAddress = girande.Address

            Try
                ' An exception from the insurer call is shown as an error. The tracking code is stored
                ' only when both Item1 and Item3 are non-empty.
                Dim bimeResult As Tuple(Of String, String, String) = Await Bime.Save(bimeInfo)
                If bimeResult.Item2 <> "" Then
                    PersianMessageBox_Mhclass.Show("خطاهای زیر برای بیمه رخ داده است" & vbCrLf & vbCrLf & bimeResult.Item2, "", MsgMhButton.OK, MsgMhIcon.Error)
                End If
                If bimeResult.Item1 <> "" Then
                    PersianMessageBox_Mhclass.Show(bimeResult.Item1, "", MsgMhButton.OK, MsgMhIcon.Information)
                    Dim bimeBarnameh = (From x In db.Barnameh
                                        Where x.ID = id
                                        Select x).FirstOrDefault()
                    If bimeResult.Item3 <> "" Then
                        bimeBarnameh.CodeRahgiriBime = bimeResult.Item3.ToString()
                        db.SaveChanges()
                    End If
                End If
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show("خطاهای زیر برای بیمه رخ داده است" & vbCrLf & vbCrLf & ex.Message, "", MsgMhButton.OK, MsgMhIcon.Error)
            End Try
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطا در ارسال پارامتر های بارنامه به بیمه در سیستم", "", MsgMhButton.OK, MsgMhIcon.Error)
        End Try

        ' t is cleared, the list is reloaded through BtnFilter_Click with no sender or event args,
        ' then Sazman.Abort runs and the busy indicator is released.
        t = Nothing
        BtnFilter_Click(Nothing, Nothing)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Function

    Private Async Sub timer_Tick()
        ' Each tick parses the label and writes back one less, so from "20" it takes twenty ticks
        ' before the text equals "0".
        lblCounter.Content = (CInt(lblCounter.Content) - 1).ToString()
        If lblCounter.Content = "0" Then
            Await ebtalkon(mycode_, My_id, CStr(mymoeadi), _sodoorbarnameh)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Starts the cancellation at once with the same arguments the countdown would pass.
    ''' </summary>
    Private Async Sub btnEbtal_Click(sender As Object, e As RoutedEventArgs)
        Await ebtalkon(mycode_, My_id, CStr(mymoeadi), _sodoorbarnameh)
    End Sub
End Class
