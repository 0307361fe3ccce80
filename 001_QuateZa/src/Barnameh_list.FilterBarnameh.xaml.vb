' Filters a grid of bill records against a set of search boxes and sends the grid's selected
' record to seebarname.insertDB. The two RunFilter wrappers pass a fixed label to RunFilter and
' then clear the busy indicator. SendToSee reads company and app configuration rows, re-reads the
' selected row in full detail, and on a successful insert marks the matching Barnameh row. One
' QuateZaEntities context is shared by every query here, and the wrappers and SendToSee reset
' IMGlOADING and the mouse cursor on each exit, so callers are expected to show them first.
Imports System.Data.Entity

Imports System.Windows
Imports System.Windows.Threading
Imports MD.PersianDateTime.Standard
Imports HtmlAgilityPack
Imports System.Data.SqlClient
Imports Microsoft.Web.WebView2.Core
Imports MhclassLib
Imports System.Data


Imports System.Data.OleDb
Imports System.Windows.Input
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export


Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' One context for the whole window, so the Barnameh entity changed in SendToSee is tracked
    ''' here and written by its SaveChanges.
    ''' </summary>
    Private context As New QuateZaEntities

    ''' <summary>
    ''' The loading image and cursor are reset only after RunFilter returns, so the window stays
    ''' busy for the whole filter run.
    ''' </summary>
    Private Sub RunFilterNewBarnameh()
        RunFilter("ایجاد بارنامه جدید")

        IMGlOADING.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
    End Sub


    Private Sub RunFilterTatbighi()
        RunFilter("ایجاد بارنامه تطبیقی")
        IMGlOADING.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
    End Sub

    ''' <summary>
    ''' Grid filter predicate: a row passes only when every one of its 23 fields contains the text
    ''' of its paired box, for example txtcitymaghsad against GirandeAddress. An empty box matches
    ''' every row, because String.Contains("") is True. Matching is a case-sensitive substring test,
    ''' so typing "12" keeps a bill numbered 3120. And does not short-circuit, so all the ToString
    ''' calls run for each row.
    ''' </summary>
    Private Function filterBarnameh(ByVal x As Sp_BarnameListKol_Result) As Boolean
        Return x.RadifBarbariKala.ToString.Contains(txtRadif.Text) And x.ShomareBarname.ToString.Contains(txtShomareBarname.Text) And x.NameasliKala.ToString.Contains(txtNameKala.Text) _
            And x.Namekalafarei.ToString.Contains(txtNameKalaFari.Text) And x.citySender.ToString.Contains(txtcitysend.Text) And x.nameSender.ToString.Contains(txtsendname.Text) _
            And x.FamilySender.ToString.Contains(txtsendfamily.Text) And x.GirandeCityName.ToString.Contains(txtgirandecity.Text) And x.GirandeAddress.ToString.Contains(txtcitymaghsad.Text) _
            And x.GirandeFamily.ToString.Contains(txtgirandenahai.Text) And x.NameDriver1.ToString.Contains(txtdrivername.Text) And x.FamilyDriver1.ToString.Contains(txtdriverfamily.Text) _
            And x.CodeMelliDriver1.ToString.Contains(txtcodemelliranande.Text) And x.pelakVasile.ToString.Contains(txtpelak.Text) And x.hooshmanVasile.ToString.Contains(txthooshmandvasile.Text) _
            And x.nameBargir.ToString.Contains(txtnamebargir.Text) And x.sahamdarName.ToString.Contains(txtsahamdar.Text) And x.shomarefoolad.ToString.Contains(txtFoolad.Text) _
            And x.ShomareBaskool.ToString.Contains(txtghabzBaskool.Text) And x.CodeMelliSend.ToString.Contains(txtshenasesender.Text) And x.GirandeCodeMelli.ToString.Contains(txtshenasegirande.Text) _
            And x.MobileDriver1.ToString.Contains(txtdrivermob.Text) And x.token.ToString.Contains(txttokenserch.Text)

    End Function

    Private Sub SendToSee()

        ' If CompanyInf has no rows, w is Nothing and the flag test throws, which lands in the
        ' generic message at the outer Catch.
        Try

            Dim w = context.CompanyInf.Select(Function(q) q).FirstOrDefault
            ' When sending is switched off nothing happens, and control falls through to the final
            ' cursor reset.
            If w.sendtoseebarname = True Then
                Try

                    Dim selecteditem As Sp_BarnameListKol_Result
                    Dim selecteditem2 As Sp_BarnameListKol_Single_Result = Nothing
                    ' With no selection, CType yields Nothing and reading barnamehID throws. That
                    ' failure, like a bad cast, returns quietly without any message.
                    Try
                        selecteditem = CType(datagrid.SelectedItem, Sp_BarnameListKol_Result)
                        ' The list row is re-queried through the single-row procedure, keyed by
                        ' bill, goods and receiver IDs, to get the detail fields the insert needs.
                        selecteditem2 = context.Sp_BarnameListKol_Single(selecteditem.barnamehID, selecteditem.KalaID, selecteditem.GirandeID).FirstOrDefault

                    Catch ex As Exception
                        IMGlOADING.Visibility = Visibility.Hidden
                        Mouse.OverrideCursor = Nothing
                        Return
                    End Try
                    ' Only finalised bills may be sent. Others get an error box and the method
                    ' stops.
                    If selecteditem2.IssabtNahayi <> True Then
                        Dim result = MhclassLib.PersianMessageBox_Mhclass.Show("این بارنامه ثبت نهایی نشده و امکان ثبت در سیبارنامه وجود ندارد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                        IMGlOADING.Visibility = Visibility.Hidden
                        Mouse.OverrideCursor = Nothing
                        Return
                    End If

                    Dim itembh = context.Barnameh.Where(Function(b) b.ID = selecteditem.barnamehID).FirstOrDefault
                    Dim tokeensub = ""
                    ' A missing TokenSubject is sent as an empty string.
                    If IsNothing(itembh.TokenSubject) Then
                        tokeensub = ""
                    Else
                        tokeensub = itembh.TokenSubject
                    End If
                    Dim ssazman As Boolean = False
                    ' Both Nothing and False give False.
                    If selecteditem2.EbtalSazman = True Then
                        ssazman = True
                    Else
                        ssazman = False
                    End If
                    ' Only the first ConfigApp row is used, for its IpDBServer value.
                    Dim itemconf = context.ConfigApp.Select(Function(q) q).FirstOrDefault


                    Dim vjk As Integer = 0
                    ' With the flag set, the freight sent includes commission. For example,
                    ' 1000000 + 50000 gives 1050000. If either value is Nothing, the sum is
                    ' Nothing and .Value throws into the inner Catch.
                    If selecteditem2.KolKerayeBaKomision = True Then
                        vjk = Convert.ToInt32((selecteditem2.kolkeraye + selecteditem2.Komision).Value)
                    Else
                        vjk = Convert.ToInt32(selecteditem2.kolkeraye.Value)
                    End If

                    ' The second argument is a key joined with no separators: the issue date with
                    ' its slashes removed, then the bill number, the vehicle smart code and the
                    ' driver's national code. A False result means the insert did not go through.
                    Dim stat As Boolean = seebarname.insertDB(selecteditem2.barnamehID, selecteditem2.tarikhsodoor.ToString.Replace("/", "").ToString & "" & selecteditem2.ShomareBarname.ToString & "" & selecteditem2.hooshmanVasile.ToString & "" & selecteditem2.codemelliDriver1.ToString,
                                       selecteditem2.ShomareBarname.ToString,
                                       selecteditem2.SerialBarname.Replace("/", "").ToString, selecteditem2.tarikhsodoor.ToString,
                                       selecteditem2.Sendercodemelli.ToString, selecteditem2.SenderCodePosti.ToString, selecteditem2.CodeMelliGirande.ToString, selecteditem2.CodePostiGirande.ToString, selecteditem2.hooshmanVasile.ToString,
                                       selecteditem2.codemelliDriver1.ToString, selecteditem2.CodeRahgiriBarnameh.ToString, ssazman, tokeensub,
                                       selecteditem2.SazmancodeSherkat.ToString, itemconf.IpDBServer.ToString, selecteditem2.jamarzeshKala.ToString, selecteditem2.BimeKala.ToString, selecteditem2.HaghSazman.ToString,
                                       selecteditem2.ArzeshAfzoodeBime.ToString, selecteditem2.Komision.ToString, vjk.ToString,
                                       selecteditem2.NameDriver1.ToString & " " & selecteditem2.FamilyDriver1.ToString, selecteditem2.nameBargir, selecteditem2.pelakVasile, selecteditem2.serialVasile, selecteditem2.citypelakVasile,
                                       selecteditem2.codeCitySender, selecteditem2.citySender, selecteditem2.GirandeCityCode, selecteditem2.GirandeCityName, selecteditem2.CodeasliKala, selecteditem2.NameasliKala, selecteditem2.ShabaBankiDrv1.ToString, selecteditem2.BankName.ToString, selecteditem2.KerayePaye.ToString, selecteditem2.CodeRahgiriHavale.ToString)

                    ' On failure the Barnameh row is left unmarked, so the bill can be sent again.
                    If stat = False Then
                        Dim result = MhclassLib.PersianMessageBox_Mhclass.Show("!خطایی بوجود امده است و مجددا امتحان کنید", "خطا", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                    Else
                        ' This query returns the entity already tracked by the shared context.
                        ' Setting OnlineIDPooyesh to "X" records that the bill was sent.
                        Dim itembh2 = context.Barnameh.Where(Function(b) b.ID = selecteditem.barnamehID).FirstOrDefault
                        itembh2.OnlineIDPooyesh = "X"
                        Dim raa As Integer = context.SaveChanges
                    End If
                    IMGlOADING.Visibility = Visibility.Hidden
                    Mouse.OverrideCursor = Nothing

                Catch exp As Exception
                    IMGlOADING.Visibility = Visibility.Hidden
                    Mouse.OverrideCursor = Nothing
                    Dim result = MhclassLib.PersianMessageBox_Mhclass.Show("اشکال در شبکه و ثبت در سیبارنامه وجود دارد", "خطا", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)

                End Try
            End If

        Catch exp As Exception
            IMGlOADING.Visibility = Visibility.Hidden
            Mouse.OverrideCursor = Nothing
            Dim result = MhclassLib.PersianMessageBox_Mhclass.Show("متاسفانه خطایی پیش آمده است لطفا مجدد تلاش نمایید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End Try

        ' Reached when sending is disabled or the inner block has finished.
        IMGlOADING.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
    End Sub

End Class
