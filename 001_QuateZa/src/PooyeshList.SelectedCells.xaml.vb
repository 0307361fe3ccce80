' Fills the PooyeshList window's detail panel from whichever row the user selects in datagrid. On
' each selection change, EmtyLabel first wipes the panel. The row's barnamehID, KalaID and
' GirandeID are then passed to db.Sp_BarnameListKol_Single, and the first result's fields are
' copied into the sender, receiver, driver, vehicle, online-code, goods, cost and operator boxes.
' Money fields are parsed as Decimal and shown with group separators. The caption of
' btnChangeSazman then decides whether the sender and receiver names and addresses come from the
' Sazman fields or the personal ones.
Imports System.Management
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports MahsanClass
Imports Stimulsoft.Report
Imports System.Net.Http
Imports System.Data.Common
Imports System.Data.Entity

Partial Public Class PooyeshList
    Inherits System.Windows.Window

    ''' <summary>
    ''' Runs on every selection change of datagrid, including when the selection is cleared, and
    ''' rebuilds the whole panel from the database rather than from the grid row's own columns.
    ''' </summary>
    Private Sub DataGrid_SelectedCellsChanged(sender As Object, e As SelectionChangedEventArgs) Handles datagrid.SelectionChanged
        ' Clearing first means that any box a later step fails to set stays blank instead of
        ' showing the previous row's value, and the four action buttons start hidden.
        EmtyLabel()
        Dim ksel As Sp_BarnameListKol_Pooyesh_Result
        Dim Setting As Sp_BarnameListKol_Single_Result = Nothing
        Try
            ' With no selection, SelectedItem is Nothing, so reading ksel.barnamehID throws and
            ' the handler exits below with the panel already cleared; a failing query exits the
            ' same way.
            ksel = datagrid.SelectedItem
            ' FirstOrDefault yields Nothing when the procedure returns no rows; that skips the
            ' fill below but still reaches the caption check further down.
            Setting = db.Sp_BarnameListKol_Single(ksel.barnamehID, ksel.KalaID, ksel.GirandeID).FirstOrDefault
        Catch ex As Exception
            Exit Sub
        End Try

        If Not IsNothing(Setting) Then
            ' One outer Try wraps the whole fill, so an exception on any unguarded assignment,
            ' such as the receiver or driver fields, stops the fill at that point, leaving later
            ' boxes empty and the action buttons hidden.
            Try
                ' Record IDs are kept in the ToolTip of the matching box (sender, receiver,
                ' drivers, vehicle, waybill, goods) while the Text holds the readable name.
                txtsender.ToolTip = Setting.SenderID
                Try
                    ' If building the name throws, a single space is shown instead of an empty
                    ' string.
                    txtsender.Text = Setting.nameSender & " " & Setting.FamilySender
                Catch ex As Exception
                    txtsender.Text = " "
                End Try
                txtelsender.Text = Setting.TelSender
                txtmobilesender.Text = Setting.MobileSender
                Try
                    txtmellisender.Text = Setting.Sendercodemelli
                Catch ex As Exception
                    txtmellisender.Text = ""
                End Try
                Try
                    txtcodepostisender.Text = Setting.SenderCodePosti
                Catch ex As Exception
                    txtcodepostisender.Text = ""
                End Try
                Try
                    txtadresssender.Text = Setting.citySender & " " & Setting.SenderAddress
                    txtadresssender.ToolTip = txtadresssender.Text
                Catch ex As Exception
                    txtadresssender.Text = ""
                    txtadresssender.ToolTip = ""
                End Try


                txtgirande.ToolTip = Setting.GirandeID
                txtgirande.Text = Setting.GirandeName & " " & Setting.GirandeFamily
                txttelgirande.Text = Setting.GirandeTel
                txtmobilegirande.Text = Setting.GirandeMobile
                txtcodemelligirande.Text = Setting.CodeMelliGirande
                txtcodepostigirande.Text = Setting.CodePostiGirande
                txtadressgirande.Text = Setting.GirandeCityName & " " & Setting.GirandeAddress
                txtadressgirande.ToolTip = txtadressgirande.Text

                txtdriver1.ToolTip = Setting.Driver1ID
                txtdriver1.Text = Setting.NameDriver1 & " " & Setting.FamilyDriver1
                txthooshmanddriver1.Text = Setting.HooshmanDriver1
                txtgavahinamedriver1.Text = Setting.ShGavahinameDriver1
                txtmobiledriver1.Text = Setting.MobileDriver1

                ' decss is reused for every money field. Each parse has its own empty Catch, so a
                ' value that is Nothing or not numeric leaves that box empty from EmtyLabel and
                ' the fill carries on. For example, 2500000 becomes 2,500,000 under "n0" in a
                ' culture that groups with commas, and any fractional part is rounded away.
                Dim decss As Decimal
                Try
                    decss = Decimal.Parse(Setting.LazemOlDaryaftAzDriver)
                    txtLazemAldaryaft.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try

                Try
                    decss = Decimal.Parse(Setting.MablaghDaryaftiDriver)
                    txtDaryaftshode.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try

                Try
                    decss = Decimal.Parse(Setting.MablaghBedehiDriver)
                    txtBedehiRanande.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try


                txtdriver2.ToolTip = Setting.Driver2ID
                txtdriver2.Text = Setting.namedriver2 & " " & Setting.familyDriver2
                txthooshmandriver2.Text = Setting.HooshmandDriver2
                txtgavahinamedriver2.Text = Setting.shgavahinameDriver2
                txtmobiledriver2.Text = Setting.mobileDriver2

                txtvasile.ToolTip = Setting.NavganID
                txtvasile.Text = Setting.nameVasile
                txthooshmandvasilebarnameh.Text = Setting.hooshmanVasile
                txtbargirvasile.Text = Setting.nameBargir
                txtpelakvasile.Text = Setting.pelakVasile
                txtserialvasile.Text = Setting.serialVasile

                txtonlinehavale.Text = Setting.CodeRahgiriHavale
                txtonlinebarname.ToolTip = Setting.barnamehID
                txtonlinebarname.Text = Setting.CodeRahgiriBarnameh
                txtonlinebime.Text = Setting.CodeRahgiriBime
                txtonlinePooyesh.Text = Setting.OnlineIDPooyesh

                txtkalaasli.ToolTip = Setting.KalaID
                txtkalaasli.Text = Setting.NameasliKala
                txtkalafari.Text = Setting.Namekalafarei
                txtvaznavalie.Text = Setting.VaznKala
                txtvaznnahai.Text = Setting.Vazn2Nahayi
                ch_nahaishode.IsChecked = Setting.IsVaznNahayi

                txttarikhbaskool.Text = Setting.BaskoolDateKala
                txtshomarebaskool.Text = Setting.ShomareBaskoolKala
                txtradifbarbari.Text = Setting.RadifBarbariKala

                Try
                    decss = Decimal.Parse(Setting.KerayePaye)
                    txtkerayepaye.Text = decss.ToString("n0")
                Catch ex As Exception
                End Try
                Try
                    decss = Decimal.Parse(Setting.kolkeraye)
                    txtkolkeraye.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try

                ' The commission percent is copied as it comes, unlike the amounts around it,
                ' which are parsed and regrouped.
                txtdarsadkomision.Text = Setting.komisionPercent

                Try
                    decss = Decimal.Parse(Setting.Komision)
                    txtkomision.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    decss = Decimal.Parse(Setting.MaliatKomision)
                    txtmaliatkomision.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    decss = Decimal.Parse(Setting.Pishkeraye)
                    txtpishkeraye.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    decss = Decimal.Parse(Setting.jamarzeshKala)
                    txtarzeshkala.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    decss = Decimal.Parse(Setting.jambime)
                    txtkolmablaghbime.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    decss = Decimal.Parse(Setting.ArzeshAfzoodeBime)
                    txtmaliatbime.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try

                Try
                    decss = Decimal.Parse(Setting.BargiriCost)
                    txtBargiri.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    decss = Decimal.Parse(Setting.baskoolCost)
                    txtBaskool.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try
                Try
                    decss = Decimal.Parse(Setting.anbardariCost)
                    txtTakhlie.Text = decss.ToString("n0")
                Catch ex As Exception

                End Try

                txtcodekarbar.Text = Setting.OperatorUser
                txtnamekarbar.Text = Setting.NameOperator

                txtsahamdarbarname.Text = Setting.sahamdarName
                ' Reached only when every earlier unguarded assignment succeeded; EmtyLabel hides
                ' these same four buttons again on the next selection.
                btnDarjSahamdar.Visibility = Visibility.Visible
                btnEmalVazn.Visibility = Visibility.Visible
                btnDeleteSahamdar.Visibility = Visibility.Visible
                btnUpdateKala.Visibility = Visibility.Visible


            Catch ex As Exception

            End Try

        End If


        ' Runs whether or not Setting was found. When the button caption contains the tested text,
        ' the sender and receiver names and addresses are replaced by the Sazman fields; otherwise
        ' they are rewritten from the personal fields, repeating what the fill above set. If
        ' Setting is Nothing, each access throws, so the name boxes get a single space and the
        ' address boxes get an empty string.
        If btnChangeSazman.Content.ToString.Contains("قراردادی") Then

            Try
                txtsender.Text = Setting.SazmanNameSend & " " & Setting.SazmanFamilySend
            Catch ex As Exception
                txtsender.Text = " "
            End Try

            Try
                txtgirande.Text = Setting.gSazmanName & " " & Setting.gSazmanFamily
            Catch ex As Exception
                txtgirande.Text = " "
            End Try
            Try
                ' Unlike the other branch, no city name is put in front of the Sazman addresses.
                txtadresssender.Text = Setting.SazmanAddressSend
            Catch ex As Exception
                txtadresssender.Text = ""
            End Try
            Try
                txtadressgirande.Text = Setting.gSazmanAddress
            Catch ex As Exception
                txtadressgirande.Text = ""
            End Try
            ' The tooltips are copied after both addresses are settled, so hovering shows the
            ' final text of whichever branch ran.
            Try
                txtadresssender.ToolTip = txtadresssender.Text
                txtadressgirande.ToolTip = txtadressgirande.Text
            Catch ex As Exception

            End Try


        Else
            Try
                txtsender.Text = Setting.nameSender & " " & Setting.FamilySender
            Catch ex As Exception
                txtsender.Text = " "
            End Try

            Try
                txtgirande.Text = Setting.GirandeName & " " & Setting.GirandeFamily
            Catch ex As Exception
                txtgirande.Text = " "
            End Try
            Try
                txtadresssender.Text = Setting.citySender & " " & Setting.SenderAddress
            Catch ex As Exception
                txtadresssender.Text = ""
            End Try
            Try
                txtadressgirande.Text = Setting.GirandeCityName & " " & Setting.GirandeAddress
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
    ''' Resets every detail box to empty, unchecks ch_nahaishode and hides the four action buttons,
    ''' giving the selection handler a blank state to fill. Only the two address ToolTips are
    ''' cleared here; the ID ToolTips set by the handler keep their last values until the next fill
    ''' overwrites them.
    ''' </summary>
    Sub EmtyLabel()

        txtsender.Text = ""
        txtelsender.Text = ""
        txtmobilesender.Text = ""
        txtmellisender.Text = ""
        txtcodepostisender.Text = ""
        txtadresssender.Text = ""
        ' The text was just emptied, so copying it clears the tooltip as well.
        txtadresssender.ToolTip = txtadresssender.Text
        txtgirande.Text = ""
        txttelgirande.Text = ""
        txtmobilegirande.Text = ""
        txtcodemelligirande.Text = ""
        txtcodepostigirande.Text = ""
        txtadressgirande.Text = ""
        txtadressgirande.ToolTip = txtadressgirande.Text
        txtdriver1.Text = ""
        txthooshmanddriver1.Text = ""
        txtgavahinamedriver1.Text = ""
        txtmobiledriver1.Text = ""
        txtLazemAldaryaft.Text = ""
        txtDaryaftshode.Text = ""
        txtBedehiRanande.Text = ""
        txtdriver2.Text = ""
        txthooshmandriver2.Text = ""
        txtgavahinamedriver2.Text = ""
        txtmobiledriver2.Text = ""
        txtvasile.Text = ""
        txthooshmandvasilebarnameh.Text = ""
        txtbargirvasile.Text = ""
        txtpelakvasile.Text = ""
        txtserialvasile.Text = ""
        txtonlinehavale.Text = ""
        txtonlinebarname.Text = ""
        txtonlinebime.Text = ""

        txtonlinePooyesh.Text = ""
        txtonlinePooyesh.Text = ""
        txtkalaasli.Text = ""
        txtkalafari.Text = ""
        txtvaznavalie.Text = ""
        txtvaznnahai.Text = ""
        ch_nahaishode.IsChecked = False

        txttarikhbaskool.Text = ""
        txtshomarebaskool.Text = ""
        txtradifbarbari.Text = ""


        ' The cost boxes are emptied here so that a failed Decimal parse in the handler leaves
        ' them blank rather than stale.
        txtkerayepaye.Text = ""
        txtkolkeraye.Text = ""
        txtBargiri.Text = ""
        txtBaskool.Text = ""
        txtTakhlie.Text = ""


        txtdarsadkomision.Text = ""
        txtkomision.Text = ""
        txtmaliatkomision.Text = ""

        txtpishkeraye.Text = ""
        txtarzeshkala.Text = ""

        txtkolmablaghbime.Text = ""
        txtmaliatbime.Text = ""

        txtcodekarbar.Text = ""
        txtnamekarbar.Text = ""

        txtsahamdarbarname.Text = ""
        ' Hidden keeps the buttons' layout space, unlike Collapsed, so the panel does not shift
        ' when the handler makes them visible again.
        btnDarjSahamdar.Visibility = Visibility.Hidden
        btnEmalVazn.Visibility = Visibility.Hidden
        btnDeleteSahamdar.Visibility = Visibility.Hidden
        btnUpdateKala.Visibility = Visibility.Hidden
    End Sub
    ''' <summary>
    ''' Hides SelectKala on a mouse press; it carries no Handles clause, so it responds only to
    ''' whatever wiring attaches it to a MouseDown event.
    ''' </summary>
    Private Sub btnClosekala_MouseDown(sender As Object, e As MouseButtonEventArgs)
        SelectKala.Visibility = Visibility.Hidden

    End Sub


    ''' <summary>
    ''' Handles the window's own PreviewKeyDown, not one on SelectKala, so it sees every key press
    ''' in the window before child controls do; the body is empty, so keys pass through unchanged.
    ''' </summary>
    Private Sub SelectKala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

    End Sub
End Class
