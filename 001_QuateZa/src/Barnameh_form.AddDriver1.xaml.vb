' Fills the first-driver fields of the Barnameh window from the Driver table, using the
' national-code text box as the lookup key and Driver_form as a modal editor. AddDriver1 picks one
' of three paths from whether that box is empty and whether checkCodeMelli is set. Each path puts
' a value in driver1, sets the dialog's Tag to a mode string and shows the dialog. After it
' closes, the ID left in Driver_form.id_driver decides whether the fields are refilled from a
' fresh context and the online lookups run. The txtinput_driver1_codemelli_update flags and
' vaziatElambar are class state that this method resets on the way out.
Imports System.Data
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Media.Effects
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports Microsoft.WindowsAPICodePack.Shell

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    Private dbContext As QuateZaEntities

#Region "11111-Driver1"

    ''' <summary>
    ''' checkCodeMelli selects the mode. True with a code typed looks the code up first. True with
    ''' an empty box reopens the driver already chosen. False goes to the editor with whatever ID
    ''' the lookup or the button tag gives.
    ''' </summary>
    Private Sub AddDriver1(checkCodeMelli As Boolean)
        If Not txtinput_driver1_codemelli.Text = "" And checkCodeMelli Then
            ' FirstOrDefault returns Nothing when no row has this code, which the next test uses
            ' to tell a known driver from a new one. If several rows share the code, the first one
            ' returned is used.
            Dim get_driver_id = (From d In dbEntities.Driver
                                 Where d.CodeMelli = txtinput_driver1_codemelli.Text
                                 Select d).FirstOrDefault
            If Not IsNothing(get_driver_id) Then
                ' Marks driver 1, not driver 2, as the one being updated and keeps its row ID. The
                ' flag is cleared again at the early exit or at the end of the method.
                txtinput_driver1_codemelli_update = True
                txtinput_driver2_codemelli_update = False
                txtinput_driver1_codemelli_update_value = get_driver_id.ID
                Dim msgres As MessageBoxResult = PersianMessageBox_Mhclass.Show(" راننده با این کد ملی در سامانه موجود است آیا قصد ویرایش اطلاعات راننده را دارید؟ ", "", MsgMhButton.YesNo, MsgMhIcon.Exclamation)
                If msgres = MessageBoxResult.Yes Then
                    Try
                        ' driver1 carries the typed national code into the editor on this path.
                        ' The Catch leaves it empty if reading the box fails.
                        driver1 = txtinput_driver1_codemelli.Text
                    Catch ex As Exception
                        driver1 = ""
                    End Try
                    Dim nc As New Driver_form
                    nc.Tag = "Barnameh_form"
                    Dim d_focus = Me.btnRemoveDriver1.Focus
                    Dim rs = nc.ShowDialog
                    ' Reads the record again from the database after the editor closes so that
                    ' values changed in Driver_form are shown. If the user answers No, the fields
                    ' come from the first lookup instead.
                    dbEntities.Entry(get_driver_id).Reload()
                End If
                ' These fields are filled whether or not the user chose to edit. These three lines
                ' are unguarded; in the blocks below, each Try lets one failing assignment leave
                ' its box unchanged while the rest still fill.
                txtNameDriver1.Text = get_driver_id.Name
                txtFamilyDriver1.Text = get_driver_id.Family
                txtHooshmandDriver1.Text = get_driver_id.ShomareHooshmand
                Try
                    txtShGavahinameDriver1.Text = get_driver_id.ShomareGavahiname
                Catch ex As Exception

                End Try
                Try
                    txtCityGavahinameDriver1.Text = get_driver_id.MahalSodoorGavahiname
                Catch ex As Exception

                End Try
                Try
                    txtCityGavahinameDriver1.Tag = get_driver_id.Codeshahrsodoorgavahiname
                Catch ex As Exception

                End Try

                Try
                    txtNameCityDriver1.Text = get_driver_id.ShahrMahalSokoonat
                Catch ex As Exception

                End Try
                Try
                    txtNameCityDriver1.Tag = get_driver_id.codeShahrMahalSokoonat
                Catch ex As Exception

                End Try

                Try
                    txtTelSabetDriver1.Text = get_driver_id.Tel
                Catch ex As Exception

                End Try
                Try
                    txtMobileDriver1.Text = get_driver_id.ShomareMobile
                Catch ex As Exception

                End Try
                Try
                    txtCodeMelliDriver1.Text = get_driver_id.CodeMelli
                Catch ex As Exception

                End Try

                Try
                    txtdrivershaba1.Text = get_driver_id.ShabaBanki
                Catch ex As Exception

                End Try
                Try
                    txtdriverbank1.Text = get_driver_id.BankName
                Catch ex As Exception

                End Try
                Try
                    btnAddDriver1.Tag = get_driver_id.ID.ToString
                Catch ex As Exception

                End Try
                ' Shows the Enzebati text as a warning only when it is not empty.
                If Not get_driver_id.Enzebati = "" Then
                    PersianMessageBox_Mhclass.Show(get_driver_id.Enzebati.ToString(), "", MsgMhButton.OK, MsgMhIcon.Warning)
                End If
            Else
                ' The prompt has only an OK button, so its result does not change the flow and the
                ' editor opens next.
                Dim msgres As MessageBoxResult = PersianMessageBox_Mhclass.Show(" راننده با این کد ملی در سامانه موجود نیست آیا قصد اشتراک گذاری راننده را دارید؟ ", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Try
                    driver1 = txtinput_driver1_codemelli.Text
                Catch ex As Exception
                    driver1 = ""
                End Try
                Dim nc As New Driver_form
                If checkCodeMelli Then
                    nc.Tag = "Barnameh_form"
                ElseIf vaziatElambar = True Then
                    nc.Tag = "elambar"
                Else
                    nc.Tag = "driver"
                End If

                Dim d_focus = Me.btnRemoveDriver1.Focus
                Dim rs = nc.ShowDialog
            End If
        ElseIf txtinput_driver1_codemelli.Text = "" And checkCodeMelli Then
            Try
                ' With no code typed, the ID stored on btnAddDriver1.Tag by an earlier fill is
                ' passed instead. The Catch covers a Tag that is Nothing and leaves driver1 empty.
                driver1 = btnAddDriver1.Tag.ToString
            Catch ex As Exception
                driver1 = ""
            End Try
            Dim nc As New Driver_form
            ' The Tag tells Driver_form which caller it serves: elambar when vaziatElambar is set,
            ' otherwise driver.
            If vaziatElambar = True Then
                nc.Tag = "elambar"
            Else
                nc.Tag = "driver"
            End If

            Dim d_focus = Me.btnRemoveDriver1.Focus
            Dim rs = nc.ShowDialog
        Else
            ' This path runs only when checkCodeMelli is False. A found code gives driver1 the row
            ' ID. An unknown code shows the prompt and leaves driver1 empty. An empty box copies
            ' the empty text.
            Try
                If Not txtinput_driver1_codemelli.Text = "" Then
                    Dim get_driver_id = (From d In dbEntities.Driver
                                         Where d.CodeMelli = txtinput_driver1_codemelli.Text
                                         Select d).FirstOrDefault
                    If IsNothing(get_driver_id) Then
                        Dim msgres2 As MessageBoxResult = PersianMessageBox_Mhclass.Show(" راننده با این کد ملی در سامانه موجود نیست آیا قصد اشتراک گذاری راننده را دارید؟ ", "", MsgMhButton.OK, MsgMhIcon.Warning)
                        If checkCodeMelli Then
                            driver1 = txtinput_driver1_codemelli.Text
                        Else
                            driver1 = ""
                        End If
                    Else
                        driver1 = get_driver_id.ID
                    End If
                Else
                    driver1 = txtinput_driver1_codemelli.Text
                End If
            Catch ex As Exception
                driver1 = ""
            End Try
            Dim nc As New Driver_form
            If checkCodeMelli Then
                nc.Tag = "Barnameh_form"
            Else
                If vaziatElambar = True Then
                    nc.Tag = "elambar"
                    ' In elambar mode the button's stored ID replaces whatever the lookup above
                    ' put in driver1. For example, if the code matches row 7 while the button tag
                    ' holds "3", the result is driver1 = "3".
                    Try
                        driver1 = btnAddDriver1.Tag.ToString
                    Catch ex As Exception
                        driver1 = ""
                    End Try
                Else
                    nc.Tag = "driver"
                End If

            End If
            Dim d_focus = Me.btnRemoveDriver1.Focus
            Dim rs = nc.ShowDialog
        End If
        ' vaziatElambar applies to one call only, so it is cleared whichever path ran.
        vaziatElambar = False
        Dim d_focusq = Me.btnRemoveDriver1.Focus
        ' If the editor returned no driver ID, the shared update flag is reset and the method stops
        ' here. The fields keep whatever was filled above.
        If (IsNothing(Driver_form.id_driver) Or Driver_form.id_driver = "") Then
            txtinput_driver1_codemelli_update = False
            Exit Sub
        End If
        ' A new context makes the query read the row as the editor left it, because an existing
        ' context keeps the values of a Driver it already tracks. This also replaces dbEntities
        ' for the rest of the class.
        dbEntities = New QuateZaEntities
        ' Driver_form.id_driver is read through the type name. It is therefore shared state and is
        ' still set after the dialog instance is gone.
        Dim driver = (From d In dbEntities.Driver
                      Where d.ID = Driver_form.id_driver
                      Select d).FirstOrDefault

        ' Uses the same field mapping as the earlier fill, now from the freshly read row.
        ' btnAddDriver1.Tag gets the ID so that a later call with an empty code box can reopen
        ' this driver.
        txtNameDriver1.Text = driver.Name
        txtFamilyDriver1.Text = driver.Family
        txtHooshmandDriver1.Text = driver.ShomareHooshmand
        Try
            txtShGavahinameDriver1.Text = driver.ShomareGavahiname
        Catch ex As Exception
        End Try
        Try
            txtCityGavahinameDriver1.Text = driver.MahalSodoorGavahiname
        Catch ex As Exception

        End Try
        Try
            txtCityGavahinameDriver1.Tag = driver.Codeshahrsodoorgavahiname
        Catch ex As Exception

        End Try
        Try
            txtNameCityDriver1.Text = driver.ShahrMahalSokoonat
        Catch ex As Exception

        End Try
        Try
            txtNameCityDriver1.Tag = driver.codeShahrMahalSokoonat
        Catch ex As Exception

        End Try

        Try
            txtTelSabetDriver1.Text = driver.Tel
        Catch ex As Exception

        End Try
        Try
            txtMobileDriver1.Text = driver.ShomareMobile
        Catch ex As Exception

        End Try
        Try
            txtCodeMelliDriver1.Text = driver.CodeMelli
        Catch ex As Exception

        End Try

        Try
            txtdrivershaba1.Text = driver.ShabaBanki
        Catch ex As Exception

        End Try
        Try
            txtdriverbank1.Text = driver.BankName
        Catch ex As Exception

        End Try
        Try
            btnAddDriver1.Tag = driver.ID.ToString
        Catch ex As Exception

        End Try

        If Not driver.Enzebati = "" Then
            Dim msgres3 As MessageBoxResult = PersianMessageBox_Mhclass.Show(driver.Enzebati.ToString(), "", MsgMhButton.OK, MsgMhIcon.Warning)
        End If

        ' Online lookups run only when the first Pishfarz row has Ch_FarayandOnline set and the
        ' first CompanyInf row has a non-empty Email.
        Dim pishfarz = dbEntities.Pishfarz.FirstOrDefault
        If pishfarz.Ch_FarayandOnline = True Then
            Dim con = dbEntities.CompanyInf.Select(Function(p) p).FirstOrDefault
            If Not con.Email = "" Then
                ' Both click handlers are called directly with Nothing for sender and event args,
                ' as if the buttons were pressed. The search runs first, then
                ' btnEstelam_Driver1_Day_Click.
                btnSearchDriver1_Click(Nothing, Nothing)
                btnEstelam_Driver1_Day_Click(Nothing, Nothing)
            End If
        End If


        ' Cleared last so the next lookup starts out as not an update.
        txtinput_driver1_codemelli_update = False
    End Sub
#End Region

End Class
