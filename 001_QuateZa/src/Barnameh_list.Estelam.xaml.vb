Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.ServiceModel
Imports System.Data.Entity
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Data.SqlClient
Imports System.Dynamic
Imports QuateZa.Barnameh_Girande

Partial Public Class Barnameh_list
    Inherits Window

    ''' <summary>
    ''' Handles key presses on the grid. Ctrl+K and Ctrl+G open the goods or recipients panel for
    ''' the selected row. Left Alt with right Ctrl plus Backspace, End, V or C runs admin actions,
    ''' each gated by a time-based number. Every branch relies on the single-row lookup made first,
    ''' so any failure lands in the one catch.
    ''' </summary>
    Private Async Sub shortcut(sender As Object, e As KeyEventArgs)
        ' And binds tighter than Or, so this reads as (K or G with either Ctrl) or (Backspace,
        ' End, V or C with left Alt and right Ctrl), matching the branch conditions below; only
        ' the catch uses it.
        Dim isShortcut = (e.Key = Key.K Or e.Key = Key.G) And (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) Or (e.Key = Key.Back Or e.Key = Key.[End] Or e.Key = Key.V Or e.Key = Key.C) And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl)
        Try
            Dim item As Sp_BarnameListKol_Result = datagrid.SelectedItem
            ' The list row carries only IDs. The single-row procedure supplies the number, serial,
            ' tracking code and identity fields that the branches read.
            Dim a As Sp_BarnameListKol_Single_Result = db.Sp_BarnameListKol_Single(item.barnamehID, item.KalaID, item.GirandeID).FirstOrDefault

            If e.Key = Key.K And (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) Then
                SelectKala.Visibility = Windows.Visibility.Visible
                lblSubject_Copy.Content = "لیست کالاها ، اعمال وزن نهایی"
                lbltozih.Visibility = Windows.Visibility.Visible
                GridkalaSelect.Visibility = Windows.Visibility.Visible
                GridGirandeSelect.Visibility = Windows.Visibility.Hidden

                _parentID = a.barnamehID
                ' Goods rows link to their waybill through ParentID, so this lists every goods row
                ' of the waybill.
                GridkalaSelect.ItemsSource = db.Barnameh_Kala.Where(Function(x) x.ParentID = a.barnamehID).ToList

                Dim sl As Barnameh = db.Barnameh.Where(Function(x) x.ID = a.barnamehID).FirstOrDefault
                lblBarnameh.Content = "شماره بارنامه : " & sl.ShomareBarnameh & " - سریال بارنامه : " & sl.SerialBarnameh & " - شماره پلاک وسیله : " & sl.PelakVasile & " - سریال پلاک :" & sl.SerialVasile & " - محل شماره گذاری پلاک : " & sl.CityPelakVasile & " - نام راننده : " & sl.NameDriver1 & " " & sl.FamilyDriver1


            End If

            If e.Key = Key.G And (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) Then
                Dim sl As Barnameh = db.Barnameh.Where(Function(x) x.ID = a.barnamehID).FirstOrDefault
                lblBarnameh.Content = "شماره بارنامه : " & sl.ShomareBarnameh & " - سریال بارنامه : " & sl.SerialBarnameh & " - شماره پلاک وسیله : " & sl.PelakVasile & " - سریال پلاک :" & sl.SerialVasile & " - محل شماره گذاری پلاک : " & sl.CityPelakVasile & " - نام راننده : " & sl.NameDriver1 & " " & sl.FamilyDriver1

                lbltozih.Visibility = Windows.Visibility.Hidden
                SelectKala.Visibility = Windows.Visibility.Visible
                lblSubject_Copy.Content = "لیست گیرنده های بارنامه"

                GridkalaSelect.Visibility = Windows.Visibility.Hidden
                GridGirandeSelect.Visibility = Windows.Visibility.Visible

                ' Recipients here hang off the selected row's goods row (ParentID = KalaID), so
                ' only that goods row's recipients are listed, not those of every goods row. "Or
                ' False" changes nothing.
                GridGirandeSelect.ItemsSource = db.Barnameh_Girande.Where(Function(x) x.ParentID = a.KalaID Or False).ToList

            End If


            If e.Key = Key.Back And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then
                Dim i As New DialogInput
                Dim pass As String = ""
                Dim h, m, c As Integer

                h = Convert.ToInt32(Date.Now.ToString("HH"))
                m = Convert.ToInt32(Date.Now.ToString("mm"))
                ' The expected number is twice the sum of the current hour and minute: at 14:35,
                ' (14 + 35) * 2 = 98. It is fixed before the dialog opens, so the check uses the
                ' time shown in the prompt even if the minute rolls over while typing.
                c = (h + m) * 2

                ' The prompt shows hour and minute unpadded, for example 9:5 at 09:05.
                i.ShowDialog("ساعت ارسال : " & h & ":" & m, ":)", "تایید", "بازگشت", "PasswordNumber", pass)


                If pass <> "" Then
                    ' Converting the typed text to Integer throws on non-numeric input. That ends
                    ' in the catch, which shows the error because this is a shortcut.
                    Dim pas As Integer = pass
                    If c = pas Then
                        ' The waybill row is deleted and saved on its own. The goods and
                        ' recipients are removed by a second SaveChanges, so if that save fails
                        ' they remain without their waybill.
                        db.Barnameh.Remove(db.Barnameh.Where(Function(x) x.ID = a.barnamehID).FirstOrDefault)
                        db.SaveChanges()
                        db.Barnameh_Kala.RemoveRange(db.Barnameh_Kala.Where(Function(x) x.ParentID = a.barnamehID))


                        ' Recipients are matched by BarnamehID here, while the Ctrl+G panel
                        ' matches them by the goods row's ParentID.
                        db.Barnameh_Girande.RemoveRange(db.Barnameh_Girande.Where(Function(x) x.BarnamehID = a.barnamehID))
                        db.SaveChanges()

                        MhclassLib.PersianMessageBox_Mhclass.Show("عملیات با موفقیت انجام شد :)", "")
                        t = Nothing
                        BtnFilter_Click(Nothing, Nothing)
                    Else
                        MhclassLib.PersianMessageBox_Mhclass.Show("کدینگ نامعتبر است", "", MsgMhButton.Ok, MsgMhIcon.Error)
                        Exit Sub
                    End If
                Else
                End If


            End If

            If e.Key = Key.[End] And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then
                Dim i As New DialogInput
                Dim pass As String = ""
                Dim h, m, c As Integer

                h = Convert.ToInt32(Date.Now.ToString("HH"))
                m = Convert.ToInt32(Date.Now.ToString("mm"))
                c = (h + m) * 2

                i.ShowDialog("ساعت ارسال : " & h & ":" & m, ":)", "تایید", "بازگشت", "PasswordNumber", pass)


                If pass <> "" Then
                    Dim pas As Integer = pass
                    If c = pas Then
                        Dim bar As Barnameh = db.Barnameh.Where(Function(x) x.ID = a.barnamehID).FirstOrDefault

                        ' Clears both cancellation flags and the note, undoing what ebtalkon sets.
                        ' CodeRahgiriBarnameh, which ebtalkon may have set to "Directly-Destroy",
                        ' is left as it is.
                        bar.EbtalSazman = False
                        bar.EbtalSystem = False
                        bar.Ebtaltozih = ""
                        db.SaveChanges()

                        MhclassLib.PersianMessageBox_Mhclass.Show("بارنامه با موفقیت از حالت ابطال سازمان و سیستم درآمد. :)", "")
                        t = Nothing
                        BtnFilter_Click(Nothing, Nothing)
                    Else
                        MhclassLib.PersianMessageBox_Mhclass.Show("کدینگ نامعتبر است", "", MsgMhButton.Ok, MsgMhIcon.Error)
                        Exit Sub
                    End If
                Else
                End If


            End If

            If e.Key = Key.V And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then
                Dim i As New DialogInput
                Dim pass As String = ""
                Dim h, m, c As Integer

                h = Convert.ToInt32(Date.Now.ToString("HH"))
                m = Convert.ToInt32(Date.Now.ToString("mm"))
                c = (h + m) * 2

                i.ShowDialog("ساعت ارسال : " & h & ":" & m, ":)", "تایید", "بازگشت", "PasswordNumber", pass)


                If pass <> "" Then
                    Dim pas As Integer = pass
                    If c = pas Then
                        ' Opens the waybill form modally for admin editing, with Tag carrying the
                        ' waybill ID. Both t and tt are cleared after it closes, before the list
                        ' is filtered again.
                        Dim frm As New Barnameh_form
                        frm.Tag = a.barnamehID
                        frm.AdminUpdate = True
                        frm.ShowDialog()
                        t = Nothing
                        tt = Nothing
                        BtnFilter_Click(Nothing, Nothing)
                    Else
                        MhclassLib.PersianMessageBox_Mhclass.Show("کدینگ نامعتبر است", "", MsgMhButton.Ok, MsgMhIcon.Error)
                        Exit Sub
                    End If
                Else
                End If


            End If

            If e.Key = Key.C And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then

                ' VB string equality treats Nothing as equal to "", so a null tracking code also
                ' passes. A waybill that already has a code is refused.
                If a.CodeRahgiriBarnameh = "" Then


                    Dim kod As String = ""
                    Dim i As New DialogInput
                    Dim pass As String = ""

                    Dim C, D, c1 As Integer

                    C = Convert.ToInt32(Date.Now.ToString("HH"))
                    D = Convert.ToInt32(Date.Now.ToString("mm"))
                    c1 = (C + D) * 2

                    i.ShowDialog("ساعت ارسال : " & C & ":" & D, ":)", "تایید", "بازگشت", "PasswordNumber", pass)


                    If pass <> "" Then
                        Dim pas As Integer = pass
                        If c1 = pas Then

                            ' The indicator is turned off on every exit below, including the
                            ' catch.
                            busyIndicator.IsBusy = True


                            ' Item2 carries error text and Item3 the tracking code. On error the
                            ' service is aborted and nothing is saved.
                            Dim Result = Await Sazman.EstelamBarnameCS(a.ShomareBarname, a.SerialBarname)

                            If Result.Item2 <> "" Then
                                MhclassLib.PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbNewLine & vbNewLine & Result.Item2, "", MsgMhButton.Ok, MsgMhIcon.Error)
                                Sazman.Abort()
                                busyIndicator.IsBusy = False
                                Exit Sub
                            End If

                            ' A Nothing Item3 makes ToString throw, which ends in the catch
                            ' without saving.
                            kod = Result.Item3.ToString


                            db.Barnameh.Where(Function(x) x.ID = a.barnamehID).FirstOrDefault.CodeRahgiriBarnameh = kod
                            db.SaveChanges()
                            MhclassLib.PersianMessageBox_Mhclass.Show("کد رهگیری ذخیره شد")
                            t = Nothing
                            tt = Nothing
                            BtnFilter_Click(Nothing, Nothing)

                            Sazman.Abort()

                            busyIndicator.IsBusy = False


                        Else
                            MhclassLib.PersianMessageBox_Mhclass.Show("کدینگ نامعتبر است", "", MsgMhButton.Ok, MsgMhIcon.Error)
                            Exit Sub
                        End If
                    Else
                    End If
                Else
                    MhclassLib.PersianMessageBox_Mhclass.Show("بارنامه دارای کد رهگیری است", "", MsgMhButton.Ok, MsgMhIcon.Error)
                    Exit Sub

                End If

            End If
        Catch ex As Exception
            busyIndicator.IsBusy = False
            ' Every key in the grid comes here, and with no row selected the lookup fails, so only
            ' a failed shortcut is reported.
            If isShortcut Then
                MhclassLib.PersianMessageBox_Mhclass.Show("خطایی در دریافت اطلاعات از سرور یا ذخیره سازی به وجود آمده است", "", MsgMhButton.Ok, MsgMhIcon.Error)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lowers the countdown label by one per call and, when it reads "0", runs the four-argument
    ''' ebtalkon. mymoeadi is an Integer and converts to that method's String id parameter.
    ''' </summary>
    Private Async Sub Timer_Tick(sender As Object, e As EventArgs)
        lblCounter.Content = (CInt(lblCounter.Content) - 1).ToString
        If lblCounter.Content = "0" Then
            Await ebtalkon(mycode_, My_id, mymoeadi, _sodoorbarnameh)
        End If
    End Sub

    Private Async Sub btnEstelam_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim item As Sp_BarnameListKol_Result = datagrid.SelectedItem
            Dim a As Sp_BarnameListKol_Single_Result
            Try
                a = db.Sp_BarnameListKol_Single(item.barnamehID, item.KalaID, item.GirandeID).FirstOrDefault
            Catch ex As Exception
                Throw
            End Try

            busyIndicator.IsBusy = True

            ' Item1 to Item3 are name, family name and address; Item4 carries error text. ToString
            ' on a Nothing item throws into the catch.
            Dim ferestande = Await Sazman.EstelamReceiveSend(a.Sendercodemelli, a.SenderCodePosti)
            Dim nameSend As String = ferestande.Item1.ToString
            Dim familySend As String = ferestande.Item2.ToString
            Dim addressSend As String = ferestande.Item3.ToString

            Dim girande = Await Sazman.EstelamReceiveSend(a.CodeMelliGirande, a.CodePostiGirande)
            Dim nameGirande As String = girande.Item1.ToString
            Dim familyGirande As String = girande.Item2.ToString
            Dim addressGirande As String = girande.Item3.ToString
            ' & binds tighter than <>, so this tests the joined error text of both queries. Any
            ' error throws before either record is changed. The catch shows its own generic
            ' message, not this text.
            If ferestande.Item4 & girande.Item4 <> "" Then Throw New Exception(ferestande.Item4 & girande.Item4)

            ' The sender fields are saved on the waybill in their own SaveChanges before the
            ' recipient is loaded. A failure from here on leaves the sender update in place.
            Dim bar As Barnameh = db.Barnameh.Where(Function(x) x.ID = a.barnamehID).FirstOrDefault
            bar.SazmanNameSend = nameSend
            bar.SazmanFamilySend = familySend
            bar.SazmanAddressSend = addressSend
            db.SaveChanges()

            Dim idGirande = a.GirandeID
            ' The recipient updated is the one whose ID the selected list row carries, not every
            ' recipient of the waybill.
            Dim gir As Barnameh_Girande = db.Barnameh_Girande.Where(Function(x) x.ID = idGirande).Select(Function(x) x).FirstOrDefault
            gir.SazmanName = nameGirande
            gir.SazmanFamily = familyGirande
            gir.SazmanAddress = addressGirande
            db.SaveChanges()

            t = Nothing
            BtnFilter_Click(Nothing, Nothing)
            busyIndicator.IsBusy = False
        Catch ex As Exception
            MhclassLib.PersianMessageBox_Mhclass.Show("خطایی در دریافت اطلاعات از سرور یا ذخیره سازی به وجود آمده است", "", MsgMhButton.Ok, MsgMhIcon.Error)
            busyIndicator.IsBusy = False
        End Try
    End Sub

End Class
