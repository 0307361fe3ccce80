Imports System.Windows
Imports System.Windows.Controls
Imports MhclassLib

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Holds the Email value of the row being removed, so the same text can be taken out of
    ''' txtemails after the row is gone.
    ''' </summary>
    Dim dtKala As Object
    Dim dtGirande As Object
    Dim emailGirande As String

    ''' <summary>
    ''' Adds one recipient to the selected waybill row. The dialog's values are read from the shared
    ''' Barnameh_GirandeAdd.sendValues, and the result of ShowDialog is not checked; only StatusAdd
    ''' decides whether a row is added.
    ''' </summary>
    Private Sub btnDarjGirande_Click(sender As Object, e As RoutedEventArgs) Handles btnDarjGirande.Click
        ferestandehid = ""
        Dim clientID As Integer
        Dim z As Object = Gridkala.SelectedItem
        If dt_Barnameh Is Nothing OrElse dt_Barnameh.Rows.Count = 0 Then
            PersianMessageBox_Mhclass.Show(My.Resources.txt_messag_SelectKala, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If

        ' When dt_Barnameh has exactly one row and its column 0 is 1, clientID is 1 without
        ' reading the grid selection. The empty case was already handled above, so Rows(0) exists
        ' here.
        If Convert.ToUInt32(dt_Barnameh.Rows.Count) = 1 And dt_Barnameh.Rows(0)(0) = 1 Then
            clientID = 1
        Else
            Try
                ' Otherwise the first selected cell's TextBlock text is taken as the client ID. No
                ' selection, a non-TextBlock cell or non-numeric text all end in the warning
                ' below.
                clientID = Convert.ToInt32(TryCast(Gridkala.SelectedCells(0).Column.GetCellContent(z), TextBlock).Text)
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show(My.Resources.txt_messag_SelectKala, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                Exit Sub
            End Try
        End If

        Dim girande_window As New Barnameh_GirandeAdd()
        Dim result As Boolean? = girande_window.ShowDialog()


        Dim NameGirande As String = Barnameh_GirandeAdd.sendValues.Name
        Dim FamImGirande As String = Barnameh_GirandeAdd.sendValues.Family
        Dim CityGirande As String = Barnameh_GirandeAdd.sendValues.City
        Dim Codecity As String = Barnameh_GirandeAdd.sendValues.CodeCity
        Dim Cityfari As String = Barnameh_GirandeAdd.sendValues.CityFari
        Dim Address As String = Barnameh_GirandeAdd.sendValues.Address
        Dim CodePosti As String = Barnameh_GirandeAdd.sendValues.CodePosti
        Dim CodeMelli As String = Barnameh_GirandeAdd.sendValues.CodeMelli
        Dim Tel As String = Barnameh_GirandeAdd.sendValues.Tel
        Dim Mobile As String = Barnameh_GirandeAdd.sendValues.Mobile
        Dim CodeAnbar As String = Barnameh_GirandeAdd.sendValues.CodeAnbar
        Dim SazmanName As String = Barnameh_GirandeAdd.sendValues.SazmanName
        Dim SazmanFamily As String = Barnameh_GirandeAdd.sendValues.SazmanFamily
        Dim SazmanAddress As String = Barnameh_GirandeAdd.sendValues.SazmanAddress
        Dim email As String = Barnameh_GirandeAdd.sendValues.email

        'check namayande repeted
        If dt_Safar Is Nothing OrElse dt_Safar.Rows.Count = 0 Then
        Else
            For Each item_chk_girande As Object In dt_Safar.Rows
                Dim clientidtxt As Integer = item_chk_girande("ClientID")
                Dim clntid As Integer = 1

                If clientidtxt <> clntid Then
                    clntid = clientidtxt
                End If

                ' A recipient counts as a duplicate only when all of these nine fields match.
                ' City, Tel, Mobile, the Sazman fields and email are not compared. Exiting here
                ' also skips the reset of sendValues at the end.
                If item_chk_girande("ClientID") = clientID And item_chk_girande("Name") = NameGirande And item_chk_girande("Family") = FamImGirande And item_chk_girande("CodeCity") = Codecity And item_chk_girande("Cityfari") = Cityfari And item_chk_girande("Address") = Address And item_chk_girande("CodePosti") = CodePosti And item_chk_girande("CodeMelli") = CodeMelli And item_chk_girande("CodeAnbar") = CodeAnbar Then
                    PersianMessageBox_Mhclass.Show(My.Resources.txt_messag_namayande_jadid_ersal_darkhast, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                    Exit Sub
                End If
            Next
        End If

        Try
            ' The national code is looked up in ReceiverSend, and a non-empty enzebati only shows
            ' an error without stopping the add. If there is no match, ca is Nothing and the
            ' exception is swallowed.
            Dim ca = (From c0 In dbEntities.ReceiverSend Where c0.CodeMS = CodeMelli Select c0).FirstOrDefault
            If ca.enzebati <> "" And Not IsNothing(ca.enzebati) Then
                PersianMessageBox_Mhclass.Show(My.Resources.txt_filter_krvkhane_kvta & ca.enzebati, My.Resources.txt_message_kar_mavard_akhtar, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End If
        Catch ex As Exception

        End Try


        If Barnameh_GirandeAdd.StatusAdd = True Then

            'add loading
            Dim newRow = dt_Safar.NewRow()
            ' ClientID is written as text; the DataTable converts it to the column's type on
            ' assignment.
            newRow("ClientID") = clientID.ToString
            newRow("Name") = NameGirande
            newRow("Family") = FamImGirande
            newRow("City") = CityGirande
            newRow("CodeCity") = Codecity
            newRow("Cityfari") = Cityfari
            newRow("Address") = Address
            newRow("CodePosti") = CodePosti
            newRow("CodeMelli") = CodeMelli
            newRow("Tel") = Tel
            newRow("Mobile") = Mobile
            newRow("CodeAnbar") = CodeAnbar
            newRow("SazmanName") = SazmanName
            newRow("SazmanFamily") = SazmanFamily
            newRow("SazmanAddress") = SazmanAddress
            newRow("Email") = email
            dt_Safar.Rows.Add(newRow)
        End If

        Dim z_kala As Object = Gridkala.SelectedItem
        Dim mydataview As DataView = dt_Safar.DefaultView
        ' dt_Safar's DefaultView is filtered to this waybill row, so GridGirande lists only its
        ' recipients before GirandeNahai walks GridGirande.Items. The filter stays on the shared
        ' default view.
        mydataview.RowFilter = "clientId = " & clientID
        GridGirande.ItemsSource = mydataview

        GirandeNahai()

        ' The shared values are emptied so that a later click does not pick up this entry again.
        Barnameh_GirandeAdd.sendValues.Name = ""
        Barnameh_GirandeAdd.sendValues.Family = ""
        Barnameh_GirandeAdd.sendValues.City = ""
        Barnameh_GirandeAdd.sendValues.CodeCity = ""
        Barnameh_GirandeAdd.sendValues.CityFari = ""
        Barnameh_GirandeAdd.sendValues.Address = ""
        Barnameh_GirandeAdd.sendValues.CodePosti = ""
        Barnameh_GirandeAdd.sendValues.CodeMelli = ""
        Barnameh_GirandeAdd.sendValues.Tel = ""
        Barnameh_GirandeAdd.sendValues.Mobile = ""
        Barnameh_GirandeAdd.sendValues.CodeAnbar = ""
        Barnameh_GirandeAdd.sendValues.SazmanName = ""
        Barnameh_GirandeAdd.sendValues.SazmanFamily = ""
        Barnameh_GirandeAdd.sendValues.SazmanAddress = ""
        Barnameh_GirandeAdd.sendValues.email = ""
    End Sub

    Private Sub btnRemoveGirande_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' If nothing is selected, rowView is Nothing and the next line throws, which leads to
            ' the warning in the outer Catch.
            Dim rowView As System.Data.DataRowView = DirectCast(GridGirande.SelectedItem, System.Data.DataRowView)
            emailGirande = Convert.ToString(rowView("Email"))
            ' Deleting through the DataRowView removes the row from the view GridGirande is bound
            ' to.
            rowView.Delete()
            Try
                If txtemails.Text.Contains(emailGirande) Then

                    ' Replace removes every occurrence of the email text from txtemails.
                    txtemails.Text = txtemails.Text.Replace(emailGirande, "")

                End If

                emailGirande = ""
            Catch ex As Exception

            End Try


            ' The summary is rebuilt from the remaining rows.
            GirandeNahai()

        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(My.Resources.txt_error_pak_kardan_girande, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub

    Private Sub Gridkala_SelectedCellsChanged(sender As Object, e As SelectedCellsChangedEventArgs) Handles Gridkala.SelectedCellsChanged

        Dim z_kala As Object = Gridkala.SelectedItem
        Dim mydataview As DataView = dt_Safar.DefaultView
        Try

            ' This applies the same filter as the add handler. For example, a first cell showing
            ' "3" gives the RowFilter "clientId = 3". If there is no selection or the text is not
            ' a number, the previous filter and ItemsSource are kept.
            mydataview.RowFilter = "clientId = " & Convert.ToInt32(TryCast(Gridkala.SelectedCells(0).Column.GetCellContent(z_kala), TextBlock).Text)
            GridGirande.ItemsSource = mydataview

        Catch ex As Exception

        End Try

    End Sub


End Class
