' Fills the Barnameh_form boxes with the values in the first Pishfarz row, then computes amounts
' from the base fare. loadPishfarz copies default texts and flags into controls and keeps
' percentages in Tag properties. MohasebeAzKerayePaye reads those percentages later. When the
' number box already holds text, loadPishfarz also loads the default sender, regenerates or clears
' numbers and calls SooratHesabAutomatic. SooratHesabAutomatic forms a number from today's Persian
' date and a count of today's Barnameh rows. Two shared helpers turn Persian digits into ASCII
' digits.
Imports MD.PersianDateTime
Imports System.Data.Entity

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Expects the Pishfarz table to hold at least one row, since FirstOrDefault returns Nothing on
    ''' an empty table and the next line reads a member.
    ''' </summary>
    Protected Sub loadPishfarz()
        Dim Pishfarz = (From p In dbEntities.Pishfarz).FirstOrDefault()
        txtOnvanHazineEzafiDriver.Text = Pishfarz.OnvanHazineEzafiRanande
        txtMablaghHazineEzafiDriver.Text = Pishfarz.MablaghHazineEzafiRanande
        txtHazineCodeRahgiri.Text = Pishfarz.HazineCodeRahgiri
        Ch_AsarHazineCodeRahgiriKolKeraye.IsChecked = Pishfarz.Ch_EzafeHazineCodeRahgiri
        Ch_AsarKhadamatPaye.IsChecked = Pishfarz.Ch_HazineKhadamatPaye
        txtDarsadKomisiomKham.Text = Pishfarz.DarsadKomisionAzKerayePaye
        ' Tag keeps the default percentage beside the editable Text; the organisation fee and
        ' insurance later read Tag, while the commission reads Text.
        txtDarsadKomisiomKham.Tag = Pishfarz.DarsadKomisionAzKerayePaye
        txtHaghSazman.Tag = Pishfarz.DarsadHaghSazmanAzKerayePaye
        txtBimeTakmili.Tag = Pishfarz.darsadbimetakmili
        Ch_AsarHaghSazmanKolKeraye.IsChecked = Pishfarz.Ch_EzafeHaghsazman
        Ch_AsarBimeKolKeraye.IsChecked = Pishfarz.Ch_EzafeBime
        Ch_AsarArzeshafzoodeKolKeraye.IsChecked = Pishfarz.Ch_ArzeshAfzoodeBime
        Ch_AsarBargiriKolKeraye.IsChecked = Pishfarz.Ch_EzafeHazineBargiri
        Ch_AsarBaskoolKolKeraye.IsChecked = Pishfarz.Ch_EzafeHazineBaskool
        Ch_AsarAnbardariKolKeraye.IsChecked = Pishfarz.Ch_EzafeHazineAnbarDari
        ' The same value-added percentage goes into two Tags.
        txtMaliatKomisiomKham.Tag = Pishfarz.DarsadMaliatBarArzeshAfzoode
        txtArzeshafzoodeBime.Tag = Pishfarz.DarsadMaliatBarArzeshAfzoode

        ' The sender and numbering block runs only when the number box is not blank.
        If (Not txtShomareBarnameh.Text = "") Then
            Dim nowTarikh As New Arash.PersianDate(Now)
            Try
                ' If the ID conversion fails or no sender matches, the exception is swallowed and
                ' the sender boxes keep their previous contents.
                Dim Sender = (From s In dbEntities.ReceiverSend Where s.ID = CInt(Pishfarz.FerestandeDarBarnamehKham)).FirstOrDefault
                txtNameSend.Text = Sender.Name
                txtFamilySend.Text = Sender.Family
                txtTelSend.Text = Sender.Tel
                txtMobileSend.Text = Sender.Hamrah
                txtCitySend.Text = Sender.City
                txtCitySendCode.Text = Sender.CodeCity
                txtCitySend.Tag = Sender.CodeCity
                txtAddressSend.Text = Sender.Address
                txtAddressSend.ToolTip = Sender.Address
                txtCodeMelliSend.Text = Sender.CodeMS
                txtCodePostiSend.Text = Sender.CodePosti
                txtCodeAnbarSend.Text = Sender.CodeAnbar
                txtNameSazmanSend.Text = Sender.NameSazmani
                txtFamilySazmanSend.Text = Sender.FamilySazmani
                txtFamilySazmanSend.Tag = Sender.email
                txtAdressSazmanSend.Text = Sender.AdressSazmani
                txtAdressSazmanSend.ToolTip = Sender.AdressSazmani

            Catch ex As Exception
            End Try

            If Pishfarz.Ch_MohasebeSooratHesabAutomatic Then
                txtSooratHesabBedehiHavale.Text = ""
            End If
            If Pishfarz.Ch_AfzayeshAutomaticShomareBarnameh Then
                txtSooratHesabBedehiHavale.Text = ""
            End If
            ' With automatic increment off the number is cleared; otherwise IdBarnamehAutomatic
            ' supplies it.
            If Pishfarz.Ch_AfzayeshAutomaticShomareBarnameh = False Then
                txtShomareBarnameh.Text = ""
            Else
                IdBarnamehAutomatic()
            End If
            SooratHesabAutomatic()
        End If
        ' The default fare replaces only "0" or blank, and is then cleared again unless copystatus
        ' converts to True.
        If txtKerayePaye.Text = "0" Or txtKerayePaye.Text = "" Then
            txtKerayePaye.Text = Pishfarz.MablaghPishFarzPayeKeraye
            If Not CBool(copystatus) Then
                txtKerayePaye.Text = ""
            End If
        End If
        ' Recomputes the derived amounts from whatever fare is now in the box.
        MohasebeAzKerayePaye()
    End Sub

    ''' <summary>
    ''' The organisation fee, the supplementary insurance (only when its box already holds an
    ''' amount) and the commission from the base fare, each percentage rounded to a whole number.
    ''' A blank base fare changes none of them.
    ''' </summary>
    Private Sub MohasebeAzKerayePaye()
        If (Not txtKerayePaye.Text = "") Then
            Dim drsdhhaghsazman As Decimal = 0
            Try
                Dim drsd As String = txtHaghSazman.Tag
                ' Formatting with "0,0" and converting back rounds the percentage to a whole
                ' number, so a Tag of "9.6" becomes 10; an unparsable Tag leaves 0.
                drsdhhaghsazman = CDec(Decimal.Parse(drsd).ToString("0,0"))
            Catch ex As Exception
            End Try
            ' A non-numeric fare makes CDbl throw out of the method; Math.Round rounds halves to
            ' even, so 3 percent of 12350 (370.5) gives 370.
            txtHaghSazman.Text = Math.Round(CDbl(Decimal.Parse(drsdhhaghsazman)) * CDbl(txtKerayePaye.Text) / 100)
        End If
        ' This box's own Text is the guard, so once it has been filled it is recomputed on every
        ' later call.
        If (Not txtBimeTakmili.Text = "") Then
            Dim drsdhimetakmil As Decimal = 0
            Try
                Dim drsd As String = txtBimeTakmili.Tag
                drsdhimetakmil = CDec(Decimal.Parse(drsd).ToString("0,0"))
            Catch ex As Exception
            End Try
            txtBimeTakmili.Text = Math.Round(CDbl(Decimal.Parse(drsdhimetakmil)) * CDbl(txtKerayePaye.Text) / 100)
        End If
        Dim drsdkomisiom As Decimal = 0
        Try
            Dim drsd As String
            drsd = txtDarsadKomisiomKham.Text
            drsdkomisiom = CDec(Decimal.Parse(drsd).ToString("0,0"))
        Catch ex As Exception
        End Try
        ' The percentage comes from Text, not Tag, so a percentage typed by the user is used.
        If (Not txtKerayePaye.Text = "") Then
            txtMeghdarKomisiomKham.Text = Math.Round(CDbl(Decimal.Parse(drsdkomisiom)) * CDbl(txtKerayePaye.Text) / 100)
        End If
    End Sub

    ''' <summary>
    ''' Reads the Pishfarz row again rather than taking it from loadPishfarz.
    ''' </summary>
    Public Sub SooratHesabAutomatic()
        Dim Pishfarz = (From p In dbEntities.Pishfarz).FirstOrDefault()
        If Not Pishfarz.Ch_MohasebeSooratHesabAutomatic Then
            txtSooratHesabBedehiHavale.Text = ""
            Return
        End If
        Dim nowTarikh As New PersianDateTime(Now)
        ' Converts any Persian digits from the formatter so the string compared with TarikhSodoor
        ' uses only 0 to 9.
        Dim Tarikh As String = toEnglishDigits(Convert.ToString(nowTarikh.ToString("yyyyMMdd")))
        ' For example, five rows already issued today give Count 6, shown as "006"; past 999 the
        ' suffix simply grows to four digits because PadLeft never truncates.
        Dim Count = (From p In dbEntities.Barnameh Where p.TarikhSodoor = Tarikh).Count + 1
        txtSooratHesabBedehiHavale.Text = nowTarikh.ToShortDateInt().ToString() & Count.ToString.PadLeft(3, "0"c).ToString()
    End Sub

    ''' <summary>
    ''' Replaces each Persian digit with its ASCII digit and leaves other characters as they are,
    ''' for example "۱۲۳" becomes "123".
    ''' </summary>
    Public Shared Function toEnglishNumber(ByVal input As String) As String
        Dim numbersFa() As String = {"۰", "۱", "۲", "۳", "۴", "۵", "۶", "۷", "۸", "۹"}
        Dim numbersEn() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

        Dim numberStringFA As String
        Dim numberStringEn As String

        For i As Integer = 0 To numbersFa.Length - 1
            numberStringEn = numbersEn(i).ToString()
            numberStringFA = numbersFa(i).ToString()

            input = input.Replace(numberStringFA, numberStringEn)
        Next
        Return input
    End Function

    ''' <summary>
    ''' Gives the same result as toEnglishNumber; it is the private copy that SooratHesabAutomatic
    ''' calls.
    ''' </summary>
    Private Shared Function toEnglishDigits(ByVal input As String) As String
        Dim numbersFa() As String = {"۰", "۱", "۲", "۳", "۴", "۵", "۶", "۷", "۸", "۹"}
        Dim numbersEn() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

        For i As Integer = 0 To numbersFa.Length - 1
            input = input.Replace(numbersFa(i).ToString(), numbersEn(i))
        Next
        Return input
    End Function
End Class
