' Looks up the second driver by national code, opens Driver_form in an edit or add mode picked for
' the case, and then fills the second-driver fields from the database. The form-level driver2
' value is set before each dialog opens, and the dialog's mode is passed through its Tag. After
' the dialog closes, Driver_form.id_driver picks the record that is loaded. The update flags and
' vaziatElambar are reset at the end so the next search starts fresh. A key handler also lets
' Enter in txtinput_navgan_hooshmand run the update insert.
Imports MhclassLib.I2Text2
Imports MhclassLib
Imports System.Web
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary
Imports Newtonsoft.Json
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Partial Public Class Barnameh_form
    Inherits Window

    Private Sub SearchDriver2(isEdit As Boolean)

        ' There are three cases: a code with isEdit, no code with isEdit, and any call with isEdit
        ' False.
        If txtinput_driver2_codemelli.Text <> "" And isEdit Then
            ' FirstOrDefault yields Nothing when no driver has this code, and the Else branch
            ' handles that case.
            Dim qdriver = (From q1 In dbEntities.Driver Where q1.CodeMelli = txtinput_driver2_codemelli.Text
                           Select q1).FirstOrDefault
            If IsNothing(qdriver) = False Then
                ' The two flags are set as a pair so only the second-driver slot is marked as
                ' being updated, and the found ID is kept with them.
                txtinput_driver2_codemelli_update = True
                txtinput_driver1_codemelli_update = False
                txtinput_driver2_codemelli_update_value = qdriver.ID

                Dim resultmessagebox = MhclassLib.PersianMessageBox_Mhclass.Show("راننده قبلا در سیستم ثبت شده است.آیا میخواهید اطلاعات را تکمیل یا ویرایش نمایید؟", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.YesNo, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)

                ' The dialog opens only on Yes. On No the fields below are filled from the record
                ' as it was found.
                If resultmessagebox = MessageBoxResult.Yes Then
                    Try
                        driver2 = txtinput_driver2_codemelli.Text
                    Catch ex As Exception
                        driver2 = ""
                    End Try
                    Dim formDrivers = New Driver_form()
                    formDrivers.Tag = "editDriver"
                    ' Focus moves to the remove button before the modal dialog opens, and the
                    ' returned Boolean is not used.
                    Dim idd = btnRemoveDriver2.Focus()
                    Dim dresults1 = formDrivers.ShowDialog()
                    ' The record is read again from the database after the dialog so the fields
                    ' below use it as it stands after editing.
                    dbEntities.Entry(qdriver).Reload()
                End If


                ' These assignments run whether or not the user chose to edit, using the record as
                ' found or as reloaded.
                txtNameDriver2.Text = qdriver.Name
                txtFamilyDriver2.Text = qdriver.Family
                txtHooshmandDriver2.Text = qdriver.ShomareHooshmand
                ' Each assignment has its own Try, so a failure in one is ignored and the
                ' remaining fields still fill.
                Try
                    txtShGavahinameDriver2.Text = qdriver.ShomareGavahiname
                Catch ex As Exception

                End Try
                Try
                    txtCityGavahinameDriver2.Text = qdriver.MahalSodoorGavahiname
                Catch ex As Exception

                End Try
                Try
                    txtCityGavahinameDriver2.Tag = qdriver.Codeshahrsodoorgavahiname
                Catch ex As Exception

                End Try
                Try
                    txtNameCityDriver2.Text = qdriver.ShahrMahalSokoonat
                Catch ex As Exception

                End Try
                Try
                    txtNameCityDriver2.Tag = qdriver.codeShahrMahalSokoonat
                Catch ex As Exception

                End Try
                Try
                    txtTelSabetDriver2.Text = qdriver.Tel
                Catch ex As Exception

                End Try
                Try
                    txtMobileDriver2.Text = qdriver.ShomareMobile
                Catch ex As Exception

                End Try
                Try
                    txtCodeMelliDriver2.Text = qdriver.CodeMelli
                Catch ex As Exception

                End Try
                Try
                    txtdrivershaba2.Text = qdriver.ShabaBanki
                Catch ex As Exception

                End Try
                Try
                    txtdriverbank2.Text = qdriver.BankName
                Catch ex As Exception

                End Try
                Try
                    btnAddDriver2.Tag = qdriver.ID.ToString
                Catch ex As Exception

                End Try
                ' A non-empty Enzebati text is shown as an error box titled for validators, and
                ' the driver stays loaded in the fields.
                If qdriver.Enzebati <> "" Then
                    Dim resultmessagebox1 = MhclassLib.PersianMessageBox_Mhclass.Show(qdriver.Enzebati.ToString, "اعتبارسنج ها", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                End If

            Else
                ' The message offers only an OK button, so the dialog opens next whatever the user
                ' reads.
                MhclassLib.PersianMessageBox_Mhclass.Show("راننده با این کدملی در سیستم ثبت نشده است. آیا میخواهید در برنامه نرم افزار این راننده ثبت شود؟", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)

                Try
                    driver2 = txtinput_driver2_codemelli.Text
                Catch ex As Exception
                    driver2 = ""
                End Try

                Dim formDrivers = New Driver_form()
                ' In this branch isEdit is already True, so the first arm applies.
                If isEdit = True Then
                    formDrivers.Tag = "editDriver"
                Else
                    If vaziatElambar = True Then
                        formDrivers.Tag = "AddEnzebati"
                    Else
                        formDrivers.Tag = "AddDriver"
                    End If
                End If

                Dim idd = btnRemoveDriver2.Focus()
                formDrivers.ShowDialog()
            End If
        Else
            ' With an empty code box in edit mode, the key comes from btnAddDriver2.Tag, which the
            ' fill blocks in this method set to the ID of the driver last loaded.
            If txtinput_driver2_codemelli.Text = "" And isEdit Then
                Try
                    driver2 = btnAddDriver2.Tag.ToString
                Catch ex As Exception
                    driver2 = ""
                End Try

                Dim formDrivers = New Driver_form
                If vaziatElambar = True Then
                    formDrivers.Tag = "AddEnzebati"
                Else
                    formDrivers.Tag = "AddDriver"
                End If


                Dim idd = btnRemoveDriver2.Focus()
                Dim dresults1 = formDrivers.ShowDialog()
            Else
                ' Reached only when isEdit is False. driver2 becomes the found driver's ID, or
                ' empty when the code is unknown or the box is empty, and any exception also
                ' leaves it empty.
                Try
                    If txtinput_driver2_codemelli.Text <> "" Then
                        Dim qdriver = (From q1 In dbEntities.Driver Where q1.CodeMelli = txtinput_driver2_codemelli.Text
                                       Select q1).FirstOrDefault
                        If IsNothing(qdriver) Then
                            Dim resultmessagebox1 = MhclassLib.PersianMessageBox_Mhclass.Show("راننده با این کدملی در سیستم ثبت نشده است. آیا میخواهید در برنامه نرم افزار این راننده ثبت شود؟", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                            If isEdit = True Then
                                driver2 = txtinput_driver2_codemelli.Text
                            Else
                                driver2 = ""
                            End If

                        Else
                            driver2 = qdriver.ID
                        End If
                    Else
                        driver2 = txtinput_driver2_codemelli.Text
                    End If

                Catch ex As Exception
                    driver2 = ""
                End Try

                Dim formDrivers = New Driver_form()
                If isEdit = True Then
                    formDrivers.Tag = "editDriver"
                Else
                    If vaziatElambar = True Then
                        formDrivers.Tag = "AddEnzebati"
                        ' For AddEnzebati, driver2 is replaced by the ID in btnAddDriver2.Tag, and
                        ' Convert.ToString turns a Nothing Tag into an empty string.
                        driver2 = Convert.ToString(btnAddDriver2.Tag)
                    Else
                        formDrivers.Tag = "AddDriver"
                    End If

                End If


                btnRemoveDriver2.Focus()
                Dim dresults1 = formDrivers.ShowDialog()
            End If
        End If
        ' The flag is reset after every path, so the next call chooses AddDriver unless the flag
        ' is set again first.
        vaziatElambar = False

        btnRemoveDriver2.Focus()

        ' These stay Nothing and exist only to be passed to the click handlers near the end.
        Dim sender As Object = Nothing
        Dim e As Object = Nothing

        ' id_driver is read through the class name, so it is shared rather than tied to the dialog
        ' instance just closed. An empty value means no driver to load, so the flag is cleared and
        ' the fields keep what they already show.
        If IsNothing(Driver_form.id_driver) = True Or Driver_form.id_driver = "" Then
            txtinput_driver2_codemelli_update = False
            Exit Sub
        End If


        ' A new context is created so the query reads current database rows rather than entities
        ' already tracked by the previous context.
        dbEntities = New QuateZaEntities
        ' The text ID is converted to Double for the match, so "42" finds ID 42, while text that
        ' is not a number throws here.
        Dim q1Driverid1 = (From q1 In dbEntities.Driver Where q1.ID = CType(Driver_form.id_driver, Double)
                   Select q1).FirstOrDefault
        ' This second fill block repeats the earlier field mapping, this time for the record
        ' picked by the dialog's ID.
        txtNameDriver2.Text = q1Driverid1.Name
        txtFamilyDriver2.Text = q1Driverid1.Family
        txtHooshmandDriver2.Text = q1Driverid1.ShomareHooshmand
        Try
            txtShGavahinameDriver2.Text = q1Driverid1.ShomareGavahiname
        Catch ex As Exception

        End Try
        Try
            txtCityGavahinameDriver2.Text = q1Driverid1.MahalSodoorGavahiname
        Catch ex As Exception

        End Try
        Try
            txtCityGavahinameDriver2.Tag = q1Driverid1.Codeshahrsodoorgavahiname
        Catch ex As Exception

        End Try
        Try
            txtNameCityDriver2.Text = q1Driverid1.ShahrMahalSokoonat
        Catch ex As Exception

        End Try
        Try
            txtNameCityDriver2.Tag = q1Driverid1.codeShahrMahalSokoonat
        Catch ex As Exception

        End Try
        Try
            txtTelSabetDriver2.Text = q1Driverid1.Tel
        Catch ex As Exception

        End Try
        Try
            txtMobileDriver2.Text = q1Driverid1.ShomareMobile
        Catch ex As Exception

        End Try
        Try
            txtCodeMelliDriver2.Text = q1Driverid1.CodeMelli
        Catch ex As Exception

        End Try
        Try
            txtdrivershaba2.Text = q1Driverid1.ShabaBanki
        Catch ex As Exception

        End Try
        Try
            txtdriverbank2.Text = q1Driverid1.BankName
        Catch ex As Exception

        End Try
        Try
            btnAddDriver2.Tag = q1Driverid1.ID.ToString
        Catch ex As Exception

        End Try
        ' The Enzebati warning is shown again for the record loaded after the dialog.
        If q1Driverid1.Enzebati <> "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show(q1Driverid1.Enzebati.ToString, "اعتبارسنج ها", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End If


        ' The search and daily inquiry handlers run for driver 2 only when the first Pishfarz row
        ' has Ch_FarayandOnline set and the first CompanyInf row's Email differs from the fixed
        ' value.
        Dim v1 = dbEntities.Pishfarz.FirstOrDefault
        If v1.Ch_FarayandOnline = True Then
            Dim imageByteAct = (From p In dbEntities.CompanyInf Select p).FirstOrDefault
            If imageByteAct.Email <> "123sazesh" Then
                ' The handlers are called directly with a Nothing sender and Nothing event args.
                btnSearchDriver2_Click(sender, CType(e, RoutedEventArgs))
                btnEstelam_Driver2_Day_Click(sender, CType(e, RoutedEventArgs))
            End If

        End If


        ' The flag is cleared last so it stays set while the handlers above run.
        txtinput_driver2_codemelli_update = False

    End Sub

    ''' <summary>
    ''' Enter is marked handled so it goes no further, and then the update insert runs with True.
    ''' </summary>
    Private Sub Txtinput_navgan_hooshmand_KeyUp(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            e.Handled = True
            btnInsert_navgan_Click_update(True)
        End If
    End Sub

End Class
