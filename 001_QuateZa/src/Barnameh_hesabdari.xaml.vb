' Shows and edits the accounting fields of one waybill record, whose integer ID must be in the
' window's Tag before it loads. On load, the record and its newest linked Barnameh_Girande row are
' read through one shared QuateZaEntities context, and text boxes and check boxes are filled one
' field at a time. Each field sits in its own Try, so a null or failing field leaves only that
' control at its XAML default. The temporary-save handler fetches the same record through that
' context, copies back a subset of the fields and calls SaveChanges. A lookup dialog fills the
' stakeholder box and keeps the chosen ID in the box's Tag for the save to read.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib


Public Class Barnameh_hesabdari
    ''' <summary>
    ''' Load, save and lookup all share this one context. Save depends on it to track the entities
    ''' it queries and modifies, so SaveChanges can write them.
    ''' </summary>
    Dim db As New QuateZaEntities
    Private Sub Barnameh_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Try

            ' Tag must hold the waybill ID. A non-numeric Tag, a failed query or no matching row
            ' ends in the catch below, which shows the message and closes the window.
            Dim id As Integer = CInt(Me.Tag)
            ' The Select is an identity projection. FirstOrDefault returns Nothing when no row
            ' matches, and the next line turns that into an exception so the outer Catch reports
            ' it and closes the window.
            Dim b1 = db.Barnameh.Where(Function(x) x.ID = id).Select(Function(s) s).FirstOrDefault()
            If b1 Is Nothing Then Throw New System.InvalidOperationException()

            Try
                ' When several receiver rows are linked, the one with the highest ID is used. If
                ' none exist, gir is Nothing, and reading Address throws into the empty Catch.
                Dim gir = db.Barnameh_Girande.Where(Function(x) x.BarnamehID = b1.ID).OrderByDescending(Function(bg) bg.ID).FirstOrDefault()
                txtaddressGirande.Text = gir.Address
            Catch ex As Exception

            End Try

            Try
                txtaddressSend.Text = b1.AddressSend
            Catch ex As Exception

            End Try
            Try
                ' Reading .Value on a Nullable that has no value throws, so a null amount leaves
                ' the box unchanged instead of showing 0. The other amount fields below follow the
                ' same pattern.
                txtKerayePaye.Text = CStr(b1.KerayePaye.Value)
            Catch ex As Exception

            End Try
            Try
                ch_kerayeInMaghsad.IsChecked = b1.kerayeinmaghsad
            Catch ex As Exception

            End Try
            Try
                txtHaghSazman.Text = CStr(b1.HaghSazman.Value)
            Catch ex As Exception

            End Try
            Try
                Ch_AsarHaghSazmanKolKeraye.IsChecked = b1.AsarHaghSazmanKolKeraye
            Catch ex As Exception

            End Try
            Try
                Ch_AsarBimeKolKeraye.IsChecked = b1.AsarBimeKolKeraye
            Catch ex As Exception

            End Try
            Try
                txtMablaghBime.Text = CStr(b1.MablaghBime.Value)
            Catch ex As Exception

            End Try
            Try
                Ch_AsarArzeshafzoodeKolKeraye.IsChecked = b1.AsarArzeshafzoodeKolKeraye
            Catch ex As Exception

            End Try
            Try
                Ch_AsarBargiriKolKeraye.IsChecked = b1.AsarBargiriKolKeraye
            Catch ex As Exception

            End Try
            Try
                txtHazineBargiri.Text = CStr(b1.HazineBargiri.Value)
            Catch ex As Exception

            End Try
            Try
                Ch_AsarBaskoolKolKeraye.IsChecked = b1.AsarBaskoolKolKeraye
            Catch ex As Exception

            End Try
            Try
                txtHazineBaskool.Text = CStr(b1.HazineBaskool.Value)
            Catch ex As Exception

            End Try
            Try
                Ch_AsarAnbardariKolKeraye.IsChecked = b1.AsarAnbardariKolKeraye
            Catch ex As Exception

            End Try
            Try
                txtHazineAnbarDari.Text = CStr(b1.HazineAnbarDari.Value)
            Catch ex As Exception

            End Try
            Try
                Ch_AsarHazineCodeRahgiriKolKeraye.IsChecked = b1.AsarHazineCodeRahgiriKolKeraye
            Catch ex As Exception

            End Try
            Try
                txtHazineCodeRahgiri.Text = CStr(b1.HazineCodeRahgiri.Value)
            Catch ex As Exception

            End Try
            Try
                Ch_PishKeraye.IsChecked = b1.AsarPishKeraye
            Catch ex As Exception

            End Try
            Try
                Ch_KolKerayeBaKomision.IsChecked = b1.kolkerayebakomision
            Catch ex As Exception

            End Try
            Try
                Ch_AsarKhadamatPaye.IsChecked = b1.Asarkhpayane
            Catch ex As Exception

            End Try
            Try
                txtHazineKhadamatPaye.Text = CStr(b1.khpayane.Value)

            Catch ex As Exception
                ' Unlike the other amounts, a missing khpayane is shown as 0 rather than leaving
                ' the box untouched.
                txtHazineKhadamatPaye.Text = CStr(0)
            End Try
            Try
                txtPishKeraye.Text = CStr(b1.PishKeraye.Value)
            Catch ex As Exception

            End Try
            Try
                txtJamKol.Text = CStr(b1.KolKeraye.Value)
            Catch ex As Exception

            End Try


            Try
                txtJamArzeshKala.Text = CStr(b1.JamArzeshKala.Value)
            Catch ex As Exception

            End Try

            Try
                txtDarsadKomisiomKham.Text = CStr(b1.DarsadKomisiomKham.Value)
            Catch ex As Exception

            End Try

            Try
                txtMeghdarKomisiomKham.Text = CStr(b1.MeghdarKomisiomKham.Value)
            Catch ex As Exception

            End Try

            Try
                txtOnvanHazineEzafiDriver.Text = b1.OnvanHazineEzafiDriver
            Catch ex As Exception

            End Try

            Try
                txtMablaghHazineEzafiDriver.Text = CStr(b1.MablaghHazineEzafiDriver.Value)
            Catch ex As Exception

            End Try

            Try
                txtMablaghLazenaldaryaftDriver.Text = CStr(b1.MablaghLazenaldaryaftDriver.Value)
            Catch ex As Exception

            End Try

            Try
                txtMablaghDaryaftiDriver.Text = CStr(b1.MablaghDaryaftiDriver.Value)
            Catch ex As Exception

            End Try

            Try
                txtMablaghBedehiDriver.Text = CStr(b1.MablaghBedehiDriver.Value)
            Catch ex As Exception

            End Try

            Try
                txtSoorathesab.Text = b1.SooratHesabBedehiHavale.ToString
            Catch ex As Exception

            End Try
            Try
                txtTozihBarnameh.Text = b1.TozihBarnameh.ToString
            Catch ex As Exception

            End Try

            Try
                ' If any part fails, the label keeps its design-time content.
                lblBarnameh.Content = "برنامه" + b1.ShomareBarnameh + "--" + b1.SerialBarnameh + ":" + b1.TarikhSodoor + " " + b1.saat

            Catch ex As Exception

            End Try
            Try
                lblVasile.Content = "وسیله" + " " + b1.PelakVasile + " " + "سریال" + " " + b1.SerialVasile + " " + b1.CityPelakVasile

            Catch ex As Exception

            End Try

            Try
                txtNameSahamdarBarnameh.Text = b1.NameSahamdarBarnameh
                ' The stakeholder ID is kept in the Tag rather than the text. The save handler
                ' writes it back into IDSahamdarBarnameh.
                txtNameSahamdarBarnameh.Tag = b1.IDSahamdarBarnameh
            Catch ex As Exception

            End Try


            Try
                ' This must run after the check box and both text boxes above are filled, because
                ' it reads them back. For example, a raw commission of 500 and a total fare of
                ' 10000 give 10500; the parsed zero term adds nothing. If either box is empty, the
                ' parse throws and the result box stays as it was.
                If Ch_KolKerayeBaKomision.IsChecked = True Then
                    txtKolKerayeBaKomision.Text = CStr(Decimal.Parse(txtMeghdarKomisiomKham.Text) + Decimal.Parse(CStr(0)) + Decimal.Parse(txtJamKol.Text))
                Else
                    txtKolKerayeBaKomision.Text = ""
                End If

            Catch ex As Exception

            End Try

        Catch ex As Exception
            Dim msg = PersianMessageBox_Mhclass.Show("رکوردی جهت نمایش وجود ندارد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Me.Close()

        End Try


    End Sub

    ''' <summary>
    ''' The record is fetched again by the Tag ID. Only the fields assigned below are changed; all
    ''' other columns keep their stored values.
    ''' </summary>
    Private Sub btnSaveTemporary_Click(sender As Object, e As RoutedEventArgs)
        Try

            Dim id = CInt(Me.Tag)
            Dim b1 = db.Barnameh.Where(Function(x) x.ID = id).Select(Function(s) s).FirstOrDefault()
            If b1 Is Nothing Then Throw New System.InvalidOperationException()

            Try
                ' If the text is empty or not a number, CDec throws, and the stored amount stays
                ' as it was.
                b1.MablaghDaryaftiDriver = CDec(txtMablaghDaryaftiDriver.Text)
            Catch ex As Exception

            End Try
            Try
                b1.MablaghBedehiDriver = CDec(txtMablaghBedehiDriver.Text)
            Catch ex As Exception

            End Try


            Try
                ' This is the same newest receiver row the load displayed, so the address goes
                ' back to the row it came from.
                Dim gir = db.Barnameh_Girande.Where(Function(x) x.BarnamehID = b1.ID).OrderByDescending(Function(bg) bg.ID).FirstOrDefault()
                gir.Address = txtaddressGirande.Text
            Catch ex As Exception

            End Try

            Try
                b1.AddressSend = txtaddressSend.Text
            Catch ex As Exception

            End Try


            Try
                ' The Tag holds whatever the load or the lookup put there, converted to its string
                ' form here.
                b1.IDSahamdarBarnameh = CStr(txtNameSahamdarBarnameh.Tag)
                b1.NameSahamdarBarnameh = txtNameSahamdarBarnameh.Text
            Catch ex As Exception

            End Try


            Try
                b1.TozihBarnameh = txtTozihBarnameh.Text.ToString
            Catch ex As Exception

            End Try


            Try
                b1.SooratHesabBedehiHavale = txtSoorathesab.Text.ToString
            Catch ex As Exception

            End Try


            Try
                b1.kerayeinmaghsad = ch_kerayeInMaghsad.IsChecked
            Catch ex As Exception

            End Try


            ' This writes every change the context is tracking. The returned row count is not
            ' used. A failure jumps to the outer Catch, which shows an error, so the window closes
            ' whether or not the save succeeds.
            Dim i = db.SaveChanges()
            Dim msg = PersianMessageBox_Mhclass.Show("اطلاعات ثبت شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Done)

            Me.Close()

        Catch ex As Exception
            Dim msg = PersianMessageBox_Mhclass.Show("خطا در ثبت اطلاعات", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)

            Me.Close()

        End Try
    End Sub

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

        ' Escape closes the window without saving, and edits are discarded.
        If e.Key = Key.Escape Then
            Me.Close()
        End If

    End Sub
    
    ''' <summary>
    ''' Numeric text is reformatted with thousands separators and no decimals, so typing 1500000
    ''' becomes 1,500,000. Commas are stripped before parsing, so text that is already grouped can
    ''' be parsed again.
    ''' </summary>
    Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)
        Dim MyTextbox As TextBox = CType(sender, TextBox)
        If MyTextbox.Text <> String.Empty And IsNumeric(MyTextbox.Text) Then
            Try
                MyTextbox.Text = Double.Parse(MyTextbox.Text.Replace(",", "")). _
                               ToString("N0")
                ' Replacing the Text resets the caret, so it is moved back to the end so the user
                ' can keep typing.
                MyTextbox.Select(MyTextbox.Text.Length, 0)
            Catch


            End Try
        End If
    End Sub
    Protected Sub typeNumber(sender As Object, e As System.Windows.Input.TextCompositionEventArgs)
        ' Only the last character of the composed input is checked. A non-digit is swallowed by
        ' marking the event handled.
        If Not System.[Char].IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnNameSahamdarBarnameh_Click(sender As Object, e As RoutedEventArgs)

        ' The Tag string is passed to the dialog. After ShowDialog returns, the result is read
        ' from ReceiveSend_form's shared CheckOk and id_barnameh1 members, not from the dialog's
        ' return value.
        Dim frm As New ReceiveSend_form
        frm.Tag = "Sahamdar_Barnameh"
        Dim ds = frm.ShowDialog
        If ReceiveSend_form.CheckOk = False Then
            Exit Sub
        End If

        Try
            Dim rs = db.ReceiverSend.Where(Function(w) w.ID = CInt(CInt(ReceiveSend_form.id_barnameh1))).Select(Function(s) s).FirstOrDefault()
            ' The display text joins name, family and mobile number with spaces. If no
            ' ReceiverSend row matches, rs is Nothing and the empty Catch leaves both text and Tag
            ' unchanged.
            txtNameSahamdarBarnameh.Text = rs.Name + " " + rs.Family + " " + rs.Hamrah
            txtNameSahamdarBarnameh.Tag = rs.ID


        Catch
        End Try

    End Sub
    
End Class
