' Writes the waybill form into the database through the Entity Framework context dbEntities and
' returns the row's ID. mee and copystatus decide whether the stored Barnameh with ID mee is
' edited or a new one is created, either from scratch or as a copy. Every form control is copied
' into one Barnameh entity, together with values looked up in Driver, Navgan, Pishfarz,
' CompanyInf, Ostan, InsuranceCompany, Account and Token. Most of these copies sit inside Try
' blocks, so a failure in one of them skips only that field. The header is saved first because the
' child rows need its ID: goods lines from dt_Barnameh, each saved before its receivers from
' dt_Safar, then small-parcel lines from dt_Sharayet.
Imports System.ComponentModel.DataAnnotations
Imports Stimulsoft
Imports Stimulsoft.Report
Imports System.Data.Entity

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Nahaii becomes SabtNahai unless an already finalised waybill is being edited rather than
    ''' copied. The Long result is the saved waybill's ID, or 0 when checkDuplicate rejects the form
    ''' and nothing is written.
    ''' </summary>
    Public Function SaveToDB(Nahaii As Boolean) As Long
        Dim Barname_sv As New Barnameh
        Dim sh As Navgan
        ' There are three modes. An empty mee makes a new row. A set mee with copystatus False
        ' edits the stored row with that ID; that row must exist, because FirstOrDefault otherwise
        ' gives Nothing and the first field assignment below throws. copystatus True starts a
        ' fresh entity filled from the form.
        If mee <> "" Then
            If copystatus = False Then
                Barname_sv = (From pp In dbEntities.Barnameh Where pp.ID = mee).FirstOrDefault
            Else
                Barname_sv = New Barnameh
            End If
        Else
            Barname_sv = New Barnameh
        End If

        ' checkDuplicate runs before any field is touched, so a rejected save returns 0 while the
        ' loaded entity is still unchanged in the context.
        If checkDuplicate() = False Then
            Return 0
        End If

        ' From here each control is copied into the entity. Where a Try has an empty Catch, a
        ' failed read or conversion leaves the property as it was: the stored value on an edit, or
        ' the new entity's default on a new row or copy.
        Barname_sv.TarikhSodoor = txtTarikhSodoor.Text
        Barname_sv.saat = txtsaat.Text
        Barname_sv.ShomareBarnameh = txtShomareBarnameh.Text.Trim
        ' The serial joins the two boxes with a hyphen: R text "12" and L text "345" give
        ' "12-345", and two empty boxes give "-".
        Barname_sv.SerialBarnameh = txtSerialBarnamehR.Text & "-" & txtSerialBarnamehL.Text
        Barname_sv.SooratHesabBedehiHavale = txtSooratHesabBedehiHavale.Text
        Barname_sv.TarikhTahvil = txtTarikhTahvil.Text

        Try
            Barname_sv.tarikh_shoru_safar = txtTarikhSafarStart.Text
        Catch ex As Exception
        End Try
        Try
            ' tarikh_payan_safar is filled from txtTarikhTahvil, the same box that feeds
            ' TarikhTahvil above.
            Barname_sv.tarikh_payan_safar = txtTarikhTahvil.Text
        Catch ex As Exception
        End Try
        Try
            Barname_sv.saat_shoru_safar = txtSaatSafarStart.Text
        Catch ex As Exception
        End Try
        Try
            Barname_sv.saat_payan_safar = txtSaatSafarEnd.Text
        Catch ex As Exception
        End Try
        Try
            ' A Tag of Nothing makes ToString throw, so a route that was never selected is stored
            ' as an empty string.
            Barname_sv.masir_locations = btnSelectWay.Tag.ToString
        Catch ex As Exception
            Barname_sv.masir_locations = ""
        End Try
        Try
            Barname_sv.masir_kilometr = ""
        Catch ex As Exception
            Barname_sv.masir_kilometr = ""
        End Try


        Try
            Barname_sv.elambar_sh = txtelambar_sh.Text
        Catch ex As Exception
            Barname_sv.elambar_sh = ""
        End Try



        Try
            ' The driver's ID travels in the button's Tag. The empty Catch keeps the earlier
            ' IDDriver1 when the Tag can't be converted.
            Barname_sv.IDDriver1 = btnAddDriver1.Tag
        Catch ex As Exception
        End Try
        Barname_sv.NameDriver1 = txtNameDriver1.Text
        Barname_sv.FamilyDriver1 = txtFamilyDriver1.Text
        Barname_sv.HooshmandDriver1 = txtHooshmandDriver1.Text
        Barname_sv.ShGavahinameDriver1 = txtShGavahinameDriver1.Text
        Barname_sv.CityGavahinameDriver1 = txtCityGavahinameDriver1.Text

        Try
            ' IsChecked is a nullable Boolean. An indeterminate (Nothing) state falls to the Else
            ' branch and stores False.
            If ch_roobari1.IsChecked Then
                Barname_sv.HasRobari = True
            Else
                Barname_sv.HasRobari = False
            End If

        Catch ex As Exception

        End Try

        Try
            ' BarnamehRoobari needs both the checkbox and a non-empty txtCodeRahgiriBarnamehAsli.
            ' A checked box with an empty code box stores False.
            If ch_roobari2.IsChecked And txtCodeRahgiriBarnamehAsli.Text <> "" Then
                Barname_sv.BarnamehRoobari = True
            Else
                Barname_sv.BarnamehRoobari = False
            End If
        Catch ex As Exception

        End Try


        Try
            Barname_sv.CodeCityGavahinameDriver1 = txtCityGavahinameDriver1.Tag
        Catch ex As Exception

        End Try

        Try
            Barname_sv.NameCityDriver1 = txtNameCityDriver1.Text
        Catch ex As Exception

        End Try

        Try
            Barname_sv.CodeNameCityDriver1 = txtNameCityDriver1.Tag
        Catch ex As Exception

        End Try

        Barname_sv.TelSabetDriver1 = txtTelSabetDriver1.Text
        Barname_sv.MobileDriver1 = txtMobileDriver1.Text
        Barname_sv.CodeMelliDriver1 = txtCodeMelliDriver1.Text
        Barname_sv.ShabaBankiDrv1 = txtdrivershaba1.Text

        ' ShabaBankiDrv1 is taken from the Driver row whose ID is in btnAddDriver1.Tag. A Tag of
        ' Nothing converts to 0 and a non-numeric Tag throws. A failed conversion, a missing row
        ' or an empty ShabaBanki all end with ShabaBankiDrv1 set to an empty string.
        Try

            Dim idDriver1 As Integer = Convert.ToInt32(btnAddDriver1.Tag)
            Dim dv As Driver
            dv = (From pp In dbEntities.Driver Where pp.ID = idDriver1).FirstOrDefault
            If IsNothing(dv.ShabaBanki) = False And dv.ShabaBanki <> "" Then
                Barname_sv.ShabaBankiDrv1 = dv.ShabaBanki

            Else
                Barname_sv.ShabaBankiDrv1 = ""
            End If

            Try
                ' If TypeDriver is Nothing, its ToString throws and the Catch stores False for
                ' SherkatDriver1, while TypeDriver1 keeps its earlier value. A Nothing
                ' MakhsoosSherkat is also turned into False.
                Barname_sv.SherkatDriver1 = dv.MakhsoosSherkat
                Barname_sv.TypeDriver1 = dv.TypeDriver.ToString
                If IsNothing(dv.MakhsoosSherkat) = True Then
                    Barname_sv.SherkatDriver1 = False
                End If
            Catch ex As Exception
                Barname_sv.SherkatDriver1 = False
            End Try

        Catch ex As Exception
            Barname_sv.ShabaBankiDrv1 = ""
        End Try


        ' The flag is True only when the label's Tag equals the fixed text on this line exactly.
        ' Any other Tag, including Nothing, stores False.
        If lbl_BarTakhBaskollAddTolazemoldaryaft_1.Tag = "لطفا مقدار را مشخص کنید" Then
            Barname_sv.BarTakhBaskollAddTolazemoldaryaft = True
        Else
            Barname_sv.BarTakhBaskollAddTolazemoldaryaft = False
        End If

        Try
            ' Unlike driver 1, a failed Tag conversion here clears IDDriver2 to an empty string
            ' instead of keeping the old value.
            Barname_sv.IDDriver2 = btnAddDriver2.Tag
        Catch ex As Exception
            Barname_sv.IDDriver2 = ""
        End Try

        Barname_sv.NameDriver2 = txtNameDriver2.Text
        Barname_sv.FamilyDriver2 = txtFamilyDriver2.Text
        Barname_sv.HooshmandDriver2 = txtHooshmandDriver2.Text
        Barname_sv.ShGavahinameDriver2 = txtShGavahinameDriver2.Text
        Barname_sv.CityGavahinameDriver2 = txtCityGavahinameDriver2.Text


        Try
            Barname_sv.CodeCityGavahinameDriver2 = txtCityGavahinameDriver2.Tag
        Catch ex As Exception

        End Try

        Barname_sv.NameCityDriver2 = txtNameCityDriver2.Text
        Try
            Barname_sv.CodeNameCityDriver2 = txtNameCityDriver2.Tag
        Catch ex As Exception

        End Try
        Barname_sv.TelSabetDriver2 = txtTelSabetDriver2.Text
        Barname_sv.MobileDriver2 = txtMobileDriver2.Text
        Barname_sv.CodeMelliDriver2 = txtCodeMelliDriver2.Text
        ' Driver 2 is found by the trimmed text of txtHooshmandDriver2, not by the ID in
        ' btnAddDriver2.Tag. With no match, dv is Nothing, SherkatDriver2 becomes False and
        ' TypeDriver2 keeps its earlier value.
        Try
            Dim dv As Driver
            dv = (From pp In dbEntities.Driver Where pp.ShomareHooshmand = txtHooshmandDriver2.Text.Trim).FirstOrDefault

            Barname_sv.SherkatDriver2 = dv.MakhsoosSherkat
            Barname_sv.TypeDriver2 = dv.TypeDriver.ToString
            If IsNothing(dv.MakhsoosSherkat) = True Then
                Barname_sv.SherkatDriver2 = False
            End If

        Catch ex As Exception
            Barname_sv.SherkatDriver2 = False
        End Try


        Try
            Barname_sv.IDNavgan = btnAddNavgan.Tag
        Catch ex As Exception

        End Try

        Barname_sv.HooshmandVasile = txtHooshmandVasile.Text
        Barname_sv.NameVasileKarkhane = txtNameVasileKarkhane.Text
        Barname_sv.PelakVasile = txtPelakVasile.Text
        Barname_sv.SerialVasile = txtSerialVaslie.Text

        Barname_sv.CityPelakVasile = txtCityPelakVasile.Text

        Try
            Barname_sv.CodeCityPelakVasile = txtCityPelakVasile.Tag
        Catch ex As Exception

        End Try

        Barname_sv.NameBargir = txtNameBargir.Text
        Try
            Barname_sv.CodeBargir = txtNameBargir.Tag
        Catch ex As Exception

        End Try

        Barname_sv.PelakBargir = txtPelakBargir.Text
        Barname_sv.SerialBargir = txtSerialBargir.Text

        Barname_sv.CityPelakBargir = txtCityPelakBargir.Text
        Try
            Barname_sv.CodeCityPelakBargir = txtCityPelakBargir.Tag
        Catch ex As Exception

        End Try
        Barname_sv.BimeSales = txtBimeSales.Text
        ' MobileVasile is read from the Tag of the txtBimeSales box, not from a text box of its
        ' own.
        Barname_sv.MobileVasile = txtBimeSales.Tag
        Barname_sv.TarikhBimeNameh = txtTarikhBimeNameh.Text
        Try
            Barname_sv.YadaHooshmand = txtYadaHooshmand.Text
        Catch ex As Exception

        End Try

        Try
            Barname_sv.YadakPelack = txtYadakPelak.Text
        Catch ex As Exception

        End Try

        Try
            Barname_sv.YadakSerial = txtYadakSerial.Text
        Catch ex As Exception

        End Try

        Try
            Barname_sv.YadakMahalShomaregozari = txtYadakMahalShomaregozari.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.YadakCodeMahalShomaregozari = txtYadakMahalShomaregozari.Tag
        Catch ex As Exception

        End Try


        ' The vehicle row is matched on the trimmed txtHooshmandVasile text. When none matches, sh
        ' is Nothing and every block below that reads it falls into its Catch: SherkatVasile
        ' becomes False, CodeBargir becomes empty, and the other vehicle fields keep their earlier
        ' values.
        sh = (From pp In dbEntities.Navgan Where pp.CartHooshmand = txtHooshmandVasile.Text.Trim).FirstOrDefault


        Try
            Barname_sv.SherkatVasile = sh.MakhsoosSherkat
            If IsNothing(sh.MakhsoosSherkat) = True Then
                Barname_sv.SherkatVasile = False
            End If
        Catch ex As Exception

            Barname_sv.SherkatVasile = False
        End Try


        Try
            Barname_sv.CodeEkhtesasiVasile = sh.CodeEkhtesasi
        Catch ex As Exception

        End Try

        Try
            Barname_sv.SalSakhtVasile = sh.SalSakht
        Catch ex As Exception

        End Try
        Try
            Barname_sv.MoayeneFaniVasile = sh.ShomareSerialMoayene
        Catch ex As Exception

        End Try
        Try
            Barname_sv.MoayeneFaniEtebarVasile = sh.TarikhEtebarMoayene
        Catch ex As Exception

        End Try
        Try
            Barname_sv.NoveNavgan = sh.NoveNavgan
        Catch ex As Exception

        End Try

        Try
            Barname_sv.VinVasile = sh.VIN
            Dim IDVas As Integer
            IDVas = sh.Id
            Barname_sv.CodeVasile = sh.IDVasileName
        Catch ex As Exception

        End Try
        Try
            ' This replaces the CodeBargir taken from txtNameBargir.Tag above. Whenever a vehicle
            ' row is found, the Navgan row's TypeBargir_Id is what gets stored.
            Barname_sv.CodeBargir = sh.TypeBargir_Id
        Catch ex As Exception
            Barname_sv.CodeBargir = ""
        End Try


        ' Pishfarz is read as a single settings row. Only the first row is used, and with no rows
        ' Tsabet is left unchanged.
        Try
            Dim smm As Pishfarz
            smm = (From pp In dbEntities.Pishfarz).FirstOrDefault
            Barname_sv.Tsabet = smm.TozihSabet.ToString
        Catch ex As Exception

        End Try
        Try

            ' The four company fields are copied in order. A Nothing in any of them makes ToString
            ' throw and stops the copy there, so the fields before it are set and those after it
            ' keep their earlier values.
            Dim pis As CompanyInf
            pis = (From pp In dbEntities.CompanyInf).FirstOrDefault
            Barname_sv.SazmanCode = pis.SazmanCode.ToString
            Barname_sv.ShName = pis.Name.ToString
            Barname_sv.AdressCompany = pis.Address.ToString
            Barname_sv.codeEghtesadi = pis.CodeEghtesadi.ToString
        Catch ex As Exception

        End Try


        Try
            Barname_sv.IDSender = btnAddSend.Tag
        Catch ex As Exception

        End Try
        Barname_sv.NameSend = txtNameSend.Text
        Barname_sv.FamilySend = txtFamilySend.Text

        Barname_sv.TelSend = txtTelSend.Text
        Barname_sv.MobileSend = txtMobileSend.Text
        Barname_sv.CitySend = txtCitySend.Text
        ' CodeCitySend starts from txtCitySendCode. It is then replaced by the Tag of txtCitySend
        ' when that Tag is not Nothing.
        Barname_sv.CodeCitySend = txtCitySendCode.Text
        Try
            Barname_sv.CodeCitySend = txtCitySend.Tag.ToString
        Catch ex As Exception

        End Try
        Barname_sv.CityFari = txtCityfari.Text
        Try
            Barname_sv.CodeCityFariSend = txtCityfari.Tag
        Catch ex As Exception

        End Try

        Barname_sv.AddressSend = txtAddressSend.Text
        Barname_sv.CodeMelliSend = txtCodeMelliSend.Text
        Barname_sv.CodePostiSend = txtCodePostiSend.Text
        Barname_sv.CodeAnbarSend = txtCodeAnbarSend.Text

        Try
            Barname_sv.SazmanNameSend = txtNameSazmanSend.Text
        Catch ex As Exception
            Barname_sv.SazmanNameSend = ""
        End Try
        Try
            Barname_sv.SazmanFamilySend = txtFamilySazmanSend.Text
        Catch ex As Exception
            Barname_sv.SazmanFamilySend = ""
        End Try
        Try
            Barname_sv.SazmanAddressSend = txtAdressSazmanSend.Text
        Catch ex As Exception
            Barname_sv.SazmanAddressSend = ""
        End Try
        ' As a side effect on the form, the address box's tooltip is set to its full text.
        txtAdressSazmanSend.ToolTip = txtAdressSazmanSend.Text


        ' The province code is the first two characters of the sender city code with "000"
        ' appended, passed through Int32. A Tag of "11234" gives "11000", and "05123" gives 5000,
        ' stored as "5000" with its leading zero dropped. When the prefix isn't numeric or no
        ' Ostan row has the code, both province fields keep their earlier values.
        Try
            Dim ccs As String
            ccs = Convert.ToInt32(Mid(txtCitySend.Tag, 1, 2) & "000")
            Dim ostanSend As Ostan
            ostanSend = (From pp In dbEntities.Ostan Where pp.Code = ccs).FirstOrDefault
            Barname_sv.OstanSendCode = ostanSend.Code
            Barname_sv.OstanSendName = ostanSend.Name
        Catch ex As Exception

        End Try

        Barname_sv.KootajNumber = txtKootajNumber.Text
        Barname_sv.KootajTarikh = txtKootajTarikh.Text
        Barname_sv.CodeGomrok = txtCodeGomrok.Text
        Barname_sv.ShenaseAnbarNaft = txtShenaseAnbarNaft.Text


        Try
            ' The Catch here stores False, so an error reading the checkbox clears the flag
            ' instead of keeping its earlier value.
            If ch_roobari2.IsChecked And txtCodeRahgiriBarnamehAsli.Text <> "" Then
                Barname_sv.BarnamehRoobari = True
            Else
                Barname_sv.BarnamehRoobari = False
            End If
        Catch ex As Exception
            Barname_sv.BarnamehRoobari = False
        End Try


        Barname_sv.CodeRahgiriBarnamehAsli = txtCodeRahgiriBarnamehAsli.Text

        Barname_sv.KerayePaye = txtKerayePaye.Text
        Barname_sv.AsarHaghSazmanKolKeraye = Ch_AsarHaghSazmanKolKeraye.IsChecked
        Barname_sv.HaghSazman = txtHaghSazman.Text
        ' An empty box stores 0. Any other text is assigned as it stands, outside a Try.
        If txtBimeTakmili.Text = "" Then
            Barname_sv.bimetakmili = 0
        Else
            Barname_sv.bimetakmili = txtBimeTakmili.Text
        End If

        Barname_sv.AsarBimeKolKeraye = Ch_AsarBimeKolKeraye.IsChecked

        Try
            ' Convert.ToDecimal follows the current culture. Empty or unparsable text stores 0.
            Barname_sv.MablaghBime = Convert.ToDecimal(txtMablaghBime.Text)
        Catch ex As Exception
            Barname_sv.MablaghBime = 0
        End Try
        Barname_sv.AsarArzeshafzoodeKolKeraye = Ch_AsarArzeshafzoodeKolKeraye.IsChecked

        Try
            Barname_sv.ArzeshafzoodeBime = txtArzeshafzoodeBime.Text
        Catch ex As Exception
            Barname_sv.ArzeshafzoodeBime = 0
        End Try
        Barname_sv.DarsadArzeshafzoodeBime = txtArzeshafzoodeBime.Tag
        Barname_sv.AsarBargiriKolKeraye = Ch_AsarBargiriKolKeraye.IsChecked
        Try
            ' Each cost below follows the same rule: an empty box or text that fails conversion
            ' stores 0. The paired Asar checkbox value is stored beside it as read.
            If txtHazineBargiri.Text = "" Then
                Barname_sv.HazineBargiri = 0
            Else
                Barname_sv.HazineBargiri = txtHazineBargiri.Text
            End If
        Catch ex As Exception
            Barname_sv.HazineBargiri = 0
        End Try

        Barname_sv.AsarBaskoolKolKeraye = Ch_AsarBaskoolKolKeraye.IsChecked
        Try
            If txtHazineBaskool.Text = "" Then
                Barname_sv.HazineBaskool = 0
            Else
                Barname_sv.HazineBaskool = txtHazineBaskool.Text
            End If
        Catch ex As Exception
            Barname_sv.HazineBaskool = 0
        End Try
        Barname_sv.AsarAnbardariKolKeraye = Ch_AsarAnbardariKolKeraye.IsChecked
        Try
            If txtHazineAnbarDari.Text = "" Then
                Barname_sv.HazineAnbarDari = 0
            Else
                Barname_sv.HazineAnbarDari = txtHazineAnbarDari.Text
            End If
        Catch ex As Exception
            Barname_sv.HazineAnbarDari = 0
        End Try

        Barname_sv.AsarHazineCodeRahgiriKolKeraye = Ch_AsarHazineCodeRahgiriKolKeraye.IsChecked
        Try
            If txtHazineCodeRahgiri.Text = "" Then
                Barname_sv.HazineCodeRahgiri = 0
            Else
                Barname_sv.HazineCodeRahgiri = txtHazineCodeRahgiri.Text
            End If

        Catch ex As Exception
            Barname_sv.HazineCodeRahgiri = 0
        End Try


        Barname_sv.Asarkhpayane = Ch_AsarKhadamatPaye.IsChecked
        Try
            If txtHazineKhadamatPaye.Text = "" Then
                Barname_sv.khpayane = 0
            Else
                Barname_sv.khpayane = txtHazineKhadamatPaye.Text
            End If
        Catch ex As Exception
            Barname_sv.khpayane = 0
        End Try

        Barname_sv.AsarPishKeraye = Ch_PishKeraye.IsChecked
        Try
            If txtPishKeraye.Text = "" Then
                Barname_sv.PishKeraye = 0
            Else
                Barname_sv.PishKeraye = txtPishKeraye.Text
            End If
        Catch ex As Exception
            Barname_sv.PishKeraye = 0
        End Try

        Try


            ' KolKeraye is taken from the total shown on the form; this method does not add up the
            ' costs above.
            Barname_sv.KolKeraye = txtJamKol.Text
        Catch ex As Exception
            Barname_sv.KolKeraye = 0
        End Try

        Try
            Barname_sv.JamArzeshKala = txtJamArzeshKala.Text
        Catch ex As Exception
            Barname_sv.JamArzeshKala = 0
        End Try

        Try


            ' Decimal.Parse uses the current culture, so "12.5" gives 12.5 where '.' is the
            ' decimal separator. Empty or bad text leaves moghdardarsad at 0, and CDbl then stores
            ' it as a Double.
            Dim moghdardarsad As Decimal = 0
            Try
                Dim mkh As String
                Dim m As Decimal
                mkh = txtDarsadKomisiomKham.Text
                m = Decimal.Parse(mkh)
                moghdardarsad = m
            Catch ex As Exception
            End Try

            Barname_sv.DarsadKomisiomKham = CDbl(moghdardarsad)

        Catch ex As Exception
            Barname_sv.DarsadKomisiomKham = 0
        End Try

        Try
            Barname_sv.MeghdarKomisiomKham = txtMeghdarKomisiomKham.Text
        Catch ex As Exception
            Barname_sv.MeghdarKomisiomKham = 0

        End Try
        Try
            ' MaliatKomisiomKham here, and DarsadArzeshAfzoode below, are stored as 0 on every
            ' save.
            Barname_sv.MaliatKomisiomKham = 0
        Catch ex As Exception
            Barname_sv.MaliatKomisiomKham = 0
        End Try

        Barname_sv.DarsadArzeshAfzoode = 0
        Barname_sv.DarsadHaghSazman = txtHaghSazman.Tag

        Try
            Barname_sv.BarAtashZa = Ch_BarAtashZa.IsChecked
        Catch ex As Exception
            Barname_sv.BarAtashZa = False
        End Try
        Try
            Barname_sv.isreturned = Ch_isreturned.IsChecked

        Catch ex As Exception
            Barname_sv.isreturned = False
        End Try
        Try
            Barname_sv.BarTerafiki = Ch_BarTerafiki.IsChecked

        Catch ex As Exception
            Barname_sv.BarTerafiki = False
        End Try


        Try
            ' Unlike the other checkbox flags, a failure here stores True.
            Barname_sv.kerayeinmaghsad = ch_kerayeInMaghsad.IsChecked
        Catch ex As Exception
            Barname_sv.kerayeinmaghsad = True
        End Try

        Try
            Barname_sv.AsarMablaghMazadTerafiki = Ch_AsarMablaghMazadTerafiki.IsChecked

        Catch ex As Exception
            Barname_sv.AsarMablaghMazadTerafiki = False
        End Try

        Try
            Barname_sv.MablaghMazadTerafiki = txtMablaghMazadTerafiki.Text
        Catch ex As Exception
            Barname_sv.MablaghMazadTerafiki = 0
        End Try

        Try

            Barname_sv.KerayePasAzResid = Ch_KerayePasAzResid.IsChecked
        Catch ex As Exception
            Barname_sv.KerayePasAzResid = False
        End Try

        Barname_sv.NameSahamdarBarnameh = txtNameSahamdarBarnameh.Text
        Try
            Barname_sv.IDSahamdarBarnameh = txtNameSahamdarBarnameh.Tag
        Catch ex As Exception

        End Try
        Barname_sv.TozihBarnameh = txtTozihBarnameh.Text
        Try
            ' The main insurer comes from the settings row's maincodebimegar. NameBimeGar is
            ' assigned first, so when no InsuranceCompany row matches, all three insurer fields
            ' keep their earlier values.
            Dim bimer As Pishfarz
            bimer = (From pp In dbEntities.Pishfarz).FirstOrDefault
            Dim salsakht As InsuranceCompany
            salsakht = (From pp In dbEntities.InsuranceCompany Where pp.Id = bimer.maincodebimegar).FirstOrDefault
            Barname_sv.NameBimeGar = salsakht.Fname
            Barname_sv.ShomareGharardadBimegar = bimer.mainshbime
            Barname_sv.CodeBimeGar = bimer.maincodebimegar
        Catch ex As Exception

        End Try

        Try
            Barname_sv.darsadbimetakmili = txtBimeTakmili.Tag
        Catch ex As Exception
        End Try

        Try
            Dim bimer As Pishfarz
            bimer = (From pp In dbEntities.Pishfarz).FirstOrDefault
            Barname_sv.MablaghArzeshTambarBarnameh = bimer.MablaghArzeshTambar
            ' If DarsadHazineEjare can't be parsed, MablaghArzeshTambarBarnameh has already been
            ' set while DarsadEjareMahal keeps its earlier value.
            Barname_sv.DarsadEjareMahal = Decimal.Parse(bimer.DarsadHazineEjare)
        Catch ex As Exception

        End Try


        ' In Visual Basic a Nothing string compares equal to "", so either test alone sends a
        ' missing user name to the empty case.
        If IsNothing(MainWindow.username) Or MainWindow.username = "" Then
            Barname_sv.UserOperator = ""
        Else
            Barname_sv.UserOperator = MainWindow.username.ToString
        End If
        Try
            ' NameOperator is looked up by user name in Account. No match, or no user name, stores
            ' an empty name.
            Dim opUserName As String = MainWindow.username
            Dim userinfffo As Account
            userinfffo = (From pp In dbEntities.Account Where pp.UserName = opUserName).FirstOrDefault
            Barname_sv.NameOperator = userinfffo.Name
        Catch ex As Exception
            Barname_sv.NameOperator = ""

        End Try
        Try
            Barname_sv.girande_AdressNahai = lblGirandeNahai.Content.ToString
        Catch ex As Exception

        End Try
        Try

            ' Every save, edits included, marks the waybill as not printed.
            Barname_sv.PrintShode = False
        Catch ex As Exception

        End Try
        Barname_sv.OnvanHazineEzafiDriver = txtOnvanHazineEzafiDriver.Text
        Try
            Barname_sv.MablaghHazineEzafiDriver = txtMablaghHazineEzafiDriver.Text
        Catch ex As Exception
            Barname_sv.MablaghHazineEzafiDriver = 0
        End Try
        Try
            Barname_sv.MablaghLazenaldaryaftDriver = txtMablaghLazenaldaryaftDriver.Text
        Catch ex As Exception
            Barname_sv.MablaghLazenaldaryaftDriver = 0
        End Try

        Try
            Barname_sv.MablaghDaryaftiDriver = txtMablaghDaryaftiDriver.Text
        Catch ex As Exception
            Barname_sv.MablaghDaryaftiDriver = 0
        End Try
        Try
            Barname_sv.MablaghBedehiDriver = txtMablaghBedehiDriver.Text
        Catch ex As Exception
            Barname_sv.MablaghBedehiDriver = 0
        End Try
        Barname_sv.CodeRahgiriHavale = txtCodeRahgiriHavale.Text
        Barname_sv.CodeRahgiriBarnameh = txtCodeRahgiriBarnameh.Text
        Try
            ' With warningMessage unset, the warning is stored empty.
            Barname_sv.warningMessage = warningMessage.ToString
        Catch ex As Exception
            Barname_sv.warningMessage = ""

        End Try

        Barname_sv.CodeRahgiriBime = txtCodeRahgiriBime.Text
        Try
            Barname_sv.EbtalSystem = Ch_EbtalSystem.IsChecked
        Catch ex As Exception
            Barname_sv.EbtalSystem = False
        End Try

        Try
            Barname_sv.EbtalSazman = Ch_EbtalSazman.IsChecked
        Catch ex As Exception
            Barname_sv.EbtalSazman = False
        End Try


        Try
            Barname_sv.ebtaltime = ""
        Catch ex As Exception
        End Try


        Try
            ' Mid keeps at most the first 990 characters: a 1200-character error text is stored as
            ' its first 990, and a shorter one is stored whole. A Nothing value stores an empty
            ' string.
            Barname_sv.ReturnKhataSazman = Mid(ReturnKhataSazman.ToString, 1, 990).ToString
        Catch ex As Exception
            Barname_sv.ReturnKhataSazman = ""

        End Try
        ' A waybill already finalised through nahaiShode stays final when edited, whatever Nahaii
        ' says. A copy, or a waybill not yet final, takes Nahaii, and its OnlineDestroyPooyesh is
        ' reset to False and its OnlineIDPooyesh cleared.
        If nahaiShode = True And copystatus = False Then
            Barname_sv.SabtNahai = True
        Else
            Barname_sv.SabtNahai = Nahaii
            Barname_sv.OnlineDestroyPooyesh = False
            Barname_sv.OnlineIDPooyesh = ""
        End If

        Try
            ' Only a save with AdminUpdate True keeps movadianResult and kharidarsoorathesab; any
            ' other save clears both.
            If AdminUpdate = False Then
                Barname_sv.movadianResult = ""
                Barname_sv.kharidarsoorathesab = ""
            End If
        Catch ex As Exception

        End Try


        ' The stored SherkatVasile is decided here by sherkatVasileFlag, replacing the value set
        ' from the Navgan row above.
        If sherkatVasileFlag = True Then
            Barname_sv.SherkatVasile = True
        Else
            Barname_sv.SherkatVasile = False
        End If

        Try
            Barname_sv.kolkerayebakomision = Ch_KolKerayeBaKomision.IsChecked
        Catch ex As Exception

        End Try

        ' The internal insurer is read like the main one, but its three fields are guarded one by
        ' one. When no InsuranceCompany row matches, the name keeps its earlier value while the
        ' code and contract number are still copied from the settings row.
        Dim bimer2 As Pishfarz
        bimer2 = (From pp In dbEntities.Pishfarz).FirstOrDefault
        Dim salsakht2 As InsuranceCompany
        salsakht2 = (From pp In dbEntities.InsuranceCompany Where pp.Id = bimer2.internalcodebimegar).FirstOrDefault
        Try
            Barname_sv.NameBimeGarinternal = salsakht2.Fname
        Catch ex As Exception
        End Try
        Try
            Barname_sv.CodeBimeGarinternal = bimer2.internalcodebimegar
        Catch ex As Exception

        End Try
        Try
            Barname_sv.ShomareGharardadBimegarinternal = bimer2.internalshbime
        Catch ex As Exception

        End Try


        Try
            Dim rrg As New Token
            Dim stoken As String
            stoken = rrg.SubjectRer

            ' Subjects longer than 500 characters are cut to their first 498. A 600-character
            ' subject stores 498 characters, while one of exactly 500 is stored whole.
            If stoken.Length > 500 Then
                Barname_sv.TokenSubject = stoken.Substring(0, 498).ToString
            Else
                Barname_sv.TokenSubject = stoken.ToString
            End If

        Catch ex As Exception

        End Try


        ' Only the exact strings "test" or "TEST" are stored. "Test" or any other value stores an
        ' empty Rahgirikkk.
        If rahgiriTestCode = "test" Or rahgiriTestCode = "TEST" Then
            Barname_sv.Rahgirikkk = rahgiriTestCode
        Else
            Barname_sv.Rahgirikkk = ""
        End If

        Try
            Barname_sv.emailsr = txtemails.Text
        Catch ex As Exception
            Barname_sv.emailsr = ""
        End Try

        Try
            Barname_sv.OTPCode = txtotpcode.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.SHIPPINGREQUESTID = txtSHIPPINGREQUESTID.Text
        Catch ex As Exception

        End Try

        Try
            Barname_sv.PayerNationalCode = txtcodemdellishakhshaghighipardakhtkonande.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.PayerPhoneNumber = txtcmobildeshakhshaghighipardakhtkonande.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.PayerDateOfBirth = txttarikhtavaldodshakhshaghighipardakhtkonande.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.PayerCompanyNationalCode = txtshenasemellisherkatpardakhtkonande.Text
        Catch ex As Exception

        End Try

        Try
            Barname_sv.PayerCompanyCEONationalCode = txtcodemellimodiramelsherkatpardakhtkonande.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.PayerCompanyCEODateOfBirth = txttarikhtavalodmodiramelsherkatpardakhtkonande.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.PayerCompanyCEOPhoneNumber = txtmobilemodiramelsherkatpardakhtkonande.Text
        Catch ex As Exception

        End Try


        Try
            Barname_sv.OwnerNationalCode = txtcodemellishakhstahvilgirande.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.OwnerPhoneNumber = txtmobileshakhstahvilgirande.Text
        Catch ex As Exception

        End Try
        Try
            Barname_sv.OwnerDateOfBirth = txttarikhshakhstahvilgirande.Text
        Catch ex As Exception

        End Try

        Barname_sv.opend = False


        ' Only a waybill with no mee gets its route fields cleared. An edit keeps the stored route
        ' values, and a copy starts from the new entity's defaults.
        If mee = "" Then
            Barname_sv.masir_id = ""
            Barname_sv.masir_path_id = ""
            Barname_sv.masir_km = ""
        End If


        ' On an edit the entity was loaded from dbEntities, so its changes are tracked and written
        ' by this SaveChanges. A copy or a new waybill is added here and inserted by the
        ' SaveChanges below, which normally has nothing left to write on an edit.
        If mee <> "" Then
            If copystatus = False Then
                Dim co44 As Integer = dbEntities.SaveChanges
            Else
                dbEntities.Barnameh.Add(Barname_sv)
            End If
        Else
            Dim nv = dbEntities.Barnameh.Add(Barname_sv)
        End If

        Try
            ' idbarnameh takes the ID as it stands after the insert. The child rows below use the
            ' same value.
            Dim co55 As Integer = dbEntities.SaveChanges
            idbarnameh = Barname_sv.ID
        Catch ex As System.Data.Entity.Validation.DbEntityValidationException


            ' Each failing entity, and then each of its failing properties, is shown in its own
            ' message box. Execution then goes on, so the child rows below are written with
            ' whatever ID the entity has.
            For Each eve As System.Data.Entity.Validation.DbEntityValidationResult In ex.EntityValidationErrors

                Dim r22 As MsgBoxResult
                r22 = MsgBox(String.Format("An error occurred saving {0} in State {1} ", eve.Entry.Entity.[GetType]().Name, eve.Entry.State))
                For Each e In eve.ValidationErrors

                    Dim r22d As MsgBoxResult
                    r22d = MsgBox(e.PropertyName + " : " + e.ErrorMessage)
                Next
            Next


        End Try

        ' On an edit, the old goods lines, their receivers and the small-parcel lines are deleted
        ' before the grids are written back, so the stored lines always match the form. A copy
        ' leaves the source waybill's lines in place and only adds its own.
        If mee <> "" Then
            If copystatus = False Then
                ' Old goods lines are found by ParentID and old receivers by BarnamehID. Both
                ' removals go to the database in one SaveChanges, and the small-parcel lines are
                ' removed in a second one.
                Dim sds As IEnumerable(Of Barnameh_Kala) = dbEntities.Barnameh_Kala.RemoveRange(From pp In dbEntities.Barnameh_Kala Where pp.ParentID = CType(Barname_sv.ID, Long?))
                dbEntities.Barnameh_Girande.RemoveRange(From pp In dbEntities.Barnameh_Girande Where pp.BarnamehID = CType(Barname_sv.ID, Long?))
                Dim certf = dbEntities.SaveChanges

                dbEntities.Barnameh_kala_khorde_DB.RemoveRange(From pp In dbEntities.Barnameh_kala_khorde_DB Where pp.idbarnameh = CType(Barname_sv.ID, Long?))
                Dim certf3 = dbEntities.SaveChanges

            Else

            End If
        End If


        If dt_Barnameh.Rows.Count <> 0 Then


            ' i moves in step with dr, so dt_Barnameh.Rows(i) is always the row being visited.
            Dim i As Integer = 0
            For Each dr As DataRow In dt_Barnameh.Rows
                If dt_Barnameh.Rows.IndexOf(dr) <> -1 Then
                    Dim bnr As New Barnameh_Kala
                    ' Convert.ToInt32 throws OverflowException for a waybill ID above
                    ' 2,147,483,647.
                    bnr.ParentID = Convert.ToInt32(Barname_sv.ID)
                    ' Columns 1 to 14 have no Try around them. An empty text cell is stored as "";
                    ' an empty or unconvertible number cell throws out of this method after the
                    ' waybill row and any earlier lines have already been saved.
                    bnr.KalaAsli = Convert.ToString(dt_Barnameh.Rows(i)(1))
                    bnr.CodeKala = Convert.ToString(dt_Barnameh.Rows(i)(2))
                    bnr.KalaFari = Convert.ToString(dt_Barnameh.Rows(i)(3))
                    ' When the cell holds a Double, Convert.ToInt32 rounds ties to the nearest
                    ' even integer: 12.5 becomes 12 and 13.5 becomes 14. The CLng calls below
                    ' round the same way.
                    bnr.Vazn = Convert.ToInt32(dt_Barnameh.Rows(i)(4))
                    ' Convert.ToBoolean accepts a Boolean, or the strings "True" and "False" in
                    ' any letter case; other text throws.
                    bnr.Nahai = Convert.ToBoolean(dt_Barnameh.Rows(i)(5))
                    bnr.NameBasteBandi = Convert.ToString(dt_Barnameh.Rows(i)(6))
                    bnr.CodeBasteBandi = Convert.ToString(dt_Barnameh.Rows(i)(7))
                    bnr.TedadBaste = CLng(dt_Barnameh.Rows(i)(8))
                    bnr.ArzeshKala = CLng(dt_Barnameh.Rows(i)(9))
                    bnr.MablaghBime = CLng(dt_Barnameh.Rows(i)(10))
                    bnr.RadifBarbari = Convert.ToString(dt_Barnameh.Rows(i)(11))
                    bnr.RadifSefareshKarkhane = Convert.ToString(dt_Barnameh.Rows(i)(12))
                    bnr.Tozihat = Convert.ToString(dt_Barnameh.Rows(i)(13))
                    bnr.IranCode = Convert.ToString(dt_Barnameh.Rows(i)(14))


                    Try
                        ' Columns 15 to 33 are each wrapped in a Try, so a cell that can't be
                        ' assigned, or a table with fewer than 34 columns, lands in the Catch.
                        ' Some fields then stay at the new line's default, and others get the
                        ' fallback written in their Catch.
                        bnr.MeghdareTabieiLitr = dt_Barnameh.Rows(i)(15)
                    Catch ex As Exception

                    End Try
                    Try
                        bnr.VaznMakhsoos = dt_Barnameh.Rows(i)(16)
                    Catch ex As Exception

                    End Try


                    Try
                        bnr.ShomareHavaleKarkhane = dt_Barnameh.Rows(i)(17)
                    Catch ex As Exception

                    End Try


                    Try
                        bnr.RadifSefaresh = dt_Barnameh.Rows(i)(18)
                    Catch ex As Exception
                    End Try


                    Try
                        bnr.ShomareBaskool = dt_Barnameh.Rows(i)(19)
                    Catch ex As Exception
                    End Try

                    Try
                        bnr.TarikhBaskool = dt_Barnameh.Rows(i)(20)
                    Catch ex As Exception
                    End Try

                    Try
                        bnr.Vazn2 = dt_Barnameh.Rows(i)(21)
                    Catch ex As Exception
                        bnr.Vazn2 = 0
                    End Try

                    Try
                        bnr.namesefaresh = dt_Barnameh.Rows(i)(22)
                    Catch ex As Exception
                    End Try

                    Try
                        bnr.shakhssefaresh = dt_Barnameh.Rows(i)(23)
                    Catch ex As Exception

                    End Try
                    Try

                        bnr.shomarefoolad = dt_Barnameh.Rows(i)(24)
                    Catch ex As Exception
                    End Try
                    Try
                        bnr.SahebOnlineName = dt_Barnameh.Rows(i)(25)
                    Catch ex As Exception
                    End Try
                    Try

                        bnr.ShomareDastoorPooyesh = dt_Barnameh.Rows(i)(26)
                    Catch ex As Exception
                        bnr.ShomareDastoorPooyesh = ""
                    End Try

                    Try
                        bnr.ShomareHavalePooyesh = dt_Barnameh.Rows(i)(27)
                    Catch ex As Exception
                        bnr.ShomareHavalePooyesh = ""
                    End Try

                    Try
                        bnr.ContainerNumber = dt_Barnameh.Rows(i)(28)
                    Catch ex As Exception
                        bnr.ContainerNumber = ""
                    End Try

                    Try
                        bnr.HSCode = dt_Barnameh.Rows(i)(29)
                    Catch ex As Exception
                        bnr.HSCode = ""
                    End Try


                    Try
                        ' A non-numeric or null container count stores 0.
                        bnr.ContainerCount = Convert.ToInt32(dt_Barnameh.Rows(i)(30))
                    Catch ex As Exception
                        bnr.ContainerCount = 0
                    End Try

                    Try
                        bnr.GrossWeight = dt_Barnameh.Rows(i)(31)
                    Catch ex As Exception
                        bnr.GrossWeight = ""
                    End Try

                    Try
                        bnr.ContainerType = dt_Barnameh.Rows(i)(32)
                    Catch ex As Exception
                        bnr.ContainerType = ""
                    End Try


                    Try
                        bnr.ContainerID = dt_Barnameh.Rows(i)(33)
                    Catch ex As Exception
                        bnr.ContainerID = ""
                    End Try

                    ' Each goods line is saved on its own so that bnr.ID is set before its
                    ' receivers, which take it as ParentID, are added.
                    dbEntities.Barnameh_Kala.Add(bnr)

                    Try
                        Dim co As Integer = dbEntities.SaveChanges
                    Catch ex As System.Data.Entity.Validation.DbEntityValidationException


                        For Each eve As System.Data.Entity.Validation.DbEntityValidationResult In ex.EntityValidationErrors

                            Dim r22 As MsgBoxResult
                            r22 = MsgBox(String.Format("An error occurred saving {0} in State {1} ", eve.Entry.Entity.[GetType]().Name, eve.Entry.State))
                            For Each e In eve.ValidationErrors

                                Dim r22d As MsgBoxResult
                                r22d = MsgBox(e.PropertyName + " : " + e.ErrorMessage)
                            Next
                        Next
                    End Try
                    If mee <> "" Then
                        If copystatus = False Then


                            ' On an edit, receivers whose ParentID equals the just-saved line's ID
                            ' are removed and saved before the new receivers for that line are
                            ' added.
                            Dim sdsf2 As IEnumerable(Of Barnameh_Girande) = dbEntities.Barnameh_Girande.RemoveRange(From pp In dbEntities.Barnameh_Girande Where pp.ParentID = CType(bnr.ID, Long?))

                            Dim certf2 = dbEntities.SaveChanges
                        End If
                    End If




                    ' A goods line gets receivers only when dt_Safar has rows. With no row matching its
                    ' ClientID, it gets none.
                    If dt_Safar.Rows.Count <> 0 Then


                        Dim i5 As Integer = 0
                        Dim dv5 As DataView = dt_Safar.DefaultView
                        ' Receivers in dt_Safar belong to this goods line when their ClientID equals
                        ' column 0 of the line. The filter stays set on dt_Safar's DefaultView after
                        ' the save.
                        dv5.RowFilter = "ClientID=" & dt_Barnameh.Rows(i)(0)
                        If dv5.Count > 0 Then
                            Dim D_table As DataTable
                            ' ToTable copies the filtered rows into a new table, so i5 counts
                            ' positions in D_table, not in dt_Safar.
                            D_table = dv5.ToTable

                            For Each dr5 As DataRow In D_table.Rows
                                If Not D_table.Rows.IndexOf(dr5) = -1 Then


                                    Dim br As New Barnameh_Girande
                                    br.ParentID = bnr.ID
                                    br.BarnamehID = Barname_sv.ID
                                    ' Columns 1 to 11 are assigned with no Try. A cell that can't
                                    ' be assigned to its property throws out of the method, after
                                    ' the waybill, the earlier lines and the earlier receivers
                                    ' have already been saved.
                                    br.Name = D_table.Rows(i5)(1)
                                    br.Family = D_table.Rows(i5)(2)
                                    br.City = D_table.Rows(i5)(3)
                                    br.CodeCity = D_table.Rows(i5)(4)
                                    br.CityFari = D_table.Rows(i5)(5)
                                    br.Address = D_table.Rows(i5)(6)
                                    br.CodePosti = D_table.Rows(i5)(7)
                                    br.CodeMelli = D_table.Rows(i5)(8)
                                    br.Tel = D_table.Rows(i5)(9)
                                    br.Mobile = D_table.Rows(i5)(10)
                                    br.CodeAnbar = D_table.Rows(i5)(11)
                                    Try
                                        br.SazmanName = D_table.Rows(i5)(12)
                                    Catch ex As Exception
                                        br.SazmanName = ""
                                    End Try
                                    Try
                                        br.SazmanFamily = D_table.Rows(i5)(13)
                                    Catch ex As Exception
                                        br.SazmanFamily = ""
                                    End Try
                                    Try
                                        br.SazmanAddress = D_table.Rows(i5)(14)
                                    Catch ex As Exception
                                        br.SazmanAddress = ""
                                    End Try
                                    Try
                                        br.email = D_table.Rows(i5)(15)

                                    Catch ex As Exception
                                        br.email = ""
                                    End Try
                                    Try

                                        Dim ccs As String
                                        ' The receiver's province code is formed from column 4 the
                                        ' same way as the sender's: "21345" gives "21000".
                                        ccs = Convert.ToInt32(Mid(D_table.Rows(i5)(4), 1, 2) & "000")
                                        Dim ostanSend As Ostan
                                        ostanSend = (From pp In dbEntities.Ostan Where pp.Code = ccs).FirstOrDefault
                                        br.OstanCode = ostanSend.Code
                                        br.OstanName = ostanSend.Name
                                    Catch ex As Exception

                                    End Try
                                    Dim cert2 = dbEntities.Barnameh_Girande.Add(br)

                                    ' Receivers are saved one at a time, and this SaveChanges has
                                    ' no Try, so a validation error here ends the method instead
                                    ' of being shown in message boxes.
                                    Dim certf2 = dbEntities.SaveChanges
                                End If
                                ' i5 advances for every row, so D_table.Rows(i5) is always dr5.
                                i5 = i5 + 1
                            Next

                        End If
                    End If
                End If

                i = i + 1
            Next
        End If

        ' Column order in dt_Sharayet differs from the property order: 1 is NameKala, 2 is
        ' CodeSazman, 4 is Vazn, 5 is ArzeshKala, 6 is TedadBaste, 7 to 12 hold the sender fields,
        ' 13 to 18 hold the receiver fields, and 19 and 20 hold the two city codes.
        If dt_Sharayet.Rows.Count <> 0 Then
            Dim inn As Integer = 0
            For Each dr As DataRow In dt_Sharayet.Rows
                If Not dt_Sharayet.Rows.IndexOf(dr) = -1 Then

                    Dim brr As New Barnameh_kala_khorde_DB

                    ' No cell here has a Try, so an unconvertible value throws out of the method,
                    ' leaving the earlier small-parcel lines saved.
                    brr.idbarnameh = Convert.ToInt32(Barname_sv.ID)
                    brr.CodeSazman = dt_Sharayet.Rows(inn)(2)
                    brr.NameKala = dt_Sharayet.Rows(inn)(1)
                    brr.CodeLojestic = dt_Sharayet.Rows(inn)(3)
                    brr.Vazn = Convert.ToInt32(dt_Sharayet.Rows(inn)(4))
                    brr.TedadBaste = Convert.ToInt32(dt_Sharayet.Rows(inn)(6))
                    brr.ArzeshKala = CLng(dt_Sharayet.Rows(inn)(5))
                    brr.NameSender = dt_Sharayet.Rows(inn)(7)
                    brr.FamilySender = dt_Sharayet.Rows(inn)(8)
                    brr.CodeMelliSender = dt_Sharayet.Rows(inn)(11)
                    brr.CityMabdaSender = dt_Sharayet.Rows(inn)(9)
                    brr.CodePostiSender = dt_Sharayet.Rows(inn)(10)
                    brr.AddressSender = dt_Sharayet.Rows(inn)(12)
                    brr.CodeSazmaniCityMabdaSender = dt_Sharayet.Rows(inn)(19)
                    brr.NameGirande = dt_Sharayet.Rows(inn)(13)
                    brr.FamilyGirande = dt_Sharayet.Rows(inn)(14)
                    brr.CodeMelliGirande = dt_Sharayet.Rows(inn)(17)
                    brr.CityGirandeMaghsad = dt_Sharayet.Rows(inn)(15)
                    brr.CodePostiGirande = dt_Sharayet.Rows(inn)(16)
                    brr.AddressGirande = dt_Sharayet.Rows(inn)(18)
                    brr.CodeSazmaniCityMaghsadGirande = dt_Sharayet.Rows(inn)(20)

                    ' Each small-parcel line is saved on its own. Validation errors are shown in
                    ' message boxes, and the loop then moves on to the next row.
                    Dim adsa = dbEntities.Barnameh_kala_khorde_DB.Add(brr)
                    Try
                        Dim co As Integer = dbEntities.SaveChanges
                    Catch ex As System.Data.Entity.Validation.DbEntityValidationException


                        For Each eve As System.Data.Entity.Validation.DbEntityValidationResult In ex.EntityValidationErrors

                            Dim r22 As MsgBoxResult
                            r22 = MsgBox(String.Format("An error occurred saving {0} in State {1} ", eve.Entry.Entity.[GetType]().Name, eve.Entry.State))
                            For Each e In eve.ValidationErrors

                                Dim r22d As MsgBoxResult
                                r22d = MsgBox(e.PropertyName + " : " + e.ErrorMessage)
                            Next
                        Next


                    End Try
                End If

                inn = inn + 1
            Next


        End If

        ' Returns the ID held after the saves above. A new waybill whose insert failed validation
        ' returns the ID it had before saving.
        Return Barname_sv.ID

    End Function


End Class
