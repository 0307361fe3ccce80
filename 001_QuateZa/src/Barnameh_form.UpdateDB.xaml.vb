Imports System.IO.Compression
Imports System.Media
Imports System.Windows.Media.Animation

Imports System.Windows.Threading
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Controls.Primitives
Imports Arash
Imports QuateZa.NewBarnameh_Form
Imports JntNum2Text
Imports MD.PersianDateTime.Standard
Imports MhclassLib
Imports MhclassLib.Log
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Win32
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Newtonsoft.Json
Imports NobatClient.Kaveh_Towzin
Imports Stimulsoft.Report
Imports ValueType


Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>
    ''' Loads the bill whose ID is in the window's Tag into every field, grid and flag of the form,
    ''' then runs the form's totals. Three flags steer it: copystatus, AdminUpdate and Code200.
    ''' Several steps overwrite earlier ones, so a field's final value depends on order. For
    ''' example, the issue date is set from the bill and then replaced with the current date for a
    ''' bill that is not final. Most reads have their own Try, so one unreadable column does not
    ''' stop the others from loading.
    ''' </summary>
    Protected Sub UpdateDB()
        ' Tag must hold the bill ID as integer text. A Tag of Nothing or a non-numeric one throws
        ' here, outside any Try, so the exception reaches the caller and nothing is loaded.
        Dim IDBarname_ As Integer = Convert.ToInt32(Me.Tag.ToString())
        ' FirstOrDefault gives Nothing when no bill has this ID. Setting opend below is inside a
        ' Try, but the later reads of ItemBarname are not, so the row is expected to exist.
        Dim ItemBarname = dbEntities.Barnameh.FirstOrDefault(Function(x) x.ID = IDBarname_)

        ' The bill is marked opened and saved before any field is filled. SaveChanges commits
        ' every change dbEntities is tracking, not only this flag. A failed save is swallowed and
        ' loading carries on.
        Try
            ItemBarname.opend = True
            dbEntities.SaveChanges()
        Catch ex As Exception

        End Try

        ' nahaiShode keeps the bill's SabtNahai value for use outside this method.
        nahaiShode = ItemBarname.SabtNahai

        ' Default settings come from the first Pishfarz row. With an empty table this is Nothing,
        ' and the first default read below throws outside any Try.
        Dim ItemsPishfarz = dbEntities.Pishfarz.FirstOrDefault()

        ' Under AdminUpdate or Code200 the two percentage Tags keep the value stored with the
        ' bill. Otherwise they take the current default, so an ordinary reopen uses the present
        ' rate. In each branch both boxes get the same percentage.
        If AdminUpdate = True Or Code200 = True Then
            txtArzeshafzoodeBime.Tag = ItemBarname.DarsadArzeshafzoodeBime
            txtMaliatKomisiomKham.Tag = ItemBarname.DarsadArzeshafzoodeBime
        Else
            txtArzeshafzoodeBime.Tag = ItemsPishfarz.DarsadMaliatBarArzeshAfzoode
            txtMaliatKomisiomKham.Tag = ItemsPishfarz.DarsadMaliatBarArzeshAfzoode
        End If
        txtArzeshafzoodeBime.Text = ItemBarname.ArzeshafzoodeBime
        txtMaliatKomisiomKham.Text = ItemBarname.MaliatKomisiomKham
        ' This default percentage is shown only until the stored DarsadKomisiomKham is written
        ' into the same box further down.
        txtDarsadKomisiomKham.Text = ItemsPishfarz.DarsadKomisionAzKerayePaye

        Try
            txtDarsadKomisiomKham.Tag = ItemsPishfarz.DarsadKomisionAzKerayePaye
        Catch ex As Exception

        End Try

        ' newbarname is True when the bill is not yet final or when it is being copied. For
        ' example, a final bill opened with copystatus True still counts as new here.
        Dim newbarname As Boolean? = (Not ItemBarname.SabtNahai)
        newbarname = If(copystatus, True, newbarname)

        If newbarname Then
            txtTarikhSodoor.Text = ItemBarname.TarikhSodoor
            txtsaat.Text = ItemBarname.saat
            Dim PakiItems As Object = Nothing
            ' For a new or copied bill the serial does not come from the bill. It comes from the
            ' first BarnameMasrafi row with Vaziat True. PakiItems is typed Object, so Serial is
            ' resolved late-bound, and ?. passes Nothing to SplitSerial when no row matches.
            PakiItems = dbEntities.BarnameMasrafi.Where(Function(x) x.Vaziat = True).Select(Function(x) x).FirstOrDefault
            ' SplitSerial returns a pair. Item1 goes to the right-hand box and Item2 to the
            ' left-hand one, the same pairing used for a final bill below.
            txtSerialBarnamehR.Text = SplitSerial(PakiItems?.Serial).Item1
            txtSerialBarnamehL.Text = SplitSerial(PakiItems?.Serial).Item2

            Try
                txtelambar_sh.Tag = ItemBarname.elambar_sh
                Try
                    ' Ch_EbtalSazman.Tag carries the stored cancellation time only when
                    ' EbtalSazman is True. Every other case leaves the Tag empty, including an
                    ' ebtaltime of Nothing, whose ToString throws.
                    If ItemBarname.EbtalSazman = True Then
                        Ch_EbtalSazman.Tag = ItemBarname.ebtaltime.ToString
                    Else
                        Ch_EbtalSazman.Tag = ""
                    End If
                Catch ex As Exception
                    Ch_EbtalSazman.Tag = ""
                End Try
            Catch ex As Exception

            End Try
        Else
            ' A final bill that is not being copied keeps its own stored serial.
            txtSerialBarnamehL.Text = SplitSerial(ItemBarname.SerialBarnameh).Item2
            txtSerialBarnamehR.Text = SplitSerial(ItemBarname.SerialBarnameh).Item1
        End If

        ' Code200 shows the stored issue date and time, though a later step can still replace them
        ' with the current time when the bill is not final. Without Code200, the HaghSazman and
        ' BimeTakmili Tags take the default percentages.
        If Code200 = True Then
            txtTarikhSodoor.Text = ItemBarname.TarikhSodoor
            txtsaat.Text = ItemBarname.saat
        Else
            txtHaghSazman.Tag = ItemsPishfarz.DarsadHaghSazmanAzKerayePaye
            txtBimeTakmili.Tag = ItemsPishfarz.darsadbimetakmili
        End If

        Try
            ' These two flags can only tick the boxes here, never clear them. ch_roobari2 is set
            ' again, either way, from BarnamehRoobari further down.
            If ItemBarname.HasRobari = True Then
                ch_roobari1.IsChecked = True
            End If
            If ItemBarname.BarnamehRoobari = True Then
                ch_roobari2.IsChecked = True
            End If
        Catch
        End Try
        Try
            ' The trip dates and times are loaded as stored, each in its own Try so that one
            ' failure leaves the others in place. For a bill that is not final they are recomputed
            ' below.
            txtTarikhSafarStart.Text = ItemBarname.tarikh_shoru_safar
        Catch
        End Try
        Try
            txtTarikhTahvil.Text = ItemBarname.tarikh_payan_safar
        Catch
        End Try
        Try
            txtSaatSafarStart.Text = ItemBarname.saat_shoru_safar
        Catch
        End Try
        Try
            txtSaatSafarEnd.Text = ItemBarname.saat_payan_safar
        Catch
        End Try

        Try
            ' The route text is kept in the button Tag and shown in txtlocations. On failure both
            ' are cleared.
            btnSelectWay.Tag = ItemBarname.masir_locations
            txtlocations.Text = btnSelectWay.Tag
        Catch
            btnSelectWay.Tag = ""
            txtlocations.Text = ""
        End Try

        ' AdminUpdate shows the stored date and time and makes the tracking code editable.
        If AdminUpdate = True Then
            txtTarikhSodoor.Text = ItemBarname.TarikhSodoor
            txtsaat.Text = ItemBarname.saat
            txtCodeRahgiriBarnameh.IsReadOnly = False
        End If

        ' This is recomputed without copystatus, so here only a non-final bill counts as new.
        ' AdminUpdate always turns it off, so an admin keeps the stored dates. For example,
        ' SabtNahai False with AdminUpdate False resets the issue date to now, even when Code200
        ' has just loaded the stored one.
        newbarname = (Not ItemBarname.SabtNahai)

        newbarname = If(AdminUpdate, False, newbarname)

        If newbarname Then
            ' The issue date becomes the current Persian date, and the time becomes the current
            ' hour and minute.
            txtTarikhSodoor.Text = New PersianDate(Now).ToString()
            txtsaat.Text = DateTime.Now.ToString("HH:mm")
            Try
                ' Trip start takes the stored issue date, not the current date just placed in
                ' txtTarikhSodoor.
                txtTarikhSafarStart.Text = ItemBarname.TarikhSodoor
            Catch
            End Try

            Try
                Dim Pdate = ItemBarname.TarikhSodoor

                ' The stored issue date is cut by position: characters 1 to 4 give the year, 6 and
                ' 7 the month, and 9 onward the day, so any single-character separators work.
                ' Delivery is set one day later. A shorter or non-numeric text throws, and the
                ' delivery date keeps its stored value.
                Dim MyDate As New PersianDate(CInt(Mid(Pdate, 1, 4)), CInt(Mid(Pdate, 6, 2)), CInt(Mid(Pdate, 9, 10)))
                Dim resultdate = MyDate.AddDays(1)
                txtTarikhTahvil.Text = resultdate.ToString()
            Catch
            End Try
            Try
                Dim Shour = ItemBarname.saat
                ' Trip start time is the stored time plus one hour. ParseExact needs two-digit
                ' hours, so "9:30" throws and the field keeps its stored value. Only HH:mm is
                ' kept, so "23:30" becomes "00:30" with no change to the date.
                Dim dateValue1 As DateTime = DateTime.ParseExact(Shour, "HH:mm", CultureInfo.InvariantCulture).AddHours(1)
                txtSaatSafarStart.Text = dateValue1.ToString("HH:mm")
            Catch
            End Try

            Try
                ' Trip end time is set to the stored issue time itself.
                txtSaatSafarEnd.Text = ItemBarname.saat

            Catch
            End Try
        End If

        Try
            txtHaghSazman.Text = ItemBarname.HaghSazman
            txtBimeTakmili.Text = ItemBarname.bimetakmili
        Catch
        End Try

        ' ShomareBarnameh must not be Nothing, since Trim is called here outside any Try. The Tag
        ' keeps a copy of the trimmed number alongside the editable text.
        txtShomareBarnameh.Text = ItemBarname.ShomareBarnameh.Trim
        txtShomareBarnameh.Tag = ItemBarname.ShomareBarnameh.Trim
        txtSooratHesabBedehiHavale.Text = ItemBarname.SooratHesabBedehiHavale
        Dim CompanyInfoItem As CompanyInf = Nothing
        Try
            ' Company settings come from the first CompanyInf row. The choose button is enabled
            ' only when nobatdehi_elambar has text; in VB a Nothing string equals "", so Nothing
            ' fails the first test as well. Any failure here, such as an empty CompanyInf table,
            ' blanks the elambar number.
            CompanyInfoItem = dbEntities.CompanyInf.Select(Function(x) x).FirstOrDefault
            txtelambar_sh.Text = ItemBarname.elambar_sh
            If Not CompanyInfoItem.nobatdehi_elambar = "" And Not IsNothing(CompanyInfoItem.nobatdehi_elambar) Then
                btnchooseelambar.IsEnabled = True
            End If
        Catch
            txtelambar_sh.Text = ""

        End Try


        Try
            ' Driver 1's fields are filled as they were saved with the bill. Only the bank name
            ' and the warning below are read from the current Driver record.
            btnAddDriver1.Tag = ItemBarname.IDDriver1
        Catch
        End Try
        txtNameDriver1.Text = ItemBarname.NameDriver1
        txtFamilyDriver1.Text = ItemBarname.FamilyDriver1
        txtHooshmandDriver1.Text = ItemBarname.HooshmandDriver1
        txtShGavahinameDriver1.Text = ItemBarname.ShGavahinameDriver1
        txtCityGavahinameDriver1.Text = ItemBarname.CityGavahinameDriver1
        txtCityGavahinameDriver1.Tag = ItemBarname.CodeCityGavahinameDriver1
        txtNameCityDriver1.Text = ItemBarname.NameCityDriver1
        txtNameCityDriver1.Tag = ItemBarname.CodeNameCityDriver1
        txtTelSabetDriver1.Text = ItemBarname.TelSabetDriver1
        txtMobileDriver1.Text = ItemBarname.MobileDriver1
        txtCodeMelliDriver1.Text = ItemBarname.CodeMelliDriver1
        txtdrivershaba1.Text = ItemBarname.ShabaBankiDrv1
        Dim Driver1 As Driver

        Try

            ' Driver 1 is looked up by the stored ID. A non-blank Enzebati note is shown as a
            ' modal warning while the form is still loading. VB's Trim returns "" for Nothing, so
            ' a missing note shows nothing.
            Driver1 = dbEntities.Driver.Where(Function(x) x.ID = ItemBarname.IDDriver1).FirstOrDefault
            Try
                txtdriverbank1.Text = Driver1.BankName
            Catch
            End Try

            If Not IsNothing(Driver1) Then
                If Trim(Driver1.Enzebati) <> "" Then
                    Dim a = PersianMessageBox_Mhclass.Show(Driver1.Enzebati.ToString(), "هشدار", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                End If
            End If
        Catch
        End Try

        Dim Driver2 As Driver

        Try
            ' Driver 2 is handled the same way. Driver2 stays Nothing when no record matches, and
            ' the shaba read further down then fails into its empty Catch.
            Driver2 = dbEntities.Driver.Where(Function(x) x.ID = ItemBarname.IDDriver2).FirstOrDefault
            Try
                txtdriverbank2.Text = Driver2.BankName
            Catch
            End Try
            If Not IsNothing(Driver2) Then
                If Trim(Driver2.Enzebati) <> "" Then
                    Dim a = PersianMessageBox_Mhclass.Show(Driver2.Enzebati.ToString(), "هشدار", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                End If
            End If
        Catch
        End Try


        Dim Navgan As Navgan
        Try
            ' The vehicle's TozihatEnzebati note is shown the same way, after the two driver
            ' warnings.
            Navgan = dbEntities.Navgan.Where(Function(x) x.Id = ItemBarname.IDNavgan).FirstOrDefault
            If Not IsNothing(Navgan) Then
                If Trim(Navgan.TozihatEnzebati) <> "" Then
                    Dim a = PersianMessageBox_Mhclass.Show(Navgan.TozihatEnzebati, "هشدار", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                End If
            End If
        Catch
        End Try




        Try
            btnAddDriver2.Tag = ItemBarname.IDDriver2
        Catch
        End Try
        txtNameDriver2.Text = ItemBarname.NameDriver2
        txtFamilyDriver2.Text = ItemBarname.FamilyDriver2
        txtHooshmandDriver2.Text = ItemBarname.HooshmandDriver2
        txtShGavahinameDriver2.Text = ItemBarname.ShGavahinameDriver2
        txtCityGavahinameDriver2.Text = ItemBarname.CityGavahinameDriver2
        txtCityGavahinameDriver2.Tag = ItemBarname.CodeCityGavahinameDriver2
        txtNameCityDriver2.Text = ItemBarname.NameCityDriver2

        Try
            txtNameCityDriver2.Tag = ItemBarname.CodeNameCityDriver2
        Catch
        End Try
        txtTelSabetDriver2.Text = ItemBarname.TelSabetDriver2
        txtMobileDriver2.Text = ItemBarname.MobileDriver2
        txtCodeMelliDriver2.Text = ItemBarname.CodeMelliDriver2
        Try
            ' Driver 1's shaba comes from the bill, but driver 2's shaba is read from the current
            ' Driver record.
            txtdrivershaba2.Text = Driver2.ShabaBanki
        Catch
        End Try

        Try
            btnAddNavgan.Tag = ItemBarname.IDNavgan
        Catch
        End Try
        txtHooshmandVasile.Text = ItemBarname.HooshmandVasile
        txtNameVasileKarkhane.Text = ItemBarname.NameVasileKarkhane
        txtPelakVasile.Text = ItemBarname.PelakVasile
        txtSerialVaslie.Text = ItemBarname.SerialVasile
        txtCityPelakVasile.Text = ItemBarname.CityPelakVasile

        Try
            txtCityPelakVasile.Tag = ItemBarname.CodeCityPelakVasile
        Catch
        End Try

        txtNameBargir.Text = ItemBarname.NameBargir
        ' CodeBargir goes into both the Tag and the label. When it is Nothing, the Tag is left as
        ' Nothing.
        If ItemBarname.CodeBargir IsNot Nothing Then txtNameBargir.Tag = ItemBarname.CodeBargir Else txtNameBargir.Tag = Nothing
        lblcodesazmanibargir.Content = ItemBarname.CodeBargir

        txtNameBargir.ToolTip = ItemBarname.NameBargir
        txtSerialBargir.Text = ItemBarname.SerialBargir
        txtPelakBargir.Text = ItemBarname.PelakBargir
        txtCityPelakBargir.Text = ItemBarname.CityPelakBargir
        txtCityPelakBargir.Tag = ItemBarname.CodeCityPelakBargir
        txtBimeSales.Text = ItemBarname.BimeSales

        txtBimeSales.ToolTip = ItemBarname.BimeSales
        ' The Tag of txtBimeSales carries MobileVasile, not an insurance value.
        txtBimeSales.Tag = ItemBarname.MobileVasile

        txtTarikhBimeNameh.Text = ItemBarname.TarikhBimeNameh


        Try
            ' Each Yadak field has its own Try and falls back to an empty value.
            txtYadaHooshmand.Text = ItemBarname.YadaHooshmand
        Catch ex As Exception
            txtYadaHooshmand.Text = ""

        End Try

        Try
            txtYadakPelak.Text = ItemBarname.YadakPelack
        Catch ex As Exception
            txtYadakPelak.Text = ""

        End Try

        Try
            txtYadakSerial.Text = ItemBarname.YadakSerial
        Catch ex As Exception
            txtYadakSerial.Text = ""

        End Try

        Try
            txtYadakMahalShomaregozari.Text = ItemBarname.YadakMahalShomaregozari
        Catch ex As Exception
            txtYadakMahalShomaregozari.Text = ""

        End Try

        Try
            txtYadakMahalShomaregozari.Tag = ItemBarname.YadakCodeMahalShomaregozari
        Catch ex As Exception
            txtYadakMahalShomaregozari.Tag = ""

        End Try

        Try
            btnAddSend.Tag = ItemBarname.IDSender
        Catch
        End Try
        ' Each sender field is written to its box and then copied from that box into
        ' sendValuesSender, so the shared values match what the form shows. CodeCity is taken from
        ' the Tag, not from txtCitySendCode.
        txtNameSend.Text = ItemBarname.NameSend
        sendValuesSender.Name = txtNameSend.Text
        txtFamilySend.Text = ItemBarname.FamilySend
        txtFamilySend.ToolTip = ItemBarname.FamilySend
        sendValuesSender.Family = txtFamilySend.Text
        txtTelSend.Text = ItemBarname.TelSend
        sendValuesSender.Tel = txtTelSend.Text
        txtMobileSend.Text = ItemBarname.MobileSend
        sendValuesSender.Mobile = txtMobileSend.Text
        txtCitySend.Text = ItemBarname.CitySend
        sendValuesSender.City = txtCitySend.Text
        txtCitySendCode.Text = ItemBarname.CodeCitySend
        txtCitySend.Tag = ItemBarname.CodeCitySend
        sendValuesSender.CodeCity = txtCitySend.Tag
        txtCityfari.Text = ItemBarname.CityFari
        Try
            ' If the Tag assignment throws, sendValuesSender.CityFari is skipped and keeps its
            ' earlier value.
            txtCityfari.Tag = ItemBarname.CodeCityFariSend
            sendValuesSender.CityFari = txtCityfari.Text
        Catch
        End Try
        txtAddressSend.Text = ItemBarname.AddressSend
        txtAddressSend.ToolTip = ItemBarname.AddressSend
        sendValuesSender.Address = txtAddressSend.Text
        txtCodeMelliSend.Text = ItemBarname.CodeMelliSend
        sendValuesSender.CodeMelli = txtCodeMelliSend.Text
        txtCodePostiSend.Text = ItemBarname.CodePostiSend
        sendValuesSender.CodePosti = txtCodePostiSend.Text
        txtCodeAnbarSend.Text = ItemBarname.CodeAnbarSend
        sendValuesSender.CodeAnbar = txtCodeAnbarSend.Text
        txtNameSazmanSend.Text = ItemBarname.SazmanNameSend
        sendValuesSender.SazmanName = txtNameSazmanSend.Text
        txtFamilySazmanSend.Text = ItemBarname.SazmanFamilySend
        sendValuesSender.SazmanFamily = txtFamilySazmanSend.Text
        txtAdressSazmanSend.Text = ItemBarname.SazmanAddressSend
        sendValuesSender.SazmanAddress = txtAdressSazmanSend.Text
        txtAdressSazmanSend.ToolTip = ItemBarname.SazmanAddressSend


        Try
            ' A copy always starts with both cancellation boxes cleared. Otherwise the boxes show
            ' the stored flags, and any failure clears both.
            If copystatus = True Then
                Ch_EbtalSystem.IsChecked = False
                Ch_EbtalSazman.IsChecked = False
            Else
                Ch_EbtalSystem.IsChecked = ItemBarname.EbtalSystem
                Ch_EbtalSazman.IsChecked = ItemBarname.EbtalSazman
            End If
        Catch ex As Exception
            Ch_EbtalSystem.IsChecked = False
            Ch_EbtalSazman.IsChecked = False
        End Try

        txtKootajNumber.Text = ItemBarname.KootajNumber
        txtKootajTarikh.Text = ItemBarname.KootajTarikh
        txtCodeGomrok.Text = ItemBarname.CodeGomrok
        txtShenaseAnbarNaft.Text = ItemBarname.ShenaseAnbarNaft

        Try
            ' This overrides the earlier step, which could only tick ch_roobari2.
            ch_roobari2.IsChecked = ItemBarname.BarnamehRoobari
        Catch ex As Exception
            ch_roobari2.IsChecked = False

        End Try


        txtCodeRahgiriBarnamehAsli.Text = ItemBarname.CodeRahgiriBarnamehAsli

        Try
            txtKerayePaye.Text = ItemBarname.KerayePaye
        Catch
        End Try

        ' Each Asar flag is assigned directly. The amount boxes beside them have their own Try,
        ' which leaves the box as it was on failure.
        Ch_AsarHaghSazmanKolKeraye.IsChecked = ItemBarname.AsarHaghSazmanKolKeraye
        Ch_AsarBimeKolKeraye.IsChecked = ItemBarname.AsarBimeKolKeraye
        Try
            txtMablaghBime.Text = ItemBarname.MablaghBime
        Catch
        End Try
        Ch_AsarArzeshafzoodeKolKeraye.IsChecked = ItemBarname.AsarArzeshafzoodeKolKeraye
        Ch_AsarBargiriKolKeraye.IsChecked = ItemBarname.AsarBargiriKolKeraye
        Try
            txtHazineBargiri.Text = ItemBarname.HazineBargiri
        Catch
        End Try
        Ch_AsarBaskoolKolKeraye.IsChecked = ItemBarname.AsarBaskoolKolKeraye
        Try
            txtHazineBaskool.Text = ItemBarname.HazineBaskool
        Catch
        End Try
        Ch_AsarAnbardariKolKeraye.IsChecked = ItemBarname.AsarAnbardariKolKeraye
        Try
            txtHazineAnbarDari.Text = ItemBarname.HazineAnbarDari
        Catch
        End Try
        Ch_AsarHazineCodeRahgiriKolKeraye.IsChecked = ItemBarname.AsarHazineCodeRahgiriKolKeraye
        Try
            txtHazineCodeRahgiri.Text = ItemBarname.HazineCodeRahgiri
        Catch
        End Try


        Ch_PishKeraye.IsChecked = ItemBarname.AsarPishKeraye
        Ch_AsarKhadamatPaye.IsChecked = ItemBarname.Asarkhpayane
        Try
            txtHazineKhadamatPaye.Text = ItemBarname.khpayane
        Catch
            ' A failed read of khpayane shows 0 rather than leaving the box as it was.
            txtHazineKhadamatPaye.Text = 0
        End Try
        Try
            txtPishKeraye.Text = ItemBarname.PishKeraye
        Catch
        End Try
        Try
            txtJamKol.Text = ItemBarname.KolKeraye
        Catch
        End Try
        Try
            txtJamArzeshKala.Text = ItemBarname.JamArzeshKala
        Catch
        End Try
        Try
            ' Replaces the default commission percentage shown earlier with the one stored in the
            ' bill.
            txtDarsadKomisiomKham.Text = ItemBarname.DarsadKomisiomKham
        Catch
        End Try

        Try
            txtMeghdarKomisiomKham.Text = ItemBarname.MeghdarKomisiomKham
        Catch
        End Try

        Try
            Ch_BarAtashZa.IsChecked = ItemBarname.BarAtashZa
        Catch
            Ch_BarAtashZa.IsChecked = False
        End Try

        Try
            Ch_isreturned.IsChecked = ItemBarname.isreturned
        Catch
            Ch_isreturned.IsChecked = False
        End Try
        Try
            Ch_BarTerafiki.IsChecked = ItemBarname.BarTerafiki
        Catch
            Ch_BarTerafiki.IsChecked = False
        End Try

        Try
            ch_kerayeInMaghsad.IsChecked = ItemBarname.kerayeinmaghsad
        Catch
            ' Unlike the flags around it, a failed read of kerayeinmaghsad ticks this box.
            ch_kerayeInMaghsad.IsChecked = True
        End Try
        Try
            Ch_AsarMablaghMazadTerafiki.IsChecked = ItemBarname.AsarMablaghMazadTerafiki
        Catch
            Ch_AsarMablaghMazadTerafiki.IsChecked = False
        End Try
        Try
            txtMablaghMazadTerafiki.Text = ItemBarname.MablaghMazadTerafiki
        Catch
        End Try


        Try
            Ch_KerayePasAzResid.IsChecked = ItemBarname.KerayePasAzResid
        Catch
            Ch_KerayePasAzResid.IsChecked = False
        End Try

        txtNameSahamdarBarnameh.Text = ItemBarname.NameSahamdarBarnameh
        Try
            txtNameSahamdarBarnameh.Tag = ItemBarname.IDSahamdarBarnameh
        Catch
        End Try

        txtTozihBarnameh.Text = ItemBarname.TozihBarnameh

        txtOnvanHazineEzafiDriver.Text = ItemBarname.OnvanHazineEzafiDriver
        Try
            If copystatus = True Then
                ' A copy starts with the extra driver cost at 0, while the title of that cost is
                ' still copied.
                txtMablaghHazineEzafiDriver.Text = 0
            Else
                txtMablaghHazineEzafiDriver.Text = ItemBarname.MablaghHazineEzafiDriver
            End If
        Catch
        End Try
        Try
            txtMablaghLazenaldaryaftDriver.Text = ItemBarname.MablaghLazenaldaryaftDriver
        Catch
        End Try
        Try
            txtMablaghDaryaftiDriver.Text = ItemBarname.MablaghDaryaftiDriver
        Catch
        End Try
        Try
            txtMablaghBedehiDriver.Text = ItemBarname.MablaghBedehiDriver
        Catch
        End Try
        txtCodeRahgiriHavale.Text = ItemBarname.CodeRahgiriHavale
        txtCodeRahgiriBarnameh.Text = ItemBarname.CodeRahgiriBarnameh
        warningMessage = ItemBarname.warningMessage
        txtCodeRahgiriBime.Text = ItemBarname.CodeRahgiriBime

        ' The OTP, shipping request and the payer and receiver identity fields are loaded only for
        ' the bill itself. A copy leaves them as the form already has them.
        If Not CBool(copystatus) Then
            Try
                txtotpcode.Text = ItemBarname.OTPCode
            Catch

            End Try
            Try
                txtSHIPPINGREQUESTID.Text = ItemBarname.SHIPPINGREQUESTID
            Catch

            End Try
            Try
                txtcodemdellishakhshaghighipardakhtkonande.Text = ItemBarname.PayerNationalCode
            Catch

            End Try
            Try
                txtcmobildeshakhshaghighipardakhtkonande.Text = ItemBarname.PayerPhoneNumber
            Catch

            End Try
            Try
                txttarikhtavaldodshakhshaghighipardakhtkonande.Text = ItemBarname.PayerDateOfBirth
            Catch

            End Try
            Try
                txtshenasemellisherkatpardakhtkonande.Text = ItemBarname.PayerCompanyNationalCode
            Catch

            End Try
            Try
                txtcodemellimodiramelsherkatpardakhtkonande.Text = ItemBarname.PayerCompanyCEONationalCode
            Catch

            End Try
            Try
                txttarikhtavalodmodiramelsherkatpardakhtkonande.Text = ItemBarname.PayerCompanyCEODateOfBirth
            Catch

            End Try
            Try
                txtmobilemodiramelsherkatpardakhtkonande.Text = ItemBarname.PayerCompanyCEOPhoneNumber
            Catch

            End Try
            Try
                txtcodemellishakhstahvilgirande.Text = ItemBarname.OwnerNationalCode
            Catch

            End Try
            Try
                txtmobileshakhstahvilgirande.Text = ItemBarname.OwnerPhoneNumber
            Catch

            End Try
            Try
                txttarikhshakhstahvilgirande.Text = ItemBarname.OwnerDateOfBirth
            Catch

            End Try
        End If
        ' sherkatVasileFlag and the label both follow SherkatVasile. Any value other than True
        ' hides the label.
        If ItemBarname.SherkatVasile = True Then
            lblmakhsoossherkat.Visibility = Windows.Visibility.Visible
            sherkatVasileFlag = True
        Else
            sherkatVasileFlag = False
            lblmakhsoossherkat.Visibility = Windows.Visibility.Hidden

        End If
        Try
            ' When kolkerayebakomision is True, calc_kol_keraye_ba_komision runs at this point,
            ' before the goods and receiver grids are loaded and before CalNahai.
            If IsNothing(ItemBarname.kolkerayebakomision) Then
                Ch_KolKerayeBaKomision.IsChecked = False
            Else
                Ch_KolKerayeBaKomision.IsChecked = ItemBarname.kolkerayebakomision

                If ItemBarname.kolkerayebakomision = True Then
                    calc_kol_keraye_ba_komision()
                End If
            End If
        Catch
            Ch_KolKerayeBaKomision.IsChecked = False
        End Try
        ' When the stored number equals this fixed text, loadPishfarz also runs.
        If ItemBarname.ShomareBarnameh = "دریافت خودکار" Then
            loadPishfarz()

        End If

        ' The stored lines go into the form's tables in the column order SaveToDB reads them back.
        For Each k In dbEntities.Barnameh_Kala.Where(Function(x) x.ParentID = IDBarname_).ToList()
            ' Rows are added to dt_Barnameh without clearing it first, so any rows it already
            ' holds stay in the grid.
            dt_Barnameh.Rows.Add(k.ID, k.KalaAsli, k.CodeKala, k.KalaFari, k.Vazn, k.Nahai, k.NameBasteBandi, k.CodeBasteBandi, k.TedadBaste,
                k.ArzeshKala, k.MablaghBime, k.RadifBarbari, k.RadifSefareshKarkhane, k.Tozihat, k.IranCode, k.MeghdareTabieiLitr,
                k.VaznMakhsoos, k.ShomareHavaleKarkhane, k.RadifSefaresh, k.ShomareBaskool, k.TarikhBaskool, k.Vazn2, k.namesefaresh,
                k.shakhssefaresh, k.shomarefoolad, k.SahebOnlineName, k.ShomareDastoorPooyesh, k.ShomareHavalePooyesh, k.ContainerNumber,
                k.HSCode, k.ContainerCount, k.GrossWeight, k.ContainerType, k.ContainerID)
        Next
        ' The grid is bound once the table is filled.
        Gridkala.ItemsSource = dt_Barnameh.DefaultView
        If copystatus = False Then
            ' Small-goods lines are loaded only for the bill itself. A copy starts without them,
            ' and GridkalaKhorde is not rebound.
            For Each k In dbEntities.Barnameh_kala_khorde_DB.Where(Function(x) x.idbarnameh = IDBarname_).ToList()
                dt_Sharayet.Rows.Add(k.id, k.NameKala, k.CodeSazman, k.CodeLojestic, k.Vazn, k.ArzeshKala, k.TedadBaste, k.NameSender,
                    k.FamilySender, k.CityMabdaSender, k.CodePostiSender, k.CodeMelliSender, k.AddressSender, k.NameGirande, k.FamilyGirande,
                    k.CityGirandeMaghsad, k.CodePostiGirande, k.CodeMelliGirande, k.AddressGirande, k.CodeSazmaniCityMabdaSender,
                    k.CodeSazmaniCityMaghsadGirande)
            Next
            GridkalaKhorde.ItemsSource = dt_Sharayet.DefaultView
        End If

        ' JamKala runs after the goods grid is filled and before the receivers are added.
        JamKala()
        ' A receiver belongs to the bill through BarnamehID and to its goods line through ParentID.
        For Each g In dbEntities.Barnameh_Girande.Where(Function(x) x.BarnamehID = IDBarname_).ToList()
            dt_Safar.Rows.Add(g.ParentID, g.Name, g.Family, g.City, g.CodeCity, g.CityFari, g.Address, g.CodePosti, g.CodeMelli, g.Tel,
                g.Mobile, g.CodeAnbar, g.SazmanName, g.SazmanFamily, g.SazmanAddress, g.email)
        Next
        GridGirande.ItemsSource = dt_Safar.DefaultView
        ' GirandeNahai runs once the receivers grid is bound.
        GirandeNahai()

        If copystatus = True Then
            Dim Email As String = ""

            ' A copy takes the sender's email from the current ReceiverSend record, and Email
            ' stays "" when none matches. The bill itself uses the email stored with it.
            Dim ItemS = dbEntities.ReceiverSend.FirstOrDefault(Function(x) x.ID = ItemBarname.IDSender)
            Try

                Email = ItemS.email
            Catch ex As Exception

            End Try
            Dim emailsr As String = ""

            Try
                emailsr = Email

            Catch ex As Exception

            End Try
            txtFamilySazmanSend.Tag = Email
        Else
            txtFamilySazmanSend.Tag = ItemBarname.emailsr
        End If


        ' CalNahai runs only after every grid and amount has been loaded.
        CalNahai()

        ' This follows the same rule as the first newbarname. jam runs for a non-final bill or a
        ' copy, but not for a final bill reopened as is.
        newbarname = (Not ItemBarname.SabtNahai)
        newbarname = If(copystatus, True, newbarname)
        If newbarname Then
            jam()
        End If

        If Not CBool(copystatus) Then

            ' A stored tracking code disables saving with print and fetching a code again. A code
            ' of Nothing equals "" in VB, so it leaves both buttons enabled.
            If Not ItemBarname.CodeRahgiriBarnameh = "" Then
                btnSavePrint.IsEnabled = False
                btnDaryaftRahgiri.IsEnabled = False
            End If
            ' AdminUpdate re-enables both buttons, disables the temporary save and makes the date
            ' and time editable.
            If AdminUpdate = True Then
                btnSavePrint.IsEnabled = True
                btnDaryaftRahgiri.IsEnabled = True
                btnSaveTemporary.IsEnabled = False
                txtTarikhSodoor.IsEnabled = True
                txtsaat.IsReadOnly = False
                txtsaat.IsEnabled = True
            End If

            btnSaveTemporary.Content = "ذخیره فرم"

            ' The title shows the stored number and serial. A copy keeps the title the window
            ' already has.
            Me.Title = "بارنامه شماره: " & ItemBarname.ShomareBarnameh & " - سریال:" & ItemBarname.SerialBarnameh
        Else

        End If
        ' For a copy, the notes of both drivers, the vehicle, the sender, the receiver and the
        ' shareholder are gathered into one warning. Each lookup has its own Try; a missing record
        ' makes the note read throw, and that note is skipped. Drivers are matched here by
        ' national code, so a driver's note can appear both in its own box above and in this
        ' combined one.
        If Me.copystatus = True Then
            Dim s As String = ""

            Try
                If ItemBarname.CodeMelliDriver1 <> "" Then
                    Dim dd = dbEntities.Driver.FirstOrDefault(Function(x) x.CodeMelli = ItemBarname.CodeMelliDriver1)
                    If dd.Enzebati <> "" And Not IsNothing(dd) And Not IsNothing(dd.Enzebati) Then
                        ' Each note is added after a line break, so a non-empty s begins with a
                        ' line break.
                        s &= vbNewLine & dd.Enzebati.ToString

                    End If
                End If
            Catch ex As Exception

            End Try
            Try
                If ItemBarname.CodeMelliDriver2 <> "" Then
                    Dim dd = dbEntities.Driver.FirstOrDefault(Function(x) x.CodeMelli = ItemBarname.CodeMelliDriver2)
                    If dd.Enzebati <> "" And Not IsNothing(dd) And Not IsNothing(dd.Enzebati) Then
                        s &= vbNewLine & dd.Enzebati.ToString

                    End If
                End If
            Catch ex As Exception

            End Try
            Try
                If ItemBarname.HooshmandVasile <> "" Then
                    Dim dd = dbEntities.Navgan.FirstOrDefault(Function(x) x.CartHooshmand = ItemBarname.HooshmandVasile)
                    If dd.TozihatEnzebati <> "" And Not IsNothing(dd) And Not IsNothing(dd.TozihatEnzebati) Then
                        s &= vbNewLine & dd.TozihatEnzebati.ToString

                    End If
                End If
            Catch ex As Exception

            End Try
            Try
                If ItemBarname.CodeMelliSend <> "" Then
                    Dim dd = dbEntities.ReceiverSend.FirstOrDefault(Function(x) x.CodeMS = ItemBarname.CodeMelliSend)
                    If dd.enzebati <> "" And Not IsNothing(dd) And Not IsNothing(dd.enzebati) Then
                        s &= vbNewLine & dd.enzebati.ToString

                    End If
                End If
            Catch ex As Exception

            End Try
            Try
                If Me.code_melli_girande <> "" Then
                    Dim dd = dbEntities.ReceiverSend.FirstOrDefault(Function(x) x.CodeMS = Me.code_melli_girande)
                    If dd.enzebati <> "" And Not IsNothing(dd) And Not IsNothing(dd.enzebati) Then
                        s &= vbNewLine & dd.enzebati.ToString

                    End If
                End If
            Catch ex As Exception

            End Try
            Try
                If ItemBarname.IDSahamdarBarnameh <> "" Then
                    ' IDSahamdarBarnameh is stored as text and converted with CInt. A value that
                    ' is not a number throws, and that note is skipped.
                    Dim ssl = dbEntities.ReceiverSend.Where(Function(x) x.ID = CInt(ItemBarname.IDSahamdarBarnameh)).Select(Function(x) x).FirstOrDefault

                    Dim dd = ssl

                    If dd.enzebati <> "" And Not IsNothing(dd) And Not IsNothing(dd.enzebati) Then
                        s &= vbNewLine & dd.enzebati.ToString

                    End If
                End If
            Catch ex As Exception

            End Try
            ' The combined box appears only when at least one note was found.
            If s <> "" Then
                Dim dlg = PersianMessageBox_Mhclass.Show(s.ToString, "هشدار دریافت راهگیری خودکار", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)

            End If
        End If

        Try
            ' This runs last, so with Pishok False or Nothing it replaces the stored PishKeraye
            ' with "0000" and locks both the box and its check box. An empty CompanyInf table
            ' throws into the empty Catch and leaves them editable.
            Dim vas As CompanyInf = dbEntities.CompanyInf.Select(Function(x) x).FirstOrDefault
            If vas.Pishok = False Or IsNothing(vas.Pishok) = True Then
                txtPishKeraye.Text = "0000"
                txtPishKeraye.IsReadOnly = True
                Ch_PishKeraye.IsEnabled = False

            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
