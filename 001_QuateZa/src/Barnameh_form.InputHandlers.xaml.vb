' Event handlers of the Barnameh_form window that keep its input boxes consistent. They default
' and format numeric text, clear each group of driver, vehicle and sender fields, and copy a
' chosen database record into the form after a modal picker closes. Pickers hand back their choice
' through members read after ShowDialog returns, and the record is then looked up through
' dbEntities. Several cost inputs re-run Kerayepaye on every change, and btnJamKol_Click works
' backwards from an entered total to a base fare before calling txtKerayePaye_LostFocus. Parsing
' and lookup failures inside Try blocks are ignored.
Imports System.Data.Entity
Imports System.Net.Http
Imports System.Windows
Imports System.Windows.Threading
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Windows.Controls
Imports System.Globalization

Partial Public Class Barnameh_form
    Inherits System.Windows.Window


    ''' <summary>
    ''' Puts "0" into a TextBox left empty so later arithmetic on its Text has a number to read;
    ''' text made only of spaces is not empty and stays as is.
    ''' </summary>
    Private Sub defaultzero(sender As Object, e As RoutedEventArgs)
        If (CType(sender, TextBox).Text = "") Then
            CType(sender, TextBox).Text = "0"
        End If


    End Sub


    ''' <summary>
    ''' Reformats a numeric amount with group separators and two decimals as the user types. Commas
    ''' are stripped before parsing, so "1234" and "1,234" both become "1,234.00" in a culture with
    ''' comma grouping and a dot decimal separator. Empty or non-numeric text is left untouched, and
    ''' any parse failure leaves the text as typed.
    ''' </summary>
    Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim box As TextBox = CType(sender, TextBox)
        If box.Text <> String.Empty And IsNumeric(box.Text) Then

            Try
                Dim number As Double = Double.Parse(box.Text.Replace(",", ""))
                ' For "1,234.00" (length 8) with a one-character separator, the caret goes to 8 -
                ' 2 - 1 = 5, just before the decimal point.
                box.Text = number.ToString("N2")
                ' Replacing Text moves the caret, so it is put back before the decimals to keep
                ' typing natural.
                box.Select(box.Text.Length - 2 - CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.Length, 0)
            Catch ex As Exception

            End Try


        End If
    End Sub
    ''' <summary>
    ''' Opens the description picker modally with Tag "Barnameh", then uses its IdM to load a
    ''' TozihatBarname row. The row's Passage goes into txtTozihBarnameh, and a message names its
    ''' Subject.
    ''' </summary>
    Private Sub btnTozihatBarnameh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim fr As New TozihatBarname_form
        fr.Tag = "Barnameh"
        fr.ShowDialog()

        Try
            ' If the lookup throws or finds no row, the exception is swallowed and the description
            ' box keeps its previous text.
            Dim dttt = (From i In dbEntities.TozihatBarname Where i.Id = CInt(fr.IdM) Select i).FirstOrDefault
            txtTozihBarnameh.Text = dttt.Passage
            Dim msg = PersianMessageBox_Mhclass.Show("ماده ی پیشرفته شماره" & dttt.Subject & "متن زیر إعمال شود", "", MsgMhButton.Ok, MsgMhIcon.Information)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Empties every field of the first driver slot, Tags included, so nothing from the removed
    ''' driver remains on the controls.
    ''' </summary>
    Private Sub btnRemoveDriver1_Click(sender As Object, e As RoutedEventArgs)
        txtNameDriver1.Text = ""
        txtFamilyDriver1.Text = ""
        txtHooshmandDriver1.Text = ""
        txtShGavahinameDriver1.Text = ""
        txtCityGavahinameDriver1.Text = ""
        txtCityGavahinameDriver1.Tag = ""
        txtNameCityDriver1.Text = ""
        txtNameCityDriver1.Tag = ""
        txtTelSabetDriver1.Text = ""
        txtMobileDriver1.Text = ""
        txtCodeMelliDriver1.Text = ""
        txtdrivershaba1.Text = ""
        txtdriverbank1.Text = ""
        btnAddDriver1.Tag = ""
    End Sub

    ''' <summary>
    ''' Same reset as btnRemoveDriver1_Click, applied to the second driver slot.
    ''' </summary>
    Private Sub btnRemoveDriver2_Click(sender As Object, e As RoutedEventArgs)
        txtNameDriver2.Text = ""
        txtFamilyDriver2.Text = ""
        txtHooshmandDriver2.Text = ""
        txtShGavahinameDriver2.Text = ""
        txtCityGavahinameDriver2.Text = ""
        txtCityGavahinameDriver2.Tag = ""
        txtNameCityDriver2.Text = ""
        txtNameCityDriver2.Tag = ""
        txtTelSabetDriver2.Text = ""
        txtMobileDriver2.Text = ""
        txtCodeMelliDriver2.Text = ""
        txtdrivershaba2.Text = ""
        txtdriverbank2.Text = ""
        btnAddDriver2.Tag = ""
    End Sub
    ''' <summary>
    ''' Clears every Vasile, Bargir, Bime and Yadak field together with the Tags and tooltips that
    ''' go with them.
    ''' </summary>
    Private Sub btnRemoveNavgan_Click(sender As Object, e As RoutedEventArgs)

        txtHooshmandVasile.Text = ""
        txtNameVasileKarkhane.Text = ""
        txtNameBargir.Text = ""
        txtNameBargir.ToolTip = ""
        lblcodesazmanibargir.Content = ""
        txtPelakVasile.Text = ""
        txtSerialVaslie.Text = ""
        txtCityPelakVasile.Text = ""
        txtCityPelakVasile.Tag = ""
        txtSerialBargir.Text = ""
        txtPelakBargir.Text = ""
        txtBimeSales.Text = ""
        txtBimeSales.ToolTip = ""
        txtTarikhBimeNameh.Text = ""
        txtCityPelakBargir.Text = ""
        txtCityPelakBargir.Tag = ""
        ' The label is hidden and sherkatVasileFlag is set back to False, so neither keeps a value
        ' from the removed entry.
        lblmakhsoossherkat.Visibility = Visibility.Hidden




        sherkatVasileFlag = False
        btnAddNavgan.Tag = ""
        txtYadaHooshmand.Text = ""
        txtYadakPelak.Text = ""
        txtYadakSerial.Text = ""
        txtYadakMahalShomaregozari.Text = ""
        txtYadakMahalShomaregozari.Tag = ""
    End Sub
    ''' <summary>
    ''' Clears the sender's personal and organisation fields and their Tags and tooltips.
    ''' </summary>
    Private Sub btnRemoveSend_Click(sender As Object, e As RoutedEventArgs)
        txtNameSend.Text = ""
        txtFamilySend.Text = ""
        txtTelSend.Text = ""
        txtMobileSend.Text = ""
        txtCitySend.Text = ""
        txtCitySendCode.Text = ""
        txtAddressSend.Text = ""
        txtAddressSend.ToolTip = ""
        txtCodeMelliSend.Text = ""
        txtCodePostiSend.Text = ""
        txtCodeAnbarSend.Text = ""
        txtNameSazmanSend.Text = ""
        txtFamilySazmanSend.Text = ""
        txtFamilySazmanSend.Tag = ""
        txtAdressSazmanSend.Text = ""
        txtAdressSazmanSend.ToolTip = ""
        btnAddSend.Tag = ""
        txtFamilySazmanSend.Tag = ""
        ' Add_hazine_thira runs only after every sender field is empty, so it sees the cleared
        ' values.
        Add_hazine_thira()
    End Sub
    ''' <summary>
    ''' Derives the commission amount from the percentage and the base fare. The percentage is
    ''' multiplied by the fare, and the product is rounded, divided by 100 and rounded again. For 5
    ''' percent of 1234567, this gives 6172835 / 100 = 61728.35, shown as 61728.
    ''' </summary>
    Private Sub txtDarsadKomisiomKham_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtDarsadKomisiomKham.LostFocus
        ' An empty base fare becomes "0", and the calculation below then skips it.
        If txtKerayePaye.Text = "" Then
            txtKerayePaye.Text = 0
        End If
        Dim DarsadKomisiom As Decimal = 0
        Try
            Dim txt As String = txtDarsadKomisiomKham.Text
            ' Formatting with "n0" and assigning back to a Decimal rounds the percentage to a
            ' whole number, so 2.6 counts as 3. Unparsable text leaves it at 0.
            DarsadKomisiom = Decimal.Parse(txt).ToString("n0")
        Catch ex As Exception

        End Try
        If (txtKerayePaye.Text <> "0") Then
            ' Math.Round on a Decimal rounds halves to even, so 12.5 becomes 12 and 13.5 becomes
            ' 14.
            txtMeghdarKomisiomKham.Text = Math.Round(Math.Round(Decimal.Parse(DarsadKomisiom) * txtKerayePaye.Text) / 100)

        End If


    End Sub
    ''' <summary>
    ''' Each of these cost inputs and checkboxes re-runs Kerayepaye, so its result follows every
    ''' edit.
    ''' </summary>
    Private Sub txtArzeshafzoodeBime_TextChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles txtArzeshafzoodeBime.TextChanged
        Kerayepaye()
    End Sub
    Private Sub txtHaghSazman_TextChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles txtHaghSazman.TextChanged
        Kerayepaye()
    End Sub
    Private Sub txtHazineCodeRahgiri_TextChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles txtHazineCodeRahgiri.TextChanged
        Kerayepaye()
    End Sub

    Private Sub txtMablaghMazadTerafiki_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtMablaghMazadTerafiki.TextChanged
        Kerayepaye()
    End Sub
    Private Sub Ch_AsarBimeKolKeraye_Click1(sender As Object, e As RoutedEventArgs) Handles Ch_AsarBimeKolKeraye.Click
        Kerayepaye()
    End Sub
    Private Sub Ch_AsarMablaghMazadTerafiki_Click(sender As Object, e As RoutedEventArgs)
        Kerayepaye()
    End Sub

    Private Sub txtMablaghHazineEzafiDriver_TextChanged(sender As Object, e As TextChangedEventArgs)
        Kerayepaye()
    End Sub


    ''' <summary>
    ''' Focuses the shareholder box, then opens the ReceiveSend_form picker modally. Afterwards it
    ''' reads the picker's shared CheckOk and id_barnameh1 members to learn whether a ReceiverSend
    ''' row was chosen, and which one.
    ''' </summary>
    Private Sub btnNameSahamdarBarnameh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim f0 As New ReceiveSend_form
        f0.Tag = "Barnameh"
        txtNameSahamdarBarnameh.Focus()
        f0.ShowDialog()
        If ReceiveSend_form.CheckOk = False Then : Exit Sub : End If
        Try


            Dim Dttip = (From i In dbEntities.ReceiverSend Where i.ID = CInt(ReceiveSend_form.id_barnameh1) Select i).FirstOrDefault

            ' A non-empty enzebati reason only triggers a warning; the row is still copied into
            ' the form below.
            If Dttip.enzebati <> "" And Not (IsNothing(Dttip.enzebati)) Then
                Dim msg1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("این سهامدار انصرافی ثبت شده به دلیل زیر" & vbCrLf & Dttip.enzebati,
                       "اخطار", MsgMhButton.Ok, MsgMhIcon.Error)
            End If
            txtNameSahamdarBarnameh.Text = Dttip.Name & " " & Dttip.Family & " " & Dttip.Hamrah
            ' The display text joins Name, Family and Hamrah with spaces, while the Tag keeps the
            ' row ID. If no row matches, the exception is swallowed and both stay unchanged.
            txtNameSahamdarBarnameh.Tag = Dttip.ID
        Catch : End Try
    End Sub


    ''' <summary>
    ''' Works backwards from a total the user enters to a base fare. Checked costs are subtracted,
    ''' and the remainder is divided by one plus the percentage rates, so the fare plus those
    ''' percentages plus the costs adds back to the total.
    ''' </summary>
    Private Sub btnJamKol_Click(sender As Object, e As RoutedEventArgs)
        ' The whole calculation is blocked with a warning when the first active TarifBime row has
        ' Mohasebe_DarsadKeraye set.
        Dim Mohasebe_DarsadKeraye_True = (From i In dbEntities.TarifBime Where i.Vaziat = True).FirstOrDefault
        If Mohasebe_DarsadKeraye_True IsNot Nothing AndAlso Mohasebe_DarsadKeraye_True.Mohasebe_DarsadKeraye = True Then
            Dim msg = PersianMessageBox_Mhclass.Show("در حال حاضر امکان محاسبه حق کسیون وجود ندارد" & vbCrLf & _
                           "لطفاً با پشتیبانی نرم افزار تماس بگیرید", "", MsgMhButton.Ok, MsgMhIcon.Warning)

        Else
            Dim inputfrm As New DialogInput, Res As String = ""
            Dim NamCar = inputfrm.ShowDialog("جمع مبلغ کل رو وارد کنید و " & vbCrLf & "مبلغ باقی مانده که میخواهید محاسبه شود را انتخاب کنید",
                                            "جمع مبلغ کل بر حسب ریال", Nothing, "", "مبلغ کل", Res)


            Dim BalanceGrossAmount As Double
            Dim HaghSazman As Double = 0, AmountBime As Double = 0, ArzeshAfzoode As Double = 0, HazineAnbarDari As Double = 0, Bargiri As Double = 0, HazineBaskool As Double = 0, BimeTakmili As Double
            Dim HazineCodeRahgiri As Double = 0, HazineKhadamatPaye As Double = 0, KomisionExit As Double = 0
            ' An empty answer does nothing, and non-numeric input exits without changing anything.
            If Res <> "" Then
                Try
                    BalanceGrossAmount = CDbl(Res)
                Catch
                    Exit Sub
                End Try
                ' Each cost counts only when its checkbox is ticked; unparsable text leaves that
                ' cost at 0.
                Try
                    If Ch_AsarHaghSazmanKolKeraye.IsChecked = True Then
                        HaghSazman = CDbl(txtHaghSazman.Text)
                    Else
                        HaghSazman = 0
                    End If
                Catch
                End Try
                Try
                    BimeTakmili = txtBimeTakmili.Text
                Catch
                End Try
                Try
                    If Ch_AsarBimeKolKeraye.IsChecked = True Then
                        AmountBime = CDbl(txtMablaghBime.Text)
                    Else
                        AmountBime = 0
                    End If
                Catch
                End Try
                Try
                    If Ch_AsarArzeshafzoodeKolKeraye.IsChecked = True Then
                        ArzeshAfzoode = CDbl(txtArzeshafzoodeBime.Text)
                    Else
                        ArzeshAfzoode = 0
                    End If
                Catch
                End Try
                Try
                    If Ch_AsarBargiriKolKeraye.IsChecked = True Then
                        Bargiri = CDbl(txtHazineBargiri.Text)
                    Else
                        Bargiri = 0
                    End If
                Catch
                End Try
                Try
                    If Ch_AsarBaskoolKolKeraye.IsChecked = True Then
                        HazineBaskool = CDbl(txtHazineBaskool.Text)
                    Else
                        HazineBaskool = 0
                    End If
                Catch
                End Try
                Try
                    If Ch_AsarAnbardariKolKeraye.IsChecked = True Then
                        HazineAnbarDari = CDbl(txtHazineAnbarDari.Text)
                    Else
                        HazineAnbarDari = 0
                    End If
                Catch
                End Try
                Try
                    If Ch_AsarHazineCodeRahgiriKolKeraye.IsChecked = True Then
                        HazineCodeRahgiri = CDbl(txtHazineCodeRahgiri.Text)
                    Else
                        HazineCodeRahgiri = 0
                    End If
                Catch
                End Try
                Try
                    If Ch_AsarKhadamatPaye.IsChecked = True Then
                        HazineKhadamatPaye = CDbl(txtHazineKhadamatPaye.Text)
                    Else
                        HazineKhadamatPaye = 0
                    End If
                Catch

                End Try

                Try
                    Dim Pishfarz = (From i In dbEntities.Pishfarz Select i).FirstOrDefault
                    ' The commission percentage enters the divisor only when the first Pishfarz
                    ' row enables Ch_komisionexit.
                    If CType(Pishfarz.Ch_komisionexit, Boolean?) = True Then
                        KomisionExit = CDbl(txtDarsadKomisiomKham.Text)
                    Else
                        KomisionExit = 0
                    End If
                Catch
                End Try

                Dim moxarej As Decimal = 0
                Try
                    ' Both Tag percentages are rounded to whole numbers and fall back to 0 when
                    ' unparsable. txtHaghSazman.Tag is parsed in the current culture and
                    ' txtBimeTakmili.Tag in the invariant culture.
                    moxarej = Decimal.Parse(CType(txtHaghSazman.Tag, String)).ToString("n0")
                Catch

                End Try
                Dim mozAfzoomaham As Decimal = 0
                Try
                    mozAfzoomaham = Decimal.Parse(CType(txtBimeTakmili.Tag, String), CultureInfo.InvariantCulture).ToString("n0")
                Catch

                End Try

                Dim sumAfzoomaham As Decimal = Decimal.Add(Decimal.Parse(mozAfzoomaham), Decimal.Parse(moxarej))
                ' Example: a total of 11500000, checked costs of 500000, Tag percentages summing
                ' to 5 and a commission of 5 give (11500000 - 500000) / 1.10 = 10000000.
                Dim Kereyepaye As Double = Math.Round((BalanceGrossAmount - (AmountBime + ArzeshAfzoode + Bargiri + HazineBaskool + HazineAnbarDari + HazineCodeRahgiri + HazineKhadamatPaye)) / (1 + (Decimal.Parse(sumAfzoomaham) / 100) + (Decimal.Parse(KomisionExit) / 100)))
                ' A negative result means the checked costs exceed the total. A warning is shown,
                ' and txtKerayePaye keeps its old value.
                If Kereyepaye < 0 Then
                    Dim msgRes = PersianMessageBox_Mhclass.Show("هزینه های نسبی بیشتر از جمع کل قرار داده شده است لطفا این هزینه هارا ویرایش نمایید", "", MsgMhButton.Ok, MsgMhIcon.Warning)
                Else
                    txtKerayePaye.Text = Kereyepaye
                End If

                ' The triggering element's name is stored in NameElementObj before the base-fare
                ' LostFocus handler is invoked directly. This happens even when the new fare was
                ' rejected.
                Dim element As FrameworkElement = CType(sender, FrameworkElement)
                NameElementObj = element.Name
                Call txtKerayePaye_LostFocus(sender, e)
            End If
        End If
    End Sub


End Class
