' Runs the navgan entry step of Barnameh_form. Depending on whether the input box holds a
' CartHooshmand value and whether isNew is set, it either loads an existing Navgan row straight
' into the form's vehicle fields, or opens Navgan_form modally with a Tag of "newdarg",
' "update_edit" or "update_add". The navgan field is set before each dialog is created, and
' vaziatElambar is cleared after each one, so that flag only affects the next dialog's mode. After
' a dialog, Navgan_form.id_navgan decides whether a row is read through a fresh QuateZaEntities
' context and copied into the same fields. Both load paths stop before filling anything when
' TypeBargir_Id is "0", then run the same follow-up checks: exemption, base charge, notes,
' optional online lookups and the SD/startDate match.
Imports System.Data.Entity
Imports MhclassLib
Imports System.IO.Compression
Imports System.Data.Entity.Validation
Imports System.Windows
Imports System.Windows.Markup

Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>
    ''' Has three branches: a typed value with isNew True, an empty box with isNew True, and isNew
    ''' False. The first branch returns early after loading the row itself; the other two end up in
    ''' the shared id_navgan reload at the bottom.
    ''' </summary>
    Private Sub btnInsert_navgan_Click_update(ByVal isNew As Boolean)

        ' VB's And evaluates both sides; the branch needs a non-empty box and isNew True together.
        If txtinput_navgan_hooshmand.Text <> "" And isNew = True Then
            ' Only the first row whose CartHooshmand equals the typed text is used; Nothing means
            ' no match and leads to the registration dialog below.
            Dim ce = (From x In dbEntities.Navgan Where x.CartHooshmand = txtinput_navgan_hooshmand.Text Select x).FirstOrDefault
            If Not IsNothing(ce) Then
                ' The Id is stored before the Yes/No question, so it is set whether or not the
                ' user chooses to edit.
                txtinput_navgan_hooshmand_update_value = ce.Id

                Dim q1 = PersianMessageBox_Mhclass.Show("این ناوگان ثبت شده است" & vbCrLf & "آیا اطلاعات این ناوگان را میخواهید ویرایش کنید؟",, PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
                If q1 = MessageBoxResult.Yes Then
                    Try
                        ' In this branch navgan is the row's CartHooshmand, falling back to "" if
                        ' ToString throws.
                        navgan = ce.CartHooshmand.ToString
                    Catch ex As Exception
                        navgan = ""
                    End Try
                    Dim Navgan_frm = New Navgan_form
                    Navgan_frm.Tag = "update_edit"
                    Dim Show_form1 = Navgan_frm.ShowDialog
                    ' Cleared after every dialog so a later call starts in the update_add mode
                    ' unless something sets it again.
                    vaziatElambar = False
                    ' The record is read again from the database after the dialog closes, so the
                    ' checks and fields below use it as saved there.
                    dbEntities.Entry(ce).Reload()
                End If
                ' Checked whether the answer was Yes or No; a TypeBargir_Id of "0" leaves every
                ' field below untouched and ends the method.
                If ce.TypeBargir_Id = "0" Then
                    Dim q = PersianMessageBox_Mhclass.Show("لطفا ارسال بار را ثبت کنید" & vbCrLf & "بدون ارسال بار امکان ویرایش ناوگان وجود ندارد..",, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End If
                txtHooshmandVasile.Text = ce.CartHooshmand
                txtNameVasileKarkhane.Text = ce.VasileName
                ' Each copy sits in its own Try, so one failing assignment is ignored and the
                ' remaining fields still fill; the failed control keeps its previous value.
                Try
                    txtNameBargir.Text = ce.TypeBargir
                Catch ex As Exception
                End Try

                Try
                    ' Text and ToolTip carry the TypeBargir name, while Tag and
                    ' lblcodesazmanibargir carry TypeBargir_Id.
                    txtNameBargir.Tag = ce.TypeBargir_Id
                Catch ex As Exception
                End Try

                Try
                    txtNameBargir.ToolTip = ce.TypeBargir
                Catch ex As Exception
                End Try

                Try
                    lblcodesazmanibargir.Content = ce.TypeBargir_Id
                Catch ex As Exception
                End Try

                Try
                    txtPelakVasile.Text = ce.ShomarePelak
                Catch ex As Exception
                End Try

                Try
                    txtSerialVaslie.Text = ce.ShomareSerial
                Catch ex As Exception
                End Try

                Try
                    txtCityPelakVasile.Text = ce.MahalShomareGozari
                Catch ex As Exception
                End Try

                Try
                    txtCityPelakVasile.Tag = ce.CodeMahalShomareGozari
                Catch ex As Exception
                End Try
                Try
                    txtSerialBargir.Text = ce.ShomareSerialBargir
                Catch ex As Exception
                End Try

                Try
                    txtPelakBargir.Text = ce.ShomarePelakBargir
                Catch ex As Exception
                End Try

                Try
                    txtBimeSales.Text = ce.ShomareBime
                Catch ex As Exception
                End Try
                Try
                    txtBimeSales.ToolTip = ce.ShomareBime
                Catch ex As Exception
                End Try

                Try
                    ' The Tag of txtBimeSales holds MobileMalek, not ShomareBime.
                    txtBimeSales.Tag = ce.MobileMalek
                Catch ex As Exception
                End Try

                Try
                    txtTarikhBimeNameh.Text = ce.EtebarBime
                Catch ex As Exception
                End Try

                Try
                    txtYadaHooshmand.Text = ce.YadaHooshmand
                Catch ex As Exception
                End Try

                Try
                    txtYadakPelak.Text = ce.YadakPelack
                Catch ex As Exception
                End Try
                Try
                    txtYadakSerial.Text = ce.YadakSerial
                Catch ex As Exception
                End Try

                Try
                    txtYadakMahalShomaregozari.Text = ce.YadakMahalShomaregozari
                Catch ex As Exception
                End Try
                Try
                    txtYadakMahalShomaregozari.Tag = ce.YadakCodeMahalShomaregozari
                Catch ex As Exception
                End Try

                Try
                    txtCityPelakBargir.Text = ce.MahalShomareGozariBargir
                Catch ex As Exception
                End Try

                Try
                    txtCityPelakBargir.Tag = ce.CodeMahalShomareGozariBargir
                Catch ex As Exception
                End Try

                Try
                    ' When MakhsoosSherkat is True, the label shows, sherkatVasileFlag is set,
                    ' txtDarsadKomisiomKham becomes 50, and its LostFocus handler is called
                    ' directly so that handler runs now. Otherwise the label is hidden and the
                    ' flag cleared, but the percentage is left as it was.
                    If ce.MakhsoosSherkat = True Then
                        lblmakhsoossherkat.Visibility = Visibility.Visible
                        sherkatVasileFlag = True
                        txtDarsadKomisiomKham.Text = 50
                        txtDarsadKomisiomKham_LostFocus(Nothing, Nothing)
                    Else
                        lblmakhsoossherkat.Visibility = Visibility.Hidden
                        sherkatVasileFlag = False
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' btnAddNavgan.Tag keeps this row's Id; the empty-input branch and the
                    ' update_edit path read it back into navgan.
                    btnAddNavgan.Tag = ce.Id
                Catch ex As Exception

                End Try
                ' Tested again outside the Try, so the message appears after all fields are
                ' filled.
                If ce.MakhsoosSherkat = True Then PersianMessageBox_Mhclass.Show("ناوگان دارای معافیت کمیسیون " & vbCrLf & "کمیسیون ثبت نام هزینه ندارد")
                Try

                    ' The Bargir row is matched by Code = TypeBargir_Id; if none exists, Bargir1
                    ' is Nothing, the Try swallows the error and txtHazineKhadamatPaye keeps its
                    ' old text.
                    Dim Bargir1 = (From x In dbEntities.Bargir Where x.Code = ce.TypeBargir_Id Select x).FirstOrDefault
                    txtHazineKhadamatPaye.Text = Bargir1.KhPayane.ToString
                Catch ex As Exception

                End Try

                ' TozihatEnzebati is shown only when it is non-empty.
                If ce.TozihatEnzebati <> "" Then
                    Dim _aa = PersianMessageBox_Mhclass.Show(ce.TozihatEnzebati.ToString, "توضیحات و راهنمایی",, PersianMessageBox_Mhclass.MsgMhIcon.Info)
                End If
                ' The first Pishfarz row is read. The two lookups run only when Ch_FarayandOnline
                ' is True and the first CompanyInf row has a non-empty Email. The handlers are
                ' invoked with Nothing arguments, search before the day inquiry.
                Dim Pfr = (From x In dbEntities.Pishfarz _
                     Select x).FirstOrDefault
                If Pfr.Ch_FarayandOnline = True Then
                    Dim c = (From x In dbEntities.CompanyInf _
                                Select x).FirstOrDefault

                    If c.Email <> "" Then
                        btnSearchNavgan_Click(Nothing, Nothing)
                        btnEstelam_navgan_Day_Click(Nothing, Nothing)
                    End If

                End If


                ' Only a reminder; the method continues and nothing is blocked.
                If txtCityPelakBargir.Text = "" Then
                    PersianMessageBox_Mhclass.Show("لطفا شهر پلاک تحت بار را وارد کنید" & vbCrLf & "پلاک استاندارد ذخیره می شود",, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)
                End If
                Try
                    Dim Bargir = (From x In dbEntities.Bargir Where x.Code = ce.TypeBargir_Id Select x).FirstOrDefault
                    ' The empty branches accept SD and startDate when both are "1" or both are
                    ' "2". Any other pair, e.g. SD "2" with startDate "1", shows a message naming
                    ' both values and the CartHooshmand.
                    If Bargir.SD = "1" And startDate = "1" Then
                    ElseIf Bargir.SD = "2" And startDate = "2" Then
                    Else
                        Dim dd = PersianMessageBox_Mhclass.Show("سامانه بارگیری تنها با صدور حواله " & startDate.ToString & " همکاری می کند" & vbCrLf &
                    "صدور حواله " & Bargir.SD & " مصادف به ارسال بار کد ملی: " & ce.CartHooshmand,, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)

                    End If

                Catch ex As Exception
                End Try

                ' Exit Sub skips the id_navgan reload below, since this row is already in the
                ' fields.
                vaziatElambar = False
                btnRemoveNavgan.Focus()
                Exit Sub

            Else
                ' No row matches the typed text, so the user is sent to the dialog to register it.
                Dim q = PersianMessageBox_Mhclass.Show("این ناوگان در سامانه ثبت نشده است" & vbCrLf &
                                                            "اطلاعات را تکمیل و ثبت کنید", "",, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Info)

                Dim Navgan_frm123 As Navgan_form
                Try
                    ' navgan gets the typed text itself, which Navgan_form is opened with.
                    navgan = txtinput_navgan_hooshmand.Text.ToString
                Catch ex As Exception
                    navgan = ""
                End Try
                Navgan_frm123 = New Navgan_form
                ' isNew is True in this branch, so the dialog opens as "newdarg".
                If isNew = True Then
                    Navgan_frm123.Tag = "newdarg"
                Else
                    If vaziatElambar = True Then
                        Navgan_frm123.Tag = "update_edit"
                    Else
                        Navgan_frm123.Tag = "update_add"
                    End If

                End If

                ' After the dialog closes, control falls through to the shared id_navgan reload.
                Dim _qqw = Navgan_frm123.ShowDialog
                vaziatElambar = False
            End If

        ElseIf txtinput_navgan_hooshmand.Text = "" And isNew = True Then
            ' Empty box on a new entry: navgan comes from btnAddNavgan.Tag, the Id of the last
            ' loaded row, or "" when the Tag is Nothing and ToString throws.
            Dim Navgan_frm_empty As Navgan_form
            Try
                navgan = btnAddNavgan.Tag.ToString
            Catch ex As Exception
                navgan = ""
            End Try
            Navgan_frm_empty = New Navgan_form
            ' vaziatElambar alone picks the mode here: True gives "update_edit", False gives
            ' "update_add".
            If vaziatElambar = True Then
                Navgan_frm_empty.Tag = "update_edit"
            Else
                Navgan_frm_empty.Tag = "update_add"
            End If

            Dim _qqwq = Navgan_frm_empty.ShowDialog
            vaziatElambar = False

        Else
            ' isNew is False here. A found row sets navgan to its Id rather than its
            ' CartHooshmand. An unmatched text sets navgan to "", and an empty box passes the
            ' empty text.
            Dim Navgan_frm2 As Navgan_form

            Try
                If txtinput_navgan_hooshmand.Text <> "" Then
                    Dim c = (From x In dbEntities.Navgan
                        Where x.CartHooshmand = txtinput_navgan_hooshmand.Text
                        Select x).FirstOrDefault
                    If IsNothing(c) Then
                        Dim q = PersianMessageBox_Mhclass.Show("این ناوگان در سامانه ثبت نشده است" & vbCrLf &
                                                            "اطلاعات را تکمیل و ثبت کنید", "",, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Info)
                        ' With isNew False in this branch, the Else path applies and navgan
                        ' becomes "".
                        If isNew Then
                            navgan = txtinput_navgan_hooshmand.Text.ToString
                        Else
                            navgan = ""
                        End If

                    Else
                        navgan = c.Id
                    End If

                Else
                    navgan = txtinput_navgan_hooshmand.Text.ToString

                End If
            Catch ex As Exception
                navgan = ""
            End Try
            Navgan_frm2 = New Navgan_form
            If isNew = True Then
                Navgan_frm2.Tag = "newdarg"
            Else
                ' In "update_edit" mode the lookup result is replaced by btnAddNavgan.Tag, so the
                ' dialog works on the last loaded row's Id.
                If vaziatElambar = True Then
                    Navgan_frm2.Tag = "update_edit"
                    Try
                        navgan = btnAddNavgan.Tag.ToString
                    Catch ex As Exception
                        navgan = ""
                    End Try
                Else
                    Navgan_frm2.Tag = "update_add"
                End If

            End If
            Navgan_frm2.ShowDialog()
            vaziatElambar = False
        End If
        ' Every path that reaches this point has shown a dialog; the flag is cleared again before
        ' the reload.
        vaziatElambar = False
        btnRemoveNavgan.Focus()
        ' Navgan_form.id_navgan is read through the class itself. Nothing or "" means there is no
        ' row to load, and the fields stay as they were.
        If IsNothing(Navgan_form.id_navgan) Or Navgan_form.id_navgan = "" Then
        Else
            ' A new context replaces dbEntities, so the row is read from the database instead of
            ' from entities tracked by the old context. Later code in this class that uses
            ' dbEntities also gets the new context.
            dbEntities = New QuateZaEntities()
            Dim a = (From x In dbEntities.Navgan Where x.Id = Navgan_form.id_navgan Select x).FirstOrDefault
            ' The same TypeBargir_Id "0" gate as the first branch applies before any field is
            ' filled.
            If a.TypeBargir_Id = "0" Then
                Dim qsfg = PersianMessageBox_Mhclass.Show("لطفا ارسال بار را ثبت کنید" & vbCrLf & "بدون ارسال بار امکان ویرایش ناوگان وجود ندارد..",, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)

                Exit Sub
            End If
            ' This copy sequence mirrors the first branch field for field; a field added or
            ' changed in one should be matched in the other.
            txtHooshmandVasile.Text = a.CartHooshmand
            txtNameVasileKarkhane.Text = a.VasileName
            Try
                txtNameBargir.Text = a.TypeBargir
            Catch ex As Exception

            End Try

            Try
                txtNameBargir.Tag = a.TypeBargir_Id
            Catch ex As Exception

            End Try

            Try
                txtNameBargir.ToolTip = a.TypeBargir
            Catch ex As Exception

            End Try

            Try
                lblcodesazmanibargir.Content = a.TypeBargir_Id
            Catch ex As Exception

            End Try

            Try
                txtPelakVasile.Text = a.ShomarePelak
            Catch ex As Exception

            End Try

            Try
                txtSerialVaslie.Text = a.ShomareSerial
            Catch ex As Exception

            End Try

            Try
                txtCityPelakVasile.Text = a.MahalShomareGozari
            Catch ex As Exception

            End Try

            Try
                txtCityPelakVasile.Tag = a.CodeMahalShomareGozari
            Catch ex As Exception

            End Try
            Try
                txtSerialBargir.Text = a.ShomareSerialBargir
            Catch ex As Exception

            End Try

            Try
                txtPelakBargir.Text = a.ShomarePelakBargir
            Catch ex As Exception

            End Try

            Try
                txtBimeSales.Text = a.ShomareBime
            Catch ex As Exception

            End Try
            Try
                txtBimeSales.ToolTip = a.ShomareBime
            Catch ex As Exception

            End Try

            Try
                txtBimeSales.Tag = a.MobileMalek
            Catch ex As Exception

            End Try

            Try
                txtTarikhBimeNameh.Text = a.EtebarBime
            Catch ex As Exception

            End Try

            Try
                txtYadaHooshmand.Text = a.YadaHooshmand
            Catch ex As Exception

            End Try

            Try
                txtYadakPelak.Text = a.YadakPelack
            Catch ex As Exception

            End Try
            Try
                txtYadakSerial.Text = a.YadakSerial
            Catch ex As Exception

            End Try

            Try
                txtYadakMahalShomaregozari.Text = a.YadakMahalShomaregozari
            Catch ex As Exception

            End Try
            Try
                txtYadakMahalShomaregozari.Tag = a.YadakCodeMahalShomaregozari
            Catch ex As Exception

            End Try

            Try
                txtCityPelakBargir.Text = a.MahalShomareGozariBargir
            Catch ex As Exception

            End Try

            Try
                txtCityPelakBargir.Tag = a.CodeMahalShomareGozariBargir
            Catch ex As Exception

            End Try

            Try
                ' Same exemption handling as above: the commission percent is forced to 50 and
                ' recalculated through the LostFocus handler.
                If a.MakhsoosSherkat = True Then
                    lblmakhsoossherkat.Visibility = Visibility.Visible
                    sherkatVasileFlag = True
                    txtDarsadKomisiomKham.Text = 50
                    txtDarsadKomisiomKham_LostFocus(Nothing, Nothing)
                Else
                    lblmakhsoossherkat.Visibility = Visibility.Hidden
                    sherkatVasileFlag = False
                End If
            Catch ex As Exception
            End Try
            Try
                ' The reloaded Id replaces btnAddNavgan.Tag for later calls.
                btnAddNavgan.Tag = a.Id
            Catch ex As Exception

            End Try
            If a.MakhsoosSherkat = True Then PersianMessageBox_Mhclass.Show("ناوگان دارای معافیت کمیسیون " & vbCrLf & "کمیسیون ثبت نام هزینه ندارد")
            Try
                ' The base charge is now looked up through the freshly created context.
                Dim Bargir1 = (From x In dbEntities.Bargir Where x.Code = a.TypeBargir_Id Select x).FirstOrDefault
                txtHazineKhadamatPaye.Text = Bargir1.KhPayane.ToString
            Catch ex As Exception

            End Try
            ' The line continuation makes the Dim part of a single-line If, so the note is shown
            ' only when TozihatEnzebati is non-empty.
            If a.TozihatEnzebati <> "" Then _
            Dim _rt = PersianMessageBox_Mhclass.Show(a.TozihatEnzebati.ToString, "توضیحات و راهنمایی",, PersianMessageBox_Mhclass.MsgMhIcon.Info)
            Dim Pfr = (From x In dbEntities.Pishfarz _
    Select x).FirstOrDefault
            ' The same online lookup condition as the first branch: Ch_FarayandOnline set and a
            ' non-empty CompanyInf Email.
            If Pfr.Ch_FarayandOnline = True Then
                Dim c = (From x In dbEntities.CompanyInf _
                            Select x).FirstOrDefault

                If c.Email <> "" Then
                    btnSearchNavgan_Click(Nothing, Nothing)
                    btnEstelam_navgan_Day_Click(Nothing, Nothing)
                End If

            End If
            If txtCityPelakBargir.Text = "" Then
                Dim q = PersianMessageBox_Mhclass.Show("لطفا شهر پلاک تحت بار را وارد کنید" & vbCrLf & "پلاک استاندارد ذخیره می شود",, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)

            End If
            Try
                ' TypeBargir_Id is copied to a local before the query; the SD/startDate comparison
                ' below matches the first branch.
                Dim aa = a.TypeBargir_Id
                Dim Bargir = (From x In dbEntities.Bargir Where x.Code = aa Select x).FirstOrDefault
                If Bargir.SD = "1" And startDate = "1" Then
                ElseIf Bargir.SD = "2" And startDate = "2" Then
                Else
                    Dim dd = PersianMessageBox_Mhclass.Show("سامانه بارگیری تنها با صدور حواله " & startDate.ToString & " همکاری می کند" & vbCrLf &
                        "صدور حواله " & Bargir.SD & " مصادف به ارسال بار کد ملی: " & a.CartHooshmand,, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Info)

                End If

            Catch ex As Exception

            End Try

        End If


    End Sub

End Class
