' Fills a read-only detail panel on the Barnameh_list window from the row selected in datagrid.
' Each selection change first clears every field and hides four action buttons. It then looks up
' one detailed row through the shared entity context, keyed by the selected row's barnamehID,
' KalaID and GirandeID, and copies sender, receiver, driver, vehicle, goods, weight and cost
' values into the text fields, with money amounts re-parsed and shown as whole numbers. Afterwards
' the caption of btnChangeSazman decides whether the sender and receiver names and addresses come
' from the person columns or the Sazman columns. Exceptions are caught throughout, so a bad value
' leaves its field blank instead of stopping the window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class Barnameh_list
    Inherits Global.System.Windows.Window

    ''' <summary>
    ''' One context per window instance, created with the window and reused by every selection
    ''' change for the detail lookup.
    ''' </summary>
    Private entity As New QuateZaEntities

    Private Sub DataGrid_SelectedCellsChanged(sender As Object, e As SelectedCellsChangedEventArgs) Handles datagrid.SelectedCellsChanged
        ' Clearing first means every early exit below leaves an empty panel with the action
        ' buttons hidden, rather than values left over from the previously selected row.
        EmtyLabel()
        Dim selecteditem As Sp_BarnameListKol_Result
        Dim goodsSend As Sp_BarnameListKol_Single_Result = Nothing
        Try
            ' With no selection SelectedItem is Nothing, so reading its keys on the next line
            ' throws and the catch exits. A failing query exits the same way, leaving the panel
            ' cleared.
            selecteditem = datagrid.SelectedItem
            ' FirstOrDefault gives Nothing when no detailed row matches the three keys. When
            ' several rows match, only the first is shown.
            goodsSend = entity.Sp_BarnameListKol_Single(selecteditem.barnamehID, selecteditem.KalaID, selecteditem.GirandeID).FirstOrDefault
        Catch ex As Exception
            Exit Sub
        End Try


        If IsNothing(goodsSend) = False Then
            ' This outer Try spans all the assignments. If any unguarded line throws, every later
            ' field is skipped, including the button visibility at the end, so the four buttons
            ' appear only when every field before them was set.
            Try
                ' The tooltip holds the ID while the text shows the name. The same split is used
                ' below for the receiver, both drivers, the vehicle, the online bill code and the
                ' main goods.
                txtsender.ToolTip = goodsSend.SenderID
                Dim sendernam As String
                Dim First As String
                Try
                    sendernam = goodsSend.nameSender + " " + goodsSend.FamilySender
                Catch ex As Exception
                    sendernam = " "
                End Try
                txtsender.Text = sendernam
                txtelsender.Text = goodsSend.TelSender
                txtmobilesender.Text = goodsSend.MobileSender
                Try
                    First = goodsSend.Sendercodemelli
                Catch ex As Exception
                    First = ""
                End Try
                txtmellisender.Text = First
                Dim Second As String
                Try
                    Second = goodsSend.SenderCodePosti
                Catch ex As Exception
                    Second = ""
                End Try
                txtcodepostisender.Text = Second

                Dim SendAddressFirst As String
                Try
                    SendAddressFirst = goodsSend.citySender + " " + goodsSend.SenderAddress
                    txtadresssender.Text = SendAddressFirst
                    txtadresssender.ToolTip = txtadresssender.Text
                Catch ex As Exception
                    SendAddressFirst = ""
                    txtadresssender.Text = SendAddressFirst
                    txtadresssender.ToolTip = ""
                End Try
                txtgirande.ToolTip = goodsSend.GirandeID
                txtgirande.Text = goodsSend.GirandeName & " " & goodsSend.GirandeFamily
                txttelgirande.Text = goodsSend.GirandeTel
                txtmobilegirande.Text = goodsSend.GirandeMobile
                txtcodemelligirande.Text = goodsSend.CodeMelliGirande
                txtcodepostigirande.Text = goodsSend.CodePostiGirande

                txtadressgirande.Text = goodsSend.GirandeCityName + " " + goodsSend.GirandeAddress
                txtadressgirande.ToolTip = txtadressgirande.Text
                txtdriver1.ToolTip = goodsSend.Driver1ID
                txtdriver1.Text = goodsSend.NameDriver1 & " " & goodsSend.FamilyDriver1
                txtcodemellidriver1.Text = goodsSend.codemelliDriver1
                txtgavahinamedriver1.Text = goodsSend.ShGavahinameDriver1
                txtmobiledriver1.Text = goodsSend.MobileDriver1
                Try
                    ' Each money field is parsed and reformatted with "n0", a whole number with
                    ' group separators in the current culture: 1234567 shows as "1,234,567" under
                    ' en-US. A value that fails to parse leaves the field blank, as EmtyLabel set
                    ' it.
                    txtLazemAldaryaft.Text = Decimal.Parse(goodsSend.LazemOlDaryaftAzDriver).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtDaryaftshode.Text = Decimal.Parse(goodsSend.MablaghDaryaftiDriver).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtBedehiRanande.Text = Decimal.Parse(goodsSend.MablaghBedehiDriver).ToString("n0")
                Catch ex As Exception

                End Try

                txtdriver2.ToolTip = goodsSend.Driver2ID
                txtdriver2.Text = goodsSend.namedriver2 & " " & goodsSend.familyDriver2
                txtcodemellidriver2.Text = goodsSend.codemellidriver2
                txtgavahinamedriver2.Text = goodsSend.shgavahinameDriver2
                txtmobiledriver2.Text = goodsSend.mobileDriver2
                txtshabadriver1.Text = goodsSend.ShabaBankiDrv1
                txtnamebank.Text = goodsSend.BankName
                txtvasile.ToolTip = goodsSend.NavganID
                txtvasile.Text = goodsSend.nameVasile
                txthooshmandvasilebarnameh.Text = goodsSend.hooshmanVasile
                txtbargirvasile.Text = goodsSend.nameBargir
                txtpelakvasile.Text = goodsSend.pelakVasile
                txtserialvasile.Text = goodsSend.serialVasile
                txtonlinehavale.Text = goodsSend.CodeRahgiriHavale
                txtonlinebarname.ToolTip = goodsSend.barnamehID
                txtonlinebarname.Text = goodsSend.CodeRahgiriBarnameh
                txtonlinePooyesh.Text = goodsSend.OnlineIDPooyesh
                txtmovadian.Text = goodsSend.movadianResult
                txtmovadian.ToolTip = goodsSend.movadianResult
                txtmovadianEbtal.Text = goodsSend.movadianResultEbtal
                txtmovadianEbtal.ToolTip = goodsSend.movadianResultEbtal
                txtkalaasli.ToolTip = goodsSend.KalaID
                txtkalaasli.Text = goodsSend.NameasliKala
                txtkalafari.Text = goodsSend.Namekalafarei
                txtvaznavalie.Text = goodsSend.VaznKala
                txtvaznnahai.Text = goodsSend.Vazn2Nahayi
                ch_nahaishode.IsChecked = goodsSend.IsVaznNahayi

                txttarikhbaskool.Text = goodsSend.BaskoolDateKala
                txtshomarebaskool.Text = goodsSend.ShomareBaskoolKala
                txtradifbarbari.Text = goodsSend.RadifBarbariKala

                Try
                    txtkerayepaye.Text = Decimal.Parse(goodsSend.KerayePaye).ToString("n0")
                Catch ex As Exception

                End Try

                Try
                    ' When the flag is set, the shown total adds the commission and its tax. For
                    ' example, Kolkeraye 10,000,000 plus Komision 500,000 plus MaliatKomision
                    ' 45,000 shows "10,545,000". If any of the three fails to parse, the total
                    ' stays blank.
                    If goodsSend.KolKerayeBaKomision = True Then
                        txtkolkeraye.Text = Decimal.Add(Decimal.Add(Decimal.Parse(goodsSend.Kolkeraye), Decimal.Parse(goodsSend.Komision)), Decimal.Parse(goodsSend.MaliatKomision)).ToString("n0")
                    Else
                        txtkolkeraye.Text = Decimal.Parse(goodsSend.Kolkeraye).ToString("n0")
                    End If
                Catch ex As Exception

                End Try

                ' The commission percent is shown as stored, without the "n0" reformatting used
                ' for the amounts.
                txtdarsadkomision.Text = goodsSend.komisionPercent
                Try
                    txtkomision.Text = Decimal.Parse(goodsSend.Komision).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtmaliatkomision.Text = Decimal.Parse(goodsSend.MaliatKomision).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtpishkeraye.Text = Decimal.Parse(goodsSend.Pishkeraye).ToString("n0")
                Catch ex As Exception

                End Try

                Try
                    txtarzeshkala.Text = Decimal.Parse(goodsSend.jamarzeshKala).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtkolmablaghbime.Text = Decimal.Parse(goodsSend.jambime).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtmaliatbime.Text = Decimal.Parse(goodsSend.ArzeshAfzoodeBime).ToString("n0")
                Catch ex As Exception

                End Try


                Try
                    txtBargiri.Text = Decimal.Parse(goodsSend.BargiriCost).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtBaskool.Text = Decimal.Parse(goodsSend.baskoolCost).ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    txtTakhlie.Text = Decimal.Parse(goodsSend.anbardariCost).ToString("n0")
                Catch ex As Exception

                End Try

                txtcodekarbar.Text = goodsSend.OperatorUser
                txtnamekarbar.Text = goodsSend.NameOperator
                txtsahamdarbarname.Text = goodsSend.sahamdarName
                txttoken.Text = goodsSend.TokenSubject
                ' Reached only after every assignment above has succeeded, so visible buttons
                ' imply a fully loaded panel.
                btnDarjSahamdar.Visibility = Visibility.Visible
                btnEmalVazn.Visibility = Visibility.Visible
                btnDeleteSahamdar.Visibility = Visibility.Visible
                btnUpdateKala.Visibility = Visibility.Visible

            Catch ex As Exception
            End Try
        End If

        ' Runs even when goodsSend is Nothing. Each member access then throws, and the field falls
        ' back to " " or "". Only names and addresses switch here. The ID tooltips on txtsender
        ' and txtgirande keep the person IDs in both branches.
        If btnChangeSazman.Content.ToString.Contains("شخص") Then
            Try
                txtsender.Text = goodsSend.SazmanNameSend & " " & goodsSend.SazmanFamilySend
            Catch ex As Exception
                txtsender.Text = " "
            End Try
            Try
                txtgirande.Text = goodsSend.gSazmanName & " " & goodsSend.gSazmanFamily
            Catch ex As Exception
                txtgirande.Text = " "
            End Try
            Try
                ' Unlike the person address, the Sazman sender address has no city prefix.
                txtadresssender.Text = goodsSend.SazmanAddressSend
            Catch ex As Exception
                txtadresssender.Text = ""
            End Try
            Try
                txtadressgirande.Text = goodsSend.gSazmanAddress
            Catch ex As Exception
                txtadressgirande.Text = ""
            End Try

            ' The tooltips are refreshed after both addresses are rewritten, so they match
            ' whichever set of columns was chosen.
            Try
                txtadresssender.ToolTip = txtadresssender.Text
                txtadressgirande.ToolTip = txtadressgirande.Text
            Catch ex As Exception
            End Try
        Else
            ' Rewrites the same person-based names and addresses as the fill block above. These
            ' four fields therefore end up set even if that block stopped early on an exception.
            Try
                txtsender.Text = goodsSend.nameSender & " " & goodsSend.FamilySender
            Catch ex As Exception
                txtsender.Text = " "
            End Try
            Try
                txtgirande.Text = goodsSend.GirandeName & " " & goodsSend.GirandeFamily
            Catch ex As Exception
                txtgirande.Text = " "
            End Try
            Try
                txtadresssender.Text = goodsSend.citySender + " " + goodsSend.SenderAddress
            Catch ex As Exception
                txtadresssender.Text = ""
            End Try
            Try
                txtadressgirande.Text = goodsSend.GirandeCityName + " " + goodsSend.GirandeAddress
            Catch ex As Exception
                txtadressgirande.Text = ""
            End Try

            Try
                txtadresssender.ToolTip = txtadresssender.Text
                txtadressgirande.ToolTip = txtadressgirande.Text
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Resets every display field, unchecks ch_nahaishode, and hides the four buttons that the fill
    ''' step shows. Only the address and movadian tooltips are cleared. The ID tooltips on
    ''' txtsender, txtgirande, txtdriver1, txtdriver2, txtvasile, txtonlinebarname and txtkalaasli
    ''' keep their last values until the next successful load overwrites them.
    ''' </summary>
    Sub EmtyLabel()
        txtsender.Text = ""
        txtelsender.Text = ""
        txtmobilesender.Text = ""
        txtmellisender.Text = ""
        txtcodepostisender.Text = ""
        txtadresssender.Text = ""
        ' The address text was emptied on the line above, so this sets the tooltip to an empty
        ' string.
        txtadresssender.ToolTip = txtadresssender.Text
        txtgirande.Text = ""
        txttelgirande.Text = ""
        txtmobilegirande.Text = ""
        txtcodemelligirande.Text = ""
        txtcodepostigirande.Text = ""
        txtadressgirande.Text = ""
        txtadressgirande.ToolTip = txtadressgirande.Text

        txtdriver1.Text = ""
        txtcodemellidriver1.Text = ""
        txtgavahinamedriver1.Text = ""
        txtmobiledriver1.Text = ""
        txtLazemAldaryaft.Text = ""
        txtDaryaftshode.Text = ""
        txtBedehiRanande.Text = ""

        txtdriver2.Text = ""
        txtcodemellidriver2.Text = ""
        txtgavahinamedriver2.Text = ""
        txtmobiledriver2.Text = ""
        txtshabadriver1.Text = ""
        txtnamebank.Text = ""

        txtvasile.Text = ""
        txthooshmandvasilebarnameh.Text = ""
        txtbargirvasile.Text = ""
        txtpelakvasile.Text = ""
        txtserialvasile.Text = ""

        txtonlinehavale.Text = ""
        txtonlinebarname.Text = ""
        txtonlinePooyesh.Text = ""

        txtmovadian.Text = ""
        txtmovadian.ToolTip = ""
        txtmovadianEbtal.Text = ""
        txtmovadianEbtal.ToolTip = ""

        txtkalaasli.Text = ""
        txtkalafari.Text = ""
        txtvaznavalie.Text = ""
        txtvaznnahai.Text = ""
        ' Sets an explicit False, so an empty panel shows the box unchecked rather than in the
        ' indeterminate state.
        ch_nahaishode.IsChecked = False

        txttarikhbaskool.Text = ""
        txtshomarebaskool.Text = ""
        txtradifbarbari.Text = ""

        txtkerayepaye.Text = ""
        txtkolkeraye.Text = ""
        txtdarsadkomision.Text = ""
        txtkomision.Text = ""
        txtmaliatkomision.Text = ""
        txtpishkeraye.Text = ""

        txtarzeshkala.Text = ""
        txtkolmablaghbime.Text = ""
        txtmaliatbime.Text = ""
        txtBargiri.Text = ""
        txtBaskool.Text = ""
        txtTakhlie.Text = ""

        txtcodekarbar.Text = ""
        txtnamekarbar.Text = ""
        txtsahamdarbarname.Text = ""
        txttoken.Text = ""
        btnDarjSahamdar.Visibility = Visibility.Hidden
        btnEmalVazn.Visibility = Visibility.Hidden
        btnDeleteSahamdar.Visibility = Visibility.Hidden
        btnUpdateKala.Visibility = Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Hidden, not Collapsed, so SelectKala keeps its layout space while invisible.
    ''' </summary>
    Private Sub btnClosekala_MouseDown(sender As Object, e As MouseButtonEventArgs)
        SelectKala.Visibility = Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Despite its name, the Handles clause binds this to the window's own tunnelling
    ''' PreviewKeyDown. It never sets e.Handled, so every key press continues on to its target
    ''' control.
    ''' </summary>
    Private Sub SelectKala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
    End Sub
End Class
