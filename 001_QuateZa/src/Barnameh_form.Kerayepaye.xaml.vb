Imports System.Windows

''' <summary>
''' The state the pieces of Barnameh_form share, and the handlers and helpers they call.
''' </summary>
Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>SabtNahai of the bill UpdateDB loaded: True when it was already saved as final.</summary>
    Private nahaiShode As Boolean
    ''' <summary>The stored warning of the loaded bill, saved back by SaveToDB.</summary>
    Private warningMessage As String
    ''' <summary>True while the chosen vehicle is company-exempt (MakhsoosSherkat).</summary>
    Private sherkatVasileFlag As Boolean
    Private rahgiriTestCode As String = ""
    ''' <summary>Name of the control that last asked for the fare recalculation.</summary>
    Private NameElementObj As String
    ''' <summary>The loading system's havale type that Bargir.SD is checked against.</summary>
    Private startDate As String = ""

    ''' <summary>The bill's final receiver, taken by GirandeNahai_RowDoubleClick.</summary>
    Private strNameGirande As String = ""
    Private strFamilyGirande As String = ""
    Private strCityGirande As String = ""
    Private strCityGirandeId As String = ""
    Private strAddressGirande As String = ""
    Private strCodePostiGirande As String = ""
    Private strCodeMelliGirande As String = ""
    Private strCodeAnbarGirande As String = ""
    Private strNameSazmanGirande As String = ""
    Private strFamilySazmanGirande As String = ""
    Private strAdressSazmanGirande As String = ""

    ''' <summary>
    ''' Works out again what follows the base fare: the organisation fee, the supplementary
    ''' insurance and the commission as loadPishfarz computes them (MohasebeAzKerayePaye), the
    ''' insurance from the active TarifBime (JamKala); then the totals.
    ''' </summary>
    Private Sub txtKerayePaye_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtKerayePaye.LostFocus
        MohasebeAzKerayePaye()
        JamKala()
        jam()
        calc_kol_keraye_ba_komision()
    End Sub

    ''' <summary>
    ''' Sums the totals again after an amount or a checkbox that feeds them changed.
    ''' </summary>
    Private Sub Kerayepaye()
        jam()
        calc_kol_keraye_ba_komision()
    End Sub

    ''' <summary>
    ''' The tax on the commission is the commission amount times the percentage kept in
    ''' txtMaliatKomisiomKham.Tag, over 100; then the totals. A box that holds no number yet
    ''' changes nothing.
    ''' </summary>
    Private Sub txtMeghdarKomisiomKham_Changed(sender As Object, e As RoutedEventArgs) Handles txtMeghdarKomisiomKham.LostFocus, txtMeghdarKomisiomKham.TextChanged
        Dim meghdar As Decimal
        If Not Decimal.TryParse(txtMeghdarKomisiomKham.Text, meghdar) Then Exit Sub
        Dim darsad As Decimal = 0
        Decimal.TryParse(Convert.ToString(txtMaliatKomisiomKham.Tag), darsad)
        txtMaliatKomisiomKham.Text = Math.Round(meghdar * darsad / 100)
        Kerayepaye()
    End Sub

    ''' <summary>
    ''' F2: refuses what the temporary save refuses (SabtMojaz), saves the bill as final, keeps
    ''' the saved bill loaded so that the next F2 saves over it, and prints its documents in the
    ''' order the defaults set.
    ''' </summary>
    Private Sub btnSavePrint_Click(sender As Object, e As RoutedEventArgs)
        If Not SabtMojaz() Then Exit Sub
        Dim id As Long = SaveToDB(True)
        If id = 0 Then Exit Sub
        mee = id.ToString
        copystatus = False
        SendToReturn(Nothing)
    End Sub

    ''' <summary>
    ''' Prints the loaded bill (Code200).
    ''' </summary>
    Private Sub Code200print()
        idbarnameh = mee
        SendToReturn(Nothing)
    End Sub

    ''' <summary>
    ''' The next number of the serial book in use (BarnameMasrafi with Vaziat), as
    ''' BarnamehShomare.Badi gives it; no number once the book is used up.
    ''' </summary>
    Private Sub IdBarnamehAutomatic()
        Try
            Dim daftar = dbEntities.BarnameMasrafi.Where(Function(x) x.Vaziat = True).FirstOrDefault
            Dim serial As String = daftar.Serial
            txtShomareBarnameh.Text = BarnamehShomare.Badi(daftar.Shomare1, daftar.Shomare2, (From p In dbEntities.Barnameh Where p.SerialBarnameh = serial Select p.ShomareBarnameh).ToList())
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' False, after telling the user, when another bill already holds this number under this
    ''' serial (right part, "-", left part, as SaveToDB stores it).
    ''' </summary>
    Private Function checkDuplicate() As Boolean
        If Not IsNumeric(txtShomareBarnameh.Text) Then Return True
        Dim shomare As String = txtShomareBarnameh.Text.Trim
        Dim serial As String = txtSerialBarnamehR.Text & "-" & txtSerialBarnamehL.Text
        Dim id As Long = 0
        If mee <> "" And Not CBool(copystatus) Then id = CLng(mee)
        Dim count = (From p In dbEntities.Barnameh Where p.ShomareBarnameh = shomare And p.SerialBarnameh = serial And p.ID <> id).Count
        If count > 0 Then
            PersianMessageBox_Mhclass.Show("شماره بارنامه تکراری است", "", PersianMessageBox_Mhclass.MsgMhButton.OKOnly, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A Persian date as TarikhSodoor stores it: Latin digits.
    ''' </summary>
    Private Function CompareDate(tarikh As String) As String
        Return toEnglishDigits(tarikh)
    End Function

    ''' <summary>
    ''' A bill already saved as final opens in view mode; a copy and an admin edit stay editable.
    ''' </summary>
    Private Sub CalNahai()
        If nahaiShode And Not CBool(copystatus) And Not CBool(AdminUpdate) Then LockFormControls()
    End Sub

    ''' <summary>
    ''' Takes the receiver GirandeNahai has just put in sendValuesGirande as the bill's final
    ''' receiver, which the Sazman request, the price inquiry and the payer buttons read.
    ''' </summary>
    Private Sub GirandeNahai_RowDoubleClick()
        strNameGirande = sendValuesGirande.Name
        strFamilyGirande = sendValuesGirande.Family
        strCityGirande = sendValuesGirande.City
        strCityGirandeId = sendValuesGirande.CodeCity
        strAddressGirande = sendValuesGirande.Address
        strCodePostiGirande = sendValuesGirande.CodePosti
        strCodeMelliGirande = sendValuesGirande.CodeMelli
        strCodeAnbarGirande = sendValuesGirande.CodeAnbar
        strNameSazmanGirande = sendValuesGirande.SazmanName
        strFamilySazmanGirande = sendValuesGirande.SazmanFamily
        strAdressSazmanGirande = sendValuesGirande.SazmanAddress
        code_melli_girande = sendValuesGirande.CodeMelli
    End Sub
End Class

''' <summary>
''' The bill numbering of a serial book (BarnameMasrafi), apart from the window.
''' </summary>
Public Module BarnamehShomare
    ''' <summary>
    ''' One past the highest of the stored numbers shomareha that is not below the book's first
    ''' number shomare1, or shomare1 itself; "" (no number) once that passes the last number shomare2.
    ''' </summary>
    Public Function Badi(shomare1 As String, shomare2 As String, shomareha As IEnumerable(Of String)) As String
        Dim akhar As Long = CLng(shomare1) - 1
        For Each shomare In shomareha
            Dim adad As Long
            If Long.TryParse(Trim(shomare), adad) AndAlso adad > akhar Then akhar = adad
        Next
        If akhar >= CLng(shomare2) Then Return ""
        Return (akhar + 1).ToString
    End Function
End Module
