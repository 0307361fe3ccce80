' Loads the list shown in this window by calling the Sp_BarnameListKol stored procedure through
' the entity context, then binds the result to the grid. RunFilter turns the checkboxes into
' "0"/"1" flags. It picks a mode string and a numeric argument from the caller's purpose and from
' MainWindow.IstypeSqlInternet. It then passes the date and time range and the search boxes to the
' procedure. An export on a non-local connection queries the procedure without text filters and
' narrows the rows in memory with Like patterns, and every query path ends by binding t and
' showing its row count.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports Stimulsoft.Report
Imports System.Windows.Threading
Imports System.Data.OleDb
Imports Stimulsoft.Report.Components
Imports QuateZa.BargiriParam.Hbl
Imports Stimulsoft.Base.Json
Imports Stimulsoft.Report.Export
Imports System.Net.Http
Imports System.Web

Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' One context is created per window instance and reused by every call to RunFilter.
    ''' </summary>
    Dim db As New QuateZaEntities


    ''' <summary>
    ''' mabda is either "filter" (the default) or "Export". Any other value leaves ThisStr empty, so
    ''' no procedure call runs and the grid is rebound to whatever t already holds.
    ''' </summary>
    Protected Sub RunFilter(Optional mabda As String = "filter")
        Dim lx As Byte
        Dim x As Int32
        Dim c, d As Byte
        Dim e, f, g As Byte
        Dim ThisStr As String = ""
        ' IsChecked is a nullable Boolean, so an unchecked box and an indeterminate box both give
        ' 0. The flags reach the procedure as the strings "0" or "1".
        lx = If(Ch_bedooneShomare.IsChecked = True, 1, 0)
        c = If(Ch_OnlineShodeDarSazman.IsChecked = True, 1, 0)
        ' d has no checkbox and is always sent as "0".
        d = 0
        e = If(CH_SabtMovaghat.IsChecked = True, 1, 0)
        f = If(Ch_OnlinePooyesh.IsChecked = True, 1, 0)
        g = If(Ch_OnlineMovadian.IsChecked = True, 1, 0)

        ThisStr = ""
        ' The four tests cover every pair of mabda and connection type. Local work sends 300 as
        ' the numeric argument and non-local work sends 99999, while ThisStr carries the mode name
        ' into the procedure call.
        If (mabda = "filter" And MainWindow.IstypeSqlInternet = "local") Then
            x = 300
            ThisStr = "local"
        End If
        If (mabda = "filter" And MainWindow.IstypeSqlInternet <> "local") Then
            x = 99999
            ThisStr = "internet"
        End If
        If (mabda = "Export" And MainWindow.IstypeSqlInternet = "local") Then
            x = 300
            ThisStr = "localExport"
        End If
        If (mabda = "Export" And MainWindow.IstypeSqlInternet <> "local") Then
            x = 99999
            ThisStr = "internetExport"
        End If

        ' A local export passes the search boxes straight through, even when all of them are
        ' empty, so its mode stays "localExport".
        If (ThisStr = "localExport") Then
            t = db.Sp_BarnameListKol(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, lx.ToString, c.ToString, d.ToString, e.ToString, f.ToString, g.ToString, New Integer?(CInt(x)), ThisStr, txtRadif.Text, txtShomareBarname.Text, txtNameKala.Text, txtNameKalaFari.Text, txtcitysend.Text, txtsendname.Text, txtsendfamily.Text, txtgirandecity.Text, txtcitymaghsad.Text, txtgirandenahai.Text, txtdrivername.Text, txtdriverfamily.Text, txtcodemelliranande.Text, txtpelak.Text, txthooshmandvasile.Text, txtnamebargir.Text, txtsahamdar.Text, txtFoolad.Text, txtghabzBaskool.Text, txtshenasesender.Text, txtshenasegirande.Text, txtdrivermob.Text, txttokenserch.Text).ToList()
        End If

        If (ThisStr = "local" Or ThisStr = "internet") Then
            ' When every search box is empty, the mode is rewritten to "localNoFilter" and empty
            ' strings are sent in place of the box texts. This happens for both local and internet
            ' filtering, and x keeps the value chosen above (300 or 99999).
            If (Me.txtRadif.Text = "" And Me.txtShomareBarname.Text = "" And Me.txtNameKala.Text = "" And
                    Me.txtNameKalaFari.Text = "" And Me.txtcitysend.Text = "" And Me.txtsendname.Text = "" And
                    Me.txtsendfamily.Text = "" And Me.txtgirandecity.Text = "" And Me.txtcitymaghsad.Text = "" And Me.txtgirandenahai.Text = "" And
                    Me.txtdrivername.Text = "" And Me.txtdriverfamily.Text = "" And Me.txtcodemelliranande.Text = "" And Me.txtpelak.Text = "" And
                    Me.txthooshmandvasile.Text = "" And Me.txtnamebargir.Text = "" And Me.txtsahamdar.Text = "" And Me.txtFoolad.Text = "" And
                    Me.txtghabzBaskool.Text = "" And Me.txtshenasesender.Text = "" And Me.txtshenasegirande.Text = "" And Me.txtdrivermob.Text = "" And Me.txttokenserch.Text = "") Then
                ThisStr = "localNoFilter"
                t = db.Sp_BarnameListKol(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, lx.ToString, c.ToString, d.ToString, e.ToString, f.ToString, g.ToString, New Integer?(CInt(x)), ThisStr, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "").ToList()
            Else
                ' Otherwise the mode stays "local" or "internet" and the box texts are sent as
                ' typed.
                t = db.Sp_BarnameListKol(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, lx.ToString, c.ToString, d.ToString, e.ToString, f.ToString, g.ToString, New Integer?(CInt(x)), ThisStr, txtRadif.Text, txtShomareBarname.Text, txtNameKala.Text,
                    txtNameKalaFari.Text, txtcitysend.Text, txtsendname.Text, txtsendfamily.Text, txtgirandecity.Text, txtcitymaghsad.Text, txtgirandenahai.Text, txtdrivername.Text, txtdriverfamily.Text, txtcodemelliranande.Text, txtpelak.Text, txthooshmandvasile.Text, txtnamebargir.Text, txtsahamdar.Text,
                    txtFoolad.Text, txtghabzBaskool.Text, txtshenasesender.Text, txtshenasegirande.Text, txtdrivermob.Text, txttokenserch.Text).ToList()
            End If
        End If

        ' An internet export queries the procedure for the current dates and flags with no text
        ' filter. When a text field is filled, those rows are then narrowed in memory.
        If ThisStr = "internetExport" And mabda = "Export" Then
            ' Rewriting the mode to "localNoFilter" sends the procedure down the same unfiltered
            ' path as an empty-box search, while x stays 99999.
            ThisStr = "localNoFilter"
            t = db.Sp_BarnameListKol(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, lx.ToString, c.ToString, d.ToString, e.ToString, f.ToString, g.ToString, New Integer?(CInt(x)), ThisStr, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "").ToList()
            ' Narrowing runs only when at least one box has text. With all boxes empty, the
            ' unfiltered rows are used as they are.
            If Not (Me.txtRadif.Text = "" And Me.txtShomareBarname.Text = "" And Me.txtNameKala.Text = "" And
                Me.txtNameKalaFari.Text = "" And Me.txtcitysend.Text = "" And Me.txtsendname.Text = "" And
                Me.txtsendfamily.Text = "" And Me.txtgirandecity.Text = "" And Me.txtcitymaghsad.Text = "" And Me.txtgirandenahai.Text = "" And
                Me.txtdrivername.Text = "" And Me.txtdriverfamily.Text = "" And Me.txtcodemelliranande.Text = "" And Me.txtpelak.Text = "" And
                Me.txthooshmandvasile.Text = "" And Me.txtnamebargir.Text = "" And Me.txtsahamdar.Text = "" And Me.txtFoolad.Text = "" And
                Me.txtghabzBaskool.Text = "" And Me.txtshenasesender.Text = "" And Me.txtshenasegirande.Text = "" And Me.txtdrivermob.Text = "" And Me.txttokenserch.Text = "") Then
                ' Each field is matched against "*" + box text + "*", so an empty box becomes
                ' "**", which matches any string, and only filled boxes narrow the rows. The
                ' conditions are joined with And, so a row must match every filled box. For
                ' example, "12" in txtpelak keeps a row whose trimmed pelakVasile is "IR 12 345".
                t = t.Where(Function(A) (Trim(A.ShomareBarname) Like "*" + txtShomareBarname.Text + "*" And
         A.RadifBarbariKala Like "*" + txtRadif.Text + "*" And
          (Trim(A.NameasliKala)) Like "*" + txtNameKala.Text + "*" And
           (Trim(A.Namekalafarei)) Like "*" + txtNameKalaFari.Text + "*" And
      (Trim(A.citySender) Like "*" + txtcitysend.Text + "*" And
         A.NameSender Like "*" + txtsendname.Text + "*" And
          A.FamilySender Like "*" + txtsendfamily.Text + "*" And
           (Trim(A.GirandeCityName)) Like "*" + txtgirandecity.Text + "*" And
            (Trim(A.GirandeAddress)) Like "*" + txtcitymaghsad.Text + "*" And
             (Trim(A.GirandeFamily)) Like "*" + txtgirandenahai.Text + "*" And
              (Trim(A.NameDriver1)) Like "*" + txtdrivername.Text + "*" And
               (Trim(A.FamilyDriver1)) Like "*" + txtdriverfamily.Text + "*" And
                (Trim(A.CodeMelliDriver1)) Like "*" + txtcodemelliranande.Text + "*" And
                 (Trim(A.pelakVasile)) Like "*" + txtpelak.Text + "*" And
                  (Trim(A.hooshmanVasile)) Like "*" + txthooshmandvasile.Text + "*" And
                   (Trim(A.NameBargir)) Like "*" + txtnamebargir.Text + "*" And
                    (Trim(A.sahamdarName)) Like "*" + txtsahamdar.Text + "*" And
                     (Trim(A.shomarefoolad)) Like "*" + txtFoolad.Text + "*" And
                      (Trim(A.ShomareBaskool)) Like "*" + txtghabzBaskool.Text + "*" And
                       A.CodeMelliSend Like "*" + txtshenasesender.Text + "*" And
                        A.GirandeCodeMelli Like "*" + txtshenasegirande.Text + "*" And
                         (Trim(A.MobileDriver1)) Like "*" + txtdrivermob.Text + "*" And
                          A.token Like "*" + txttokenserch.Text + "*")))
            End If
        End If

        ' ToList builds a new list for the grid, so later reassignments of t do not change what is
        ' shown until RunFilter runs again.
        datagrid.ItemsSource = t.ToList
        ' The counter reads the grid's item count after binding, so it shows the rows that
        ' survived both the procedure and any in-memory narrowing.
        Countertxt.Content = datagrid.Items.Count.ToString
    End Sub

End Class
