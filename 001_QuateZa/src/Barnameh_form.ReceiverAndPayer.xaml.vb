' Handlers for one part of the Barnameh_form window: picking a route on a map, filling receiver
' and payer boxes from ReceiverSend rows, loading fixed default rows, sending a token SMS, and
' passing focus and key events on to helper routines. Lookups query through dbEntities and choose
' which boxes to fill by the length of the code: 10 characters fill DateOfBirth, CodeMS and
' Hamrah, while 11 characters fill the ModirMellicode, ModirMob, DateOfBirth and CodeMS boxes. Two
' handlers do the same lookup from different sources (code_melli_girande or txtCodeMelliSend) and
' write the same boxes, so whichever runs last decides what is shown. The token handler shares its
' key, code and send time with Button_Shenase_Ersal through that type's members.
#Region "Imports"

Imports System.Data.Entity
Imports System.Data.Entity.Validation
Imports System.Windows
Imports System.Windows.Markup
Imports System.Windows.Threading
Imports HtmlAgilityPack
Imports MhclassLib
Imports NobatClient
Imports PersianDateControls
Imports Stimulsoft
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Viewer
Imports WPFToolkit
Imports System.Web
Imports System.Windows.Forms

#End Region

Partial Public Class Barnameh_form
    Inherits Window

    Private Db As QuateZaEntities
    ''' <summary>
    ''' Read by btndarjgirandebarnameh2_Click. In VB a Nothing string compares equal to "", so the
    ''' AndAlso test there ends before Length is read when this is unset.
    ''' </summary>
    Private code_melli_girande As String


    Private Sub btnSelectWay_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' ShowDialog blocks until the map window closes, so showmap.Points is read only after the
        ' user has finished picking.
        Dim win = New showmap
        win.WindowStartupLocation = WindowStartupLocation.CenterScreen
        win.WindowState = WindowState.Maximized
        win.ShowDialog()
        Dim a As String = ""
        ' Points is read through the type, not the instance, so it holds whatever the map window
        ' last stored. Nothing, "" and the text "null" all count as no route.
        a = showmap.Points
        If Not IsNothing(a) Then
            If a <> "" And a <> "null" Then
                btnSelectWay.Tag = a.ToString
            Else
                btnSelectWay.Tag = ""
            End If
        Else
            btnSelectWay.Tag = ""
        End If
        ' Tag feeds the text box, so a cancelled or empty pick clears txtlocations instead of
        ' keeping an older route.
        txtlocations.Text = btnSelectWay.Tag
    End Sub

    Private Sub btndarjgirandebarnameh2_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' A 10-character code takes this branch and an 11-character code takes the next one. Any
        ' other length, such as 9 or 12, changes no box.
        If code_melli_girande <> "" AndAlso code_melli_girande.Length = 10 Then
            ' FirstOrDefault returns Nothing when no row matches. Each property read below then
            ' throws inside its own Try, so that box keeps its previous text and colour.
            Dim Tahvilgirande As ReceiverSend = dbEntities.ReceiverSend.FirstOrDefault(Function(p) p.CodeMS = code_melli_girande)
            Try
                ' Orange marks a missing value and white a present one. Both branches set the
                ' colour, so orange left by an earlier lookup is cleared. A Nothing value also
                ' counts as "" here, so it turns the box orange.
                If Tahvilgirande.DateOfBirth = "" Then
                    txttarikhtavaldodshakhshaghighipardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txttarikhtavaldodshakhshaghighipardakhtkonande.Background = Media.Brushes.White
                End If
                txttarikhtavaldodshakhshaghighipardakhtkonande.Text = Tahvilgirande.DateOfBirth.ToString
            Catch ex As Exception
            End Try
            ' Each field has its own Try, so a failure on one field does not stop the remaining
            ' boxes from being filled.
            Try
                If Tahvilgirande.CodeMS = "" Then
                    txtcodemdellishakhshaghighipardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtcodemdellishakhshaghighipardakhtkonande.Background = Media.Brushes.White
                End If
                txtcodemdellishakhshaghighipardakhtkonande.Text = Tahvilgirande.CodeMS
            Catch ex As Exception
            End Try
            Try
                If Tahvilgirande.Hamrah = "" Then
                    txtcmobildeshakhshaghighipardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtcmobildeshakhshaghighipardakhtkonande.Background = Media.Brushes.White
                End If
                txtcmobildeshakhshaghighipardakhtkonande.Text = Tahvilgirande.Hamrah
            Catch ex As Exception
            End Try
        End If
        If code_melli_girande <> "" AndAlso code_melli_girande.Length = 11 Then
            ' Same table and key as the 10-character case, but this branch reads the manager
            ' columns and writes a different set of boxes.
            Dim PEROSHANDE As ReceiverSend = dbEntities.ReceiverSend.FirstOrDefault(Function(p) p.CodeMS = code_melli_girande)
            Try
                If PEROSHANDE.ModirMellicode = "" Then
                    txtcodemellimodiramelsherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtcodemellimodiramelsherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txtcodemellimodiramelsherkatpardakhtkonande.Text = PEROSHANDE.ModirMellicode
            Catch ex As Exception
            End Try
            Try
                If PEROSHANDE.ModirMob = "" Then
                    txtmobilemodiramelsherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtmobilemodiramelsherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txtmobilemodiramelsherkatpardakhtkonande.Text = PEROSHANDE.ModirMob
            Catch ex As Exception
            End Try
            Try
                If PEROSHANDE.DateOfBirth = "" Then
                    txttarikhtavalodmodiramelsherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txttarikhtavalodmodiramelsherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txttarikhtavalodmodiramelsherkatpardakhtkonande.Text = PEROSHANDE.DateOfBirth
            Catch ex As Exception
            End Try

            Try
                If PEROSHANDE.CodeMS = "" Then
                    txtshenasemellisherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtshenasemellisherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txtshenasemellisherkatpardakhtkonande.Text = PEROSHANDE.CodeMS
            Catch ex As Exception
            End Try
        End If
    End Sub


    Private Sub btnestelamcodemellishaskhstahvilgirande_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Passes the box text unchanged, with no trimming or length check here. The three handlers
        ' below do the same for their own boxes.
        EstelamCode(txtcodemellishakhstahvilgirande.Text)
    End Sub

    Private Sub btdncodemellishakhshaghighipardakhtkonandeیvilgirande_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        EstelamCode(txtcodemdellishakhshaghighipardakhtkonande.Text)
    End Sub

    Private Sub btncodemellimodiramelsherkatpardakhtkonandeیvilgirande_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        EstelamCode(txtcodemellimodiramelsherkatpardakhtkonande.Text)
    End Sub

    Private Sub btnshenasemellisherkatpardakhtkonandeیvilgirande_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        EstelamCode(txtshenasemellisherkatpardakhtkonande.Text)
    End Sub

    Private Sub btndarjferestandebarnameh_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' Same logic as btndarjgirandebarnameh2_Click, but keyed on txtCodeMelliSend and writing
        ' into the same boxes.
        If txtCodeMelliSend.Text <> "" And txtCodeMelliSend.Text.Length = 10 Then
            Dim Tahvilgirande As ReceiverSend = dbEntities.ReceiverSend.FirstOrDefault(Function(p) p.CodeMS = txtCodeMelliSend.Text)
            Try
                If Tahvilgirande.DateOfBirth = "" Then
                    txttarikhtavaldodshakhshaghighipardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txttarikhtavaldodshakhshaghighipardakhtkonande.Background = Media.Brushes.White
                End If
                txttarikhtavaldodshakhshaghighipardakhtkonande.Text = Tahvilgirande.DateOfBirth.ToString
            Catch ex As Exception
            End Try
            Try
                If Tahvilgirande.CodeMS = "" Then
                    txtcodemdellishakhshaghighipardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtcodemdellishakhshaghighipardakhtkonande.Background = Media.Brushes.White
                End If
                txtcodemdellishakhshaghighipardakhtkonande.Text = Tahvilgirande.CodeMS
            Catch ex As Exception
            End Try
            Try
                If Tahvilgirande.Hamrah = "" Then
                    txtcmobildeshakhshaghighipardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtcmobildeshakhshaghighipardakhtkonande.Background = Media.Brushes.White
                End If
                txtcmobildeshakhshaghighipardakhtkonande.Text = Tahvilgirande.Hamrah
            Catch ex As Exception
            End Try
        End If
        If txtCodeMelliSend.Text <> "" And txtCodeMelliSend.Text.Length = 11 Then
            Dim PEROSHANDE As ReceiverSend = dbEntities.ReceiverSend.FirstOrDefault(Function(p) p.CodeMS = txtCodeMelliSend.Text)
            Try
                If PEROSHANDE.ModirMellicode = "" Then
                    txtcodemellimodiramelsherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtcodemellimodiramelsherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txtcodemellimodiramelsherkatpardakhtkonande.Text = PEROSHANDE.ModirMellicode
            Catch ex As Exception
            End Try
            Try
                If PEROSHANDE.ModirMob = "" Then
                    txtmobilemodiramelsherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtmobilemodiramelsherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txtmobilemodiramelsherkatpardakhtkonande.Text = PEROSHANDE.ModirMob
            Catch ex As Exception
            End Try
            Try
                If PEROSHANDE.DateOfBirth = "" Then
                    txttarikhtavalodmodiramelsherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txttarikhtavalodmodiramelsherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txttarikhtavalodmodiramelsherkatpardakhtkonande.Text = PEROSHANDE.DateOfBirth
            Catch ex As Exception
            End Try

            Try
                If PEROSHANDE.CodeMS = "" Then
                    txtshenasemellisherkatpardakhtkonande.Background = Media.Brushes.Orange
                Else
                    txtshenasemellisherkatpardakhtkonande.Background = Media.Brushes.White
                End If
                txtshenasemellisherkatpardakhtkonande.Text = PEROSHANDE.CodeMS
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub btndarjazsayerbarnameh_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btndarjazsayerbarnameh.Click
        ' Only the text is cleared. Orange or white backgrounds set by earlier lookups stay as
        ' they were.
        txtcodemdellishakhshaghighipardakhtkonande.Text = ""
        txtcmobildeshakhshaghighipardakhtkonande.Text = ""
        txttarikhtavaldodshakhshaghighipardakhtkonande.Text = ""
        txtcodemellimodiramelsherkatpardakhtkonande.Text = ""
        txtmobilemodiramelsherkatpardakhtkonande.Text = ""
        txttarikhtavalodmodiramelsherkatpardakhtkonande.Text = ""
        txtshenasemellisherkatpardakhtkonande.Text = ""

    End Sub

    Private Sub btnTahvilGirandeDefault_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' The fixed CodePosti value "10" picks the default receiver row. Both a missing row
            ' and any exception end in the same warning, which says that no default data for the
            ' unit has been saved.
            Dim x As ReceiverSend = dbEntities.ReceiverSend.FirstOrDefault(Function(p) p.CodePosti = "10")
            If Not IsNothing(x) Then
                txtcodemellishakhstahvilgirande.Text = x.CodeMS
                txtmobileshakhstahvilgirande.Text = x.Hamrah
                txttarikhshakhstahvilgirande.Text = x.DateOfBirth
            Else
                PersianMessageBox_Mhclass.Show("شما اطلاعات پییشفرض واحد ذخیره نکرده اید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("شما اطلاعات پییشفرض واحد ذخیره نکرده اید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub

    Private Sub btnPardakhtkonandeDefault_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Same as the receiver default, but the key is "12" and the boxes filled are the
            ' 10-character payer boxes.
            Dim x As ReceiverSend = dbEntities.ReceiverSend.FirstOrDefault(Function(p) p.CodePosti = "12")
            If Not IsNothing(x) Then
                txtcodemdellishakhshaghighipardakhtkonande.Text = x.CodeMS
                txtcmobildeshakhshaghighipardakhtkonande.Text = x.Hamrah
                txttarikhtavaldodshakhshaghighipardakhtkonande.Text = x.DateOfBirth
            Else
                PersianMessageBox_Mhclass.Show("شما اطلاعات پییشفرض واحد ذخیره نکرده اید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("شما اطلاعات پییشفرض واحد ذخیره نکرده اید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub

    Private Async Sub btn_otpcode_Click(sender As Object, e As RoutedEventArgs)
        ' Only 10-character codes lead to a send. An 11-character code does nothing in this
        ' handler.
        If txtCodeMelliSend.Text <> "" And txtCodeMelliSend.Text.Length = 10 Then
            ' Awaiting the query keeps the window responsive while the row is fetched. Because the
            ' handler is Async Sub, nothing awaits the handler itself.
            Dim Tahvilgirande = (Await dbEntities.ReceiverSend.FirstOrDefaultAsync(Function(p) p.CodeMS = txtCodeMelliSend.Text))
            Dim Mobile_Send = Tahvilgirande.Hamrah
            Dim Paye = New Payamak3()
            ' The third argument is the literal "{1}". The key and code come from shared members
            ' of Button_Shenase_Ersal, so they must already be set there before this runs.
            Dim AnotherTask = Paye.sendtokenPayamakNew(Button_Shenase_Ersal.tokenkey, Mobile_Send, "{" + "1" + "}", Button_Shenase_Ersal.token_code)

            If AnotherTask Then
                ' The send time is recorded as a UTC file time (100-nanosecond ticks since 1601).
                ' It is updated only when the send reports success, so a failed send leaves the
                ' previous value in place.
                Button_Shenase_Ersal.token_time = DateTime.Now.ToFileTimeUtc
            End If
        End If
    End Sub

    Private Sub txtHazineAnbarDari_LostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles txtHazineAnbarDari.LostFocus
        ' Kerayepaye runs each time either of these two boxes loses focus, even when the text has
        ' not changed.
        Kerayepaye()
    End Sub

    Private Sub txtHazineBargiri_LostFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles txtHazineBargiri.LostFocus
        Kerayepaye()
    End Sub

    Private Sub Txtinput_driver1_codemelli_KeyUp(sender As Object, e As Input.KeyEventArgs)
        If e.Key = Input.Key.Enter Then
            ' Setting Handled to True stops the Enter KeyUp from routing further. AddDriver1 is
            ' then called with True.
            e.Handled = True
            AddDriver1(True)
        End If
    End Sub

    ''' <summary>
    ''' The second driver box goes through SearchDriver2, while the first box uses
    ''' AddDriver1.
    ''' </summary>
    Private Sub Txtinput_driver2_codemelli_KeyUp(sender As Object, e As Input.KeyEventArgs)
        If e.Key = Input.Key.Enter Then
            e.Handled = True
            SearchDriver2(True)
        End If
    End Sub
End Class
