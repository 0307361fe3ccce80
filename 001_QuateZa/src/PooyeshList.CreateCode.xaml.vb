Imports System.Data.Entity.SqlServer
Imports System.Windows
Imports System.Windows.Input
Imports HtmlAgilityPack
Imports Microsoft.Win32
Imports Stimulsoft.Report

Partial Public Class PooyeshList
    Inherits Window

    ''' <summary>
    ''' btnCreateCode_Click acts only while this holds "BarnamehKol".
    ''' </summary>
    Dim SourcePage As String = "BarnamehKol"

    ''' <summary>
    ''' A key handler. Ctrl+K, Ctrl+G and Ctrl+Q accept either Ctrl key. The D, K, E and S commands
    ''' need Left Alt and Right Ctrl together, plus a code that changes with the clock.
    ''' </summary>
    Private Async Sub btnCreateCode_Click(sender As Object, e As KeyEventArgs)
        Try
            If SourcePage = "BarnamehKol" Then
                ' With no selected row, the lookup below throws and the outer handler shows the
                ' message in a MsgBox.
                Dim row As Sp_BarnameListKol_Pooyesh_Result = datagrid.SelectedItem
                ' The single row is fetched by waybill, goods and receiver IDs. Every branch below
                ' reads from it.
                Dim editrow = db.Sp_BarnameListKol_Single(row.barnamehID, row.KalaID, row.GirandeID).FirstOrDefault
                ' Ctrl+K shows the goods grid, filled with the goods rows whose ParentID is this
                ' bill, and hides the receiver grid.
                If (e.Key = Key.K) And (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) Then
                    SelectKala.Visibility = Visibility.Visible
                    lblSubject_Copy.Content = "کپی افزایش"
                    lbltozih.Visibility = Visibility.Visible
                    GridkalaSelect.Visibility = Visibility.Visible
                    GridGirandeSelect.Visibility = Visibility.Hidden
                    PooyeshId = editrow.barnamehID
                    GridkalaSelect.ItemsSource = db.Barnameh_Kala.Where(Function(u) u.ParentID = editrow.barnamehID).ToList
                    Dim bar = db.Barnameh.Where(Function(u) u.ID = editrow.barnamehID).FirstOrDefault
                    lblBarnameh.Content = "شماره برنامه " + bar.ShomareBarnameh + " سریال " + bar.SerialBarnameh + " پلاک واسطه " + bar.PelakVasile + " سریال واسطه " + bar.SerialVasile + " شهر پلاک واسطه " + bar.CityPelakVasile + " راننده " + bar.NameDriver1 + " " + bar.FamilyDriver1
                End If
                ' Ctrl+G shows the receiver grid and hides the goods grid and the description
                ' label.
                If (e.Key = Key.G) And (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) Then
                    Dim bar = db.Barnameh.Where(Function(u) u.ID = editrow.barnamehID).FirstOrDefault
                    lblBarnameh.Content = "شماره برنامه " + bar.ShomareBarnameh + " سریال " + bar.SerialBarnameh + " پلاک واسطه " + bar.PelakVasile + " سریال واسطه " + bar.SerialVasile + " شهر پلاک واسطه " + bar.CityPelakVasile + " راننده " + bar.NameDriver1 + " " + bar.FamilyDriver1

                    lbltozih.Visibility = Visibility.Hidden
                    SelectKala.Visibility = Visibility.Visible
                    lblSubject_Copy.Content = "کپی کاهش"
                    GridkalaSelect.Visibility = Visibility.Hidden
                    GridGirandeSelect.Visibility = Visibility.Visible
                    ' When ParentID is null, the comparison gives Nothing. The If turns that into
                    ' False, so receivers with no parent are left out.
                    GridGirandeSelect.ItemsSource = db.Barnameh_Girande.Where(Function(u) If(u.ParentID = editrow.KalaID, False)).ToList
                End If

                If (e.Key = Key.Q) And (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) Then
                    Dim EbtalSazman = editrow.IssabtNahayi
                    ' The edit form opens only for a bill that is final (IssabtNahayi) and still
                    ' has an empty tracking code. Any tracking code makes this False.
                    Dim _EbtalSazman = If(editrow.CodeRahgiriBarnameh = "", EbtalSazman, False)
                    If _EbtalSazman Then
                        Dim _barnamehID = editrow.barnamehID
                        Dim editform = New Barnameh_EditCode
                        editform.Tag = _barnamehID
                        editform.ShowDialog()

                    End If

                End If

                ' Left Alt + Right Ctrl + D deletes the bill with its goods and receiver rows.
                If (e.Key = Key.D) And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then
                    Dim PasswordInput As New DialogInput
                    Dim PasswordValue As String = ""
                    Dim globalInfo = db.ConfigApp.FirstOrDefault
                    Dim _globalShb As Integer = Convert.ToInt32(CodingWindows.Decrypt(globalInfo.shbimex, True))
                    Dim m = Convert.ToInt32(Date.Now.ToString("mm"))
                    Dim ss = Convert.ToInt32(Date.Now.ToString("ss"))
                    ' The expected code is (minutes + 2 + seconds) times the decrypted config
                    ' value, read when the dialog opens. For example, at minute 5 and second 10
                    ' the prompt shows "5+2+10", and the answer is 17 times that value.
                    Dim globalTotal = (m + 2 + ss) * _globalShb
                    Dim result = PasswordInput.ShowDialog($"{m}+2+{ss}", "کد اعتبار سنجی", "برای صدور رکورد کپی در سیستم کد اعتبار سنجی فوق را وارد نمایید.", "نیک سامانه", "", PasswordValue)
                    ' An empty answer ends the branch with no message.
                    If PasswordValue <> "" Then
                        ' A non-numeric answer makes CType throw, and the outer handler shows the
                        ' error.
                        If globalTotal = CType(PasswordValue, Integer) Then
                            Dim barnamehhidden = db.Barnameh.Where(Function(u) u.ID = editrow.barnamehID).Select(Function(u) u).FirstOrDefault
                            Dim barnamehremove = db.Barnameh.Where(Function(u) u.ID = editrow.barnamehID).Select(Function(u) u).FirstOrDefault
                            ' The bill is saved as removed before its goods and receiver rows are
                            ' removed in a second SaveChanges. If that second save fails, the bill
                            ' is already gone while those rows remain.
                            Dim removed = db.Barnameh.Remove(barnamehremove)
                            Dim _result = db.SaveChanges
                            ' Goods rows are matched by ParentID, and receiver rows by BarnamehID.
                            Dim kalahidden = db.Barnameh_Kala.RemoveRange(db.Barnameh_Kala.Where(Function(u) u.ParentID = editrow.barnamehID))
                            Dim kalahiddenn = db.Barnameh_Girande.RemoveRange(db.Barnameh_Girande.Where(Function(u) u.BarnamehID = editrow.barnamehID))
                            Dim _result_ = db.SaveChanges()
                            Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("رکورد کپی با موفقیت حذف شد.")
                            t = Nothing
                            search()
                        Else
                            Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("پسورد وارد شده اشتباه است.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                            Exit Sub

                        End If
                    End If
                End If

                ' Left Alt + Right Ctrl + K clears both revocation flags on the bill. Movadian's
                ' list leaves out rows whose EbtalSazman is True.
                If (e.Key = Key.K) And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then
                    Dim PasswordInput As New DialogInput
                    Dim PasswordValue As String = ""
                    Dim globalInfo = db.ConfigApp.FirstOrDefault
                    Dim _globalShb As Integer = Convert.ToInt32(CodingWindows.Decrypt(globalInfo.shbimex, True))
                    Dim m = Convert.ToInt32(Date.Now.ToString("mm"))
                    Dim ss = Convert.ToInt32(Date.Now.ToString("ss"))
                    Dim globalTotal = (m + 2 + ss) * _globalShb
                    Dim result = PasswordInput.ShowDialog($"{m}+2+{ss}", "کد اعتبار سنجی", "برای صدور رکورد کپی در سیستم کد اعتبار سنجی فوق را وارد نمایید.", "نیک سامانه", "", PasswordValue)
                    If PasswordValue <> "" Then
                        If globalTotal = CType(PasswordValue, Integer) Then
                            Dim barnamehhidden = db.Barnameh.Where(Function(u) u.ID = editrow.barnamehID).Select(Function(u) u).FirstOrDefault
                            Dim barnamehactive = db.Barnameh.Where(Function(u) u.ID = editrow.barnamehID).Select(Function(u) u).FirstOrDefault
                            barnamehactive.EbtalSazman = False
                            barnamehactive.EbtalSystem = False
                            Dim _result = db.SaveChanges

                            Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("رکورد کپی با موفقیت فعال گردید.")
                            t = Nothing
                            search()
                        Else
                            Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("پسورد وارد شده اشتباه است.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                            Exit Sub

                        End If
                    End If
                End If

                ' Left Alt + Right Ctrl + E opens the bill form for this bill with AdminUpdate
                ' set. The list is refreshed after the form closes.
                If (e.Key = Key.E) And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then
                    Dim PasswordInput As New DialogInput
                    Dim PasswordValue As String = ""
                    Dim globalInfo = db.ConfigApp.FirstOrDefault
                    Dim _globalShb As Integer = Convert.ToInt32(CodingWindows.Decrypt(globalInfo.shbimex, True))
                    Dim m = Convert.ToInt32(Date.Now.ToString("mm"))
                    Dim ss = Convert.ToInt32(Date.Now.ToString("ss"))
                    Dim globalTotal = (m + 2 + ss) * _globalShb
                    Dim result = PasswordInput.ShowDialog($"{m}+2+{ss}", "کد اعتبار سنجی", "برای صدور رکورد کپی در سیستم کد اعتبار سنجی فوق را وارد نمایید.", "نیک سامانه", "", PasswordValue)
                    If PasswordValue <> "" Then
                        If globalTotal = CType(PasswordValue, Integer) Then
                            Dim editform = New Barnameh_form
                            editform.Tag = editrow.barnamehID
                            editform.AdminUpdate = True
                            editform.ShowDialog()
                            t = Nothing
                            tt = Nothing
                            search()
                        Else
                            Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("پسورد وارد شده اشتباه است.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                            Exit Sub

                        End If
                    End If

                End If
                ' Left Alt + Right Ctrl + S asks the organisation for a tracking code. This runs
                ' only when the bill has none.
                If (e.Key = Key.S) And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.RightCtrl) Then
                    If editrow.CodeRahgiriBarnameh = "" Then
                        Dim A As String = ""
                        Dim PasswordInput As New DialogInput
                        Dim PasswordValue As String = ""
                        Dim globalInfo = db.ConfigApp.FirstOrDefault
                        Dim _globalShb As Integer = Convert.ToInt32(CodingWindows.Decrypt(globalInfo.shbimex, True))
                        Dim m = Convert.ToInt32(Date.Now.ToString("mm"))
                        Dim ss = Convert.ToInt32(Date.Now.ToString("ss"))
                        Dim globalTotal = (m + 2 + ss) * _globalShb
                        Dim result = PasswordInput.ShowDialog($"{m}+2+{ss}", "کد اعتبار سنجی", "برای صدور رکورد کپی در سیستم کد اعتبار سنجی فوق را وارد نمایید.", "نیک سامانه", "", PasswordValue)
                        If PasswordValue <> "" Then
                            If globalTotal = CType(PasswordValue, Integer) Then
                                busyIndicator.IsBusy = True
                                ' The inquiry sends the bill number and serial. A non-empty Item2
                                ' is the organisation's error text. Otherwise Item3 holds the
                                ' tracking code.
                                Dim _Sazman = Await Sazman.EstelamBarnameCS(editrow.ShomareBarname, editrow.SerialBarname)

                                If _Sazman.Item2 <> "" Then
                                    Dim msge = MhclassLib.PersianMessageBox_Mhclass.Show("در استعلام ارائه شده از طرف سازمان خطایی بعنوان  " + _Sazman.Item2, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                                    ' Sazman.Abort and clearing the busy indicator happen on each
                                    ' way out of the inquiry: here on an error, and below after
                                    ' the save.
                                    Sazman.Abort()
                                    busyIndicator.IsBusy = False
                                    Exit Sub

                                Else
                                    A = _Sazman.Item3.ToString
                                End If

                                ' The Barnameh entity is loaded so the code can be written to it
                                ' and saved.
                                Dim update = db.Barnameh.Where(Function(u) u.ID = editrow.barnamehID).Select(Function(u) u).FirstOrDefault

                                update.CodeRahgiriBarnameh = A
                                Dim result1 = db.SaveChanges
                                Dim msgds = MhclassLib.PersianMessageBox_Mhclass.Show("برای برنامه فوق کد رهگیری دریافت شد.")
                                t = Nothing
                                tt = Nothing
                                search()
                                Sazman.Abort()
                                busyIndicator.IsBusy = False

                            Else
                                Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("پسورد وارد شده اشتباه است.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                                Exit Sub

                            End If
                        End If
                    Else

                        ' A bill that already has a tracking code gets a message, and no inquiry
                        ' is made.
                        Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("کد رهگیری از قبل برای این برنامه وجود دارد.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                        Exit Sub

                    End If
                End If

            End If
        Catch ex As Exception
            ' In this handler only the S branch sets IsBusy. The inquiry is aborted here only when
            ' a failure came after it started.
            If busyIndicator.IsBusy Then
                Sazman.Abort()
                busyIndicator.IsBusy = False
            End If
            ' This shows every exception from the handler, including a missing selection and a
            ' non-numeric code.
            MsgBox(ex.Message.ToString)
        End Try

    End Sub

End Class
