' Sets up the waybill window when it loads, in one of two ways chosen by
' MainWindow.StateExportImport. In import mode it asks a yes/no question, clears the open mark on
' the waybill whose ID is in the window's Tag, and closes. Otherwise it defines the columns of the
' in-memory tables dt_Barnameh, dt_Sharayet and dt_Safar, sets the date-picker formats and the
' default Persian dates and times, and enables or shows controls from the first CompanyInf and
' Pishfarz rows. A non-empty Tag then means an existing waybill, which goes through UpdateDB and
' optional printing and copying. An empty or missing Tag means a new one, which gets loadPishfarz
' defaults and a yyyy/MM/dd short-date culture, and both paths end with jam once the fields hold
' their values.
Imports System.Data.Entity
Imports System.Globalization
Imports System.Linq
Imports System.Threading
Imports System.Windows
Imports Arash
Imports System.Runtime.InteropServices
Imports Stimulsoft.Base.Localization
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.IO.Compression
Partial Public Class Barnameh_form
    Private Sub Barnameh_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Import branch: clears the opend flag of the waybill whose ID is in Tag, then always
        ' closes. Any failure (non-numeric Tag, no matching row, save error) leaves the flag as
        ' it was and is shown when the window has a Tag; the window still closes.
        If MainWindow.StateExportImport = Resource1.mode_Import Then
            Dim fd As MessageBoxResult = PersianMessageBox_Mhclass.Show(Resource1.MB_moadelat_Emkan_Pazir, Resource1.ebtal, MsgMhButton.YesNo, MsgMhIcon.questions)
            Try
                Dim barnamehID As Integer = Convert.ToInt32(Tag.ToString)
                Dim cur_barnameh = (From p In dbEntities.Barnameh Where p.ID = barnamehID Select p).FirstOrDefault
                cur_barnameh.opend = False
                Dim ww = dbEntities.SaveChanges
            Catch ex As Exception
                If Tag IsNot Nothing Then PersianMessageBox_Mhclass.Show(ex.Message, "هشدار", MsgMhButton.OK, MsgMhIcon.Error)
            End Try
            Close()
        Else
            txtShomareBarnameh.Focus()

            ' These are the 34 columns of dt_Barnameh, named from Resource1 strings. A DataColumn
            ' built without a type is a String column, so only ID, faktor_Client and the two
            ' Elamiyeh_Perakandan columns (Long) and zaman_estekhdam (Integer) are typed. Values
            ' put into those five must convert to their type.
            Dim Col_ID As New DataColumn(Resource1.ID, GetType(Long))
            Dim Col_tarikhshart As New DataColumn(Resource1.Col_tarikhshart)
            Dim Col_Pishfarz As New DataColumn(Resource1.Col_Pishfarz)
            Dim Col_Client As New DataColumn(Resource1.Col_Client)
            Dim col_faktor_Client As New DataColumn(Resource1.Col_faktor_Client, GetType(Long))
            Dim col_elam_faktor_meghdar As New DataColumn(Resource1.col_elam_faktor_meghdar)
            Dim col_elam_faktor_date As New DataColumn(Resource1.col_elam_faktor_date)
            Dim col_state As New DataColumn(Resource1.col_state)
            Dim col_zaman_estekhdam As New DataColumn(Resource1.col_zaman_estekhdam, GetType(Integer))
            Dim col_Elamiyeh_Perakandan_kol As New DataColumn(Resource1.col_Elamiyeh_Perakandan_kol, GetType(Long))
            Dim col_Elamiyeh_Perakandan_mahane As New DataColumn(Resource1.col_Elamiyeh_Perakandan_mahane, GetType(Long))
            Dim col_tahvildahande As New DataColumn(Resource1.col_tahvildahande)
            Dim col_teadad_setad_pishnahadi As New DataColumn(Resource1.col_teadad_setad_pishnahadi)
            Dim col_teadad_setad_masire_tahvil_masire_pishnahadi As New DataColumn(Resource1.col_teadad_setad_masire_tahvil_masire_pishnahadi)
            Dim col_tarikh_tahvil As New DataColumn(Resource1.col_tarikh_tahvil)
            Dim col_tahvil_tajmii As New DataColumn(Resource1.col_tahvil_tajmii)
            Dim col_simcardservicetype As New DataColumn(Resource1.col_simcardservicetype)
            Dim col_simcardservicetypename As New DataColumn(Resource1.col_simcardservicetypename)
            Dim col_simcardservicetel_service As New DataColumn(Resource1.col_simcardservicetel_service)
            Dim col_tarikhsodoor As New DataColumn(Resource1.col_tarikhsodoor)
            Dim col_saatsodoor As New DataColumn(Resource1.col_saatsodoor)
            Dim col_shakhstahvilgirande As New DataColumn(Resource1.col_shakhstahvilgirande)
            Dim col_tarikhshakhstahvilgirande As New DataColumn(Resource1.col_tarikhshakhstahvilgirande)
            Dim col_shakhscodemeli As New DataColumn(Resource1.col_shakhscodemeli)
            Dim col_bimenameh As New DataColumn(Resource1.col_bimenameh)
            Dim col_tarikhbimenameh As New DataColumn(Resource1.col_tarikhbimenameh)
            Dim col_meghdarbimenameh As New DataColumn(Resource1.col_meghdarbimenameh)
            Dim col_tozihat As New DataColumn(Resource1.col_tozihat)
            Dim col_tavaldodshakhshaghighipardakhtkonande As New DataColumn(Resource1.col_tavaldodshakhshaghighipardakhtkonande)
            Dim col_shomarehsabtshakhshaghighipardakhtkonande As New DataColumn(Resource1.col_shomarehsabtshakhshaghighipardakhtkonande)
            Dim col_nationalcodetavaldodshakhshaghighipardakhtkonande As New DataColumn(Resource1.col_nationalcodetavaldodshakhshaghighipardakhtkonande)
            Dim col_tarikhtavaldodshakhshaghighipardakhtkonande As New DataColumn(Resource1.col_tarikhtavaldodshakhshaghighipardakhtkonande)
            Dim col_tavalodmodiramelsherkatpardakhtkonande As New DataColumn(Resource1.col_tavalodmodiramelsherkatpardakhtkonande)
            Dim col_shomarehsabtmodiramelsherkatpardakhtkonande As New DataColumn(Resource1.col_shomarehsabtmodiramelsherkatpardakhtkonande)

            ' Add order fixes each column's ordinal, so any read by index depends on this
            ' sequence. The tables must not already hold these names, because adding a duplicate
            ' name throws DuplicateNameException. If the handler runs a second time on the same
            ' tables, that happens here.
            dt_Barnameh.Columns.Add(Col_ID)
            dt_Barnameh.Columns.Add(Col_tarikhshart)
            dt_Barnameh.Columns.Add(Col_Pishfarz)
            dt_Barnameh.Columns.Add(Col_Client)
            dt_Barnameh.Columns.Add(col_faktor_Client)
            dt_Barnameh.Columns.Add(col_elam_faktor_meghdar)
            dt_Barnameh.Columns.Add(col_elam_faktor_date)
            dt_Barnameh.Columns.Add(col_state)
            dt_Barnameh.Columns.Add(col_zaman_estekhdam)
            dt_Barnameh.Columns.Add(col_Elamiyeh_Perakandan_kol)
            dt_Barnameh.Columns.Add(col_Elamiyeh_Perakandan_mahane)
            dt_Barnameh.Columns.Add(col_tahvildahande)
            dt_Barnameh.Columns.Add(col_teadad_setad_pishnahadi)
            dt_Barnameh.Columns.Add(col_teadad_setad_masire_tahvil_masire_pishnahadi)
            dt_Barnameh.Columns.Add(col_tarikh_tahvil)
            dt_Barnameh.Columns.Add(col_tahvil_tajmii)
            dt_Barnameh.Columns.Add(col_simcardservicetype)
            dt_Barnameh.Columns.Add(col_simcardservicetypename)
            dt_Barnameh.Columns.Add(col_simcardservicetel_service)
            dt_Barnameh.Columns.Add(col_tarikhsodoor)
            dt_Barnameh.Columns.Add(col_saatsodoor)
            dt_Barnameh.Columns.Add(col_shakhstahvilgirande)
            dt_Barnameh.Columns.Add(col_tarikhshakhstahvilgirande)
            dt_Barnameh.Columns.Add(col_shakhscodemeli)
            dt_Barnameh.Columns.Add(col_bimenameh)
            dt_Barnameh.Columns.Add(col_tarikhbimenameh)
            dt_Barnameh.Columns.Add(col_meghdarbimenameh)
            dt_Barnameh.Columns.Add(col_tozihat)
            dt_Barnameh.Columns.Add(col_tavaldodshakhshaghighipardakhtkonande)
            dt_Barnameh.Columns.Add(col_shomarehsabtshakhshaghighipardakhtkonande)
            dt_Barnameh.Columns.Add(col_nationalcodetavaldodshakhshaghighipardakhtkonande)
            dt_Barnameh.Columns.Add(col_tarikhtavaldodshakhshaghighipardakhtkonande)
            dt_Barnameh.Columns.Add(col_tavalodmodiramelsherkatpardakhtkonande)
            dt_Barnameh.Columns.Add(col_shomarehsabtmodiramelsherkatpardakhtkonande)

            ' These are new DataColumn objects even where the names repeat dt_Barnameh's, because
            ' one DataColumn can belong to only one table and re-adding it to another throws.
            ' Unlike in dt_Barnameh, faktor_Client, Elamiyeh_Perakandan_kol and zaman_estekhdam
            ' are untyped String columns here, while ID stays Long.
            Dim col2_ID As New DataColumn(Resource1.ID, GetType(Long))
            Dim col_nationalcodetavalodmodiramelsherkatpardakhtkonande As New DataColumn(Resource1.col_nationalcodetavalodmodiramelsherkatpardakhtkonande)
            Dim col_tarikhtavalodmodiramelsherkatpardakhtkonande As New DataColumn(Resource1.col_tarikhtavalodmodiramelsherkatpardakhtkonande)
            Dim col_modatbimeh As New DataColumn(Resource1.col_modatbimeh)
            Dim col2_faktor_Client As New DataColumn(Resource1.Col_faktor_Client)
            Dim col2_Elamiyeh_Perakandan_kol As New DataColumn(Resource1.col_Elamiyeh_Perakandan_kol)
            Dim col2_zaman_estekhdam As New DataColumn(Resource1.col_zaman_estekhdam)
            Dim col_z_jarime_takhir_tahvil As New DataColumn(Resource1.col_z_jarime_takhir_tahvil)
            Dim col_meghdar_jarime_takhir_tahvil_kol As New DataColumn(Resource1.col_meghdar_jarime_takhir_tahvil_kol)
            Dim col_meghdar_jarime_takhir_tahvil_mahane_kol As New DataColumn(Resource1.col_meghdar_jarime_takhir_tahvil_mahane_kol)
            Dim col_hade_aghal_tedad_bala As New DataColumn(Resource1.col_hade_aghal_tedad_bala)
            Dim col_jarime_eshtebah_bala As New DataColumn(Resource1.col_jarime_eshtebah_bala)
            Dim col_modat_preparation_barategery_bala As New DataColumn(Resource1.col_modat_preparation_barategery_bala)
            Dim col_asar_rogard_bar_sharayet_bala As New DataColumn(Resource1.col_asar_rogard_bar_sharayet_bala)
            Dim col_no_bime_bala As New DataColumn(Resource1.col_no_bime_bala)
            Dim col_meghdar_jarime_shekast_code_fada As New DataColumn(Resource1.col_meghdar_jarime_shekast_code_fada)
            Dim col_jarime_az_mabaghe_shekafe_shodeh As New DataColumn(Resource1.col_jarime_az_mabaghe_shekafe_shodeh)
            Dim col_sheghl As New DataColumn(Resource1.col_sheghl)
            Dim col_nekat_mehm_nesbat_be_co As New DataColumn(Resource1.col_nekat_mehm_nesbat_be_co)
            Dim col_elam_faktor_meghdar_service As New DataColumn(Resource1.col_elam_faktor_meghdar_service)
            Dim col_tahvil_nasb As New DataColumn(Resource1.col_tahvil_nasb)

            ' dt_Sharayet gets 21 columns, ID first, in this order.
            dt_Sharayet.Columns.Add(col2_ID)
            dt_Sharayet.Columns.Add(col_nationalcodetavalodmodiramelsherkatpardakhtkonande)
            dt_Sharayet.Columns.Add(col_tarikhtavalodmodiramelsherkatpardakhtkonande)
            dt_Sharayet.Columns.Add(col_modatbimeh)
            dt_Sharayet.Columns.Add(col2_faktor_Client)
            dt_Sharayet.Columns.Add(col2_Elamiyeh_Perakandan_kol)
            dt_Sharayet.Columns.Add(col2_zaman_estekhdam)
            dt_Sharayet.Columns.Add(col_z_jarime_takhir_tahvil)
            dt_Sharayet.Columns.Add(col_meghdar_jarime_takhir_tahvil_kol)
            dt_Sharayet.Columns.Add(col_meghdar_jarime_takhir_tahvil_mahane_kol)
            dt_Sharayet.Columns.Add(col_hade_aghal_tedad_bala)
            dt_Sharayet.Columns.Add(col_jarime_eshtebah_bala)
            dt_Sharayet.Columns.Add(col_modat_preparation_barategery_bala)
            dt_Sharayet.Columns.Add(col_asar_rogard_bar_sharayet_bala)
            dt_Sharayet.Columns.Add(col_no_bime_bala)
            dt_Sharayet.Columns.Add(col_meghdar_jarime_shekast_code_fada)
            dt_Sharayet.Columns.Add(col_jarime_az_mabaghe_shekafe_shodeh)
            dt_Sharayet.Columns.Add(col_sheghl)
            dt_Sharayet.Columns.Add(col_nekat_mehm_nesbat_be_co)
            dt_Sharayet.Columns.Add(col_elam_faktor_meghdar_service)
            dt_Sharayet.Columns.Add(col_tahvil_nasb)

            ' dt_Safar has no ID column, and all 16 of its columns are String.
            Dim col_saatSafarStart As New DataColumn(Resource1.col_saatSafarStart)
            Dim col_saatSafarEnd As New DataColumn(Resource1.col_saatSafarEnd)
            Dim col_tarikhSafarStart As New DataColumn(Resource1.col_tarikhSafarStart)
            Dim col_tarikhSafarEnd As New DataColumn(Resource1.col_tarikhSafarEnd)
            Dim col_tedad_nafarat As New DataColumn(Resource1.col_tedad_nafarat)
            Dim col_Zarib_karshenasi As New DataColumn(Resource1.col_Zarib_karshenasi)
            Dim col_saatTakhirAmadan As New DataColumn(Resource1.col_saatTakhirAmadan)
            Dim col_onvan_nahayi_service As New DataColumn(Resource1.col_onvan_nahayi_service)
            Dim col_darsad_komision_kargozar As New DataColumn(Resource1.col_darsad_komision_kargozar)
            Dim col_haghe_komision_karshenas As New DataColumn(Resource1.col_haghe_komision_karshenas)
            Dim col_darsad_haghe_komision_sherkat As New DataColumn(Resource1.col_darsad_haghe_komision_sherkat)
            Dim col_tahvil_keshandenh As New DataColumn(Resource1.col_tahvil_keshandenh)
            Dim col_aks_arz_shode_sanad As New DataColumn(Resource1.col_aks_arz_shode_sanad)
            Dim col_tarikh_aghd_ghord As New DataColumn(Resource1.col_tarikh_aghd_ghord)
            Dim col_shomareh_ghord As New DataColumn(Resource1.col_shomareh_ghord)
            Dim col_tozihat_zirbana_peimankar As New DataColumn(Resource1.col_tozihat_zirbana_peimankar)

            dt_Safar.Columns.Add(col_saatSafarStart)
            dt_Safar.Columns.Add(col_saatSafarEnd)
            dt_Safar.Columns.Add(col_tarikhSafarStart)
            dt_Safar.Columns.Add(col_tarikhSafarEnd)
            dt_Safar.Columns.Add(col_tedad_nafarat)
            dt_Safar.Columns.Add(col_Zarib_karshenasi)
            dt_Safar.Columns.Add(col_saatTakhirAmadan)
            dt_Safar.Columns.Add(col_onvan_nahayi_service)
            dt_Safar.Columns.Add(col_darsad_komision_kargozar)
            dt_Safar.Columns.Add(col_haghe_komision_karshenas)
            dt_Safar.Columns.Add(col_darsad_haghe_komision_sherkat)
            dt_Safar.Columns.Add(col_tahvil_keshandenh)
            dt_Safar.Columns.Add(col_aks_arz_shode_sanad)
            dt_Safar.Columns.Add(col_tarikh_aghd_ghord)
            dt_Safar.Columns.Add(col_shomareh_ghord)
            dt_Safar.Columns.Add(col_tozihat_zirbana_peimankar)

            ' Long format applies to the seven date pickers set here and below; other pickers keep
            ' the format set in markup.
            txtTarikhSodoor.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
            txtTarikhSafarStart.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
            txtTarikhTahvil.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
            txtTarikhBimeNameh.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long

            txttarikhshakhstahvilgirande.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
            txttarikhtavaldodshakhshaghighipardakhtkonande.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
            txttarikhtavalodmodiramelsherkatpardakhtkonande.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long


            ' Every default date below derives from this one Persian date built from the local
            ' clock, so all of them agree even if the load crosses midnight.
            Dim pn = New PersianDate(Now)

            ' This value is replaced three lines down by the next day's date, so the delivery date
            ' ends up as tomorrow.
            txtTarikhTahvil.Text = pn.ToString
            txttarikhshakhstahvilgirande.Text = ""
            txttarikhtavaldodshakhshaghighipardakhtkonande.Text = ""
            txttarikhtavalodmodiramelsherkatpardakhtkonande.Text = ""
            txtTarikhSafarStart.Text = pn.ToString
            ' "HH:mm" is a 24-hour, zero-padded time, e.g. 2:05 PM becomes 14:05. Start and end
            ' both start at the same minute.
            txtSaatSafarStart.Text = DateTime.Now.ToString("HH:mm")
            txtSaatSafarEnd.Text = DateTime.Now.ToString("HH:mm")
            txtTarikhTahvil.Text = pn.AddDays(1).ToString

            ' Runs that button's click logic directly, passing on the Loaded event's sender and
            ' arguments, after the default dates are in place.
            btnflean1111_Click(sender, e)

            Try
                ' Only the first CompanyInf row is read. If there is none, cmp is Nothing, the
                ' check further down throws, and the outer Catch clears txtelambar_sh.
                Dim cmp = (From p In dbEntities.CompanyInf Select p).FirstOrDefault

                Try
                    ' The stored value is split on '*' and only the first segment is shown. For
                    ' example, "A*B" shows A, and a value with no '*' shows whole. A Nothing value
                    ' or a missing row throws, and the label falls back to its "none" caption.
                    Dim ww = cmp.nobatdehi_elambar.Split("*")
                    lblelambar.Content = "صاحب آگهی:  " & ww(0)
                Catch ex As Exception
                    lblelambar.Content = "صاحب آگهی: ندارد"
                End Try
                ' In VB a Nothing string compares equal to "", so a missing or empty value both
                ' leave the button in its markup state. The button is only ever enabled here,
                ' never disabled.
                If cmp.nobatdehi_elambar <> "" And Not IsNothing(cmp.nobatdehi_elambar) Then
                    btnchooseelambar.IsEnabled = True
                End If

            Catch ex As Exception
                txtelambar_sh.Text = ""
            End Try

            Try
                ' This second block reads CompanyInf again on its own. Its failures are swallowed,
                ' so on a missing row the controls keep their markup state.
                Dim cmp = (From p In dbEntities.CompanyInf Select p).FirstOrDefault
                ' A True masiryab_Elzam enables route selection. Any other value leaves
                ' btnSelectWay as the markup set it.
                If cmp.masiryab_Elzam = True Then btnSelectWay.IsEnabled = True
                ' A Nothing haghsazmanok counts as False through IsNothing. So Nothing or False
                ' disables both the fee box and its checkbox, and only True enables them.
                If cmp.haghsazmanok = False Or IsNothing(cmp.haghsazmanok) Then
                    txtHaghSazman.IsEnabled = False
                    Ch_AsarHaghSazmanKolKeraye.IsEnabled = False
                Else
                    txtHaghSazman.IsEnabled = True
                    Ch_AsarHaghSazmanKolKeraye.IsEnabled = True
                End If

            Catch ex As Exception
            End Try
            ' Unlike the CompanyInf reads, this lookup is not inside a Try. With no Pishfarz row,
            ' cur_pishfarz is Nothing and the property read throws out of the handler.
            Dim ch = From p In dbEntities.Pishfarz Select p
            Dim cur_pishfarz As Pishfarz = ch.FirstOrDefault
            ' Exactly one of the two labels is made visible. Both branches write their marker to
            ' label _1's Tag, so that Tag records the case even when label _1 stays hidden.
            If cur_pishfarz.BarTakhBaskollAddTolazemoldaryaft = True Then
                lbl_BarTakhBaskollAddTolazemoldaryaft_1.Visibility = Windows.Visibility.Visible
                lbl_BarTakhBaskollAddTolazemoldaryaft_1.Tag = Resource1.shoroyi
            Else
                lbl_BarTakhBaskollAddTolazemoldaryaft_2.Visibility = Windows.Visibility.Visible
                lbl_BarTakhBaskollAddTolazemoldaryaft_1.Tag = Resource1.paytakht
            End If

            Try
                ' A missing Tag makes ToString throw, and mee becomes "". So mee is empty both for
                ' no Tag and for an empty-string Tag, and both take the new-waybill path.
                mee = Convert.ToString(Tag.ToString())
            Catch ex As Exception
                mee = ""
            End Try
            ' A non-empty Tag marks an existing waybill. The existing-record steps below run only
            ' in this branch.
            If mee <> "" Then
                Call UpdateDB()
                ' Code200 and copystatus are tested only after UpdateDB has returned, so they are
                ' read as they stand after UpdateDB.
                If Code200 Then
                    Call Code200print()
                End If
                If copystatus Then
                    ' CInt needs Tag to hold an integral value here. A non-numeric Tag throws, and
                    ' nothing in this branch catches it.
                    Call Copy(CInt(Tag))
                End If

                ' Pishfarz is re-read here rather than reusing cur_pishfarz. With no row, the With
                ' block throws on the first property access.
                Dim pishfarz_komision As Pishfarz = (From p In dbEntities.Pishfarz Select p).FirstOrDefault
                With pishfarz_komision
                    If .Ch_komisionexit = True Then
                        ' The warning is shown with Yes/No buttons, and the answer is not used.
                        ' The load continues to jam either way.
                        PersianMessageBox_Mhclass.Show(Resource1.komision_az_meghdar_takhsis_bishtar_shod, "", MsgMhButton.YesNo, MsgMhIcon.none)
                    End If
                End With
                ' jam runs last in this branch, after UpdateDB and any copy have filled the
                ' fields.
                jam()

            Else
                ' For a new waybill, defaults come from loadPishfarz before the issue date and
                ' time are set. The next two assignments therefore take precedence over any value
                ' loadPishfarz puts in those two fields.
                loadPishfarz()
                txtTarikhSodoor.Text = pn.ToString
                txtsaat.Text = DateTime.Now.ToString("HH:mm")
                Dim currentCulture As CultureInfo = CultureInfo.CurrentCulture
                Dim cultureName As String = currentCulture.Name
                ' CreateSpecificCulture returns a new, writable CultureInfo for the current
                ' culture's name. The thread's own CurrentCulture may be read-only, and setting a
                ' pattern on it would throw.
                Dim UpdatedCulture = CultureInfo.CreateSpecificCulture(cultureName)

                ' From here on, short dates on this thread format and parse as year/month/day. For
                ' example, the Gregorian 5 March 2024 formats as 2024/03/05. This lasts beyond
                ' this window, and it is set only on the new-waybill path.
                UpdatedCulture.DateTimeFormat.ShortDatePattern = "yyyy/MM/dd"
                Thread.CurrentThread.CurrentCulture = UpdatedCulture
                ' The company-specific label is hidden only for new waybills. Existing ones keep
                ' its markup visibility.
                lblmakhsoossherkat.Visibility = Windows.Visibility.Hidden
                jam()
                ' Focus moves to the window itself, replacing the earlier focus on the
                ' waybill-number box, and the Boolean success result is kept in ec.
                Dim ec = Focus()
            End If


        End If
    End Sub
End Class
