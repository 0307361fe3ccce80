' Looks up a sender or receiver's organisational name, family name and address through
' Sazman.EstelamReceiveSend, keyed by national code (CodeMS) and postal code. btnEstelam writes
' the result into the form's boxes. The other two handlers write it into the ReceiverSend row that
' matches the selected grid item and save it through the form's db context. In the reply, Item1 to
' Item3 carry the name, family name and address, and EstelamNashod judges Item4.
Imports System.Windows
Imports System.Data.Entity
Imports QuateZa.Kala

Partial Public Class ReceiveSend_form
    Private Async Sub btnEstelam_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim tup = Await Sazman.EstelamReceiveSend(txtCodeMS.Text, txtCodePosti.Text)
        Dim tups = tup
        busyIndicator.IsBusy = False
        ' A failed lookup keeps what the boxes hold and shows why; so do the two saves below.
        If EstelamNashod(tups.Item4) Then Exit Sub
        txtnameSazmani.Text = tups.Item1.ToString
        txtfamilysazmani.Text = tups.Item2.ToString
        ' Hyphens get spaces around them, so "A-B" becomes "A - B".
        txtadress_sazmani.Text = tups.Item3.Replace("-", " - ").ToString
    End Sub

    Private Async Sub VaziyateTaradodBtn_Click(sender As Object, e As RoutedEventArgs)
        ' Uses the grid's selected row; the handler expects one to be selected.
        Dim cartsend As Sp_ReciveSendList_Result = CType(DataGrid.SelectedItem, Sp_ReciveSendList_Result)
        EstelamCodeMelli(cartsend.CodeMS.ToString)
        busyIndicator.IsBusy = True
        Dim tup = Await Sazman.EstelamReceiveSend(cartsend.CodeMS, cartsend.CodePosti)
        Dim tups = tup
        If EstelamNashod(tups.Item4) Then Exit Sub
        Dim namesaz As String = tups.Item1.ToString
        Dim FamilySaz As String = tups.Item2.ToString


        ' Reloads the row by the grid item's ID so the update goes to a tracked entity and not to
        ' the stored-procedure result.
        Dim reSend = db.ReceiverSend.FirstOrDefault(Function(x) x.ID = cartsend.ID)
        ' Name and family name are set separately, each with an empty-string fallback if the
        ' assignment throws.
        Try
            reSend.NameSazmani = namesaz
        Catch ex As Exception
            reSend.NameSazmani = ""
        End Try
        Try
            reSend.FamilySazmani = FamilySaz
        Catch ex As Exception
            reSend.FamilySazmani = ""
        End Try
        ' A failed save is shown to the user, and the busy indicator is cleared afterwards.
        Try
            db.SaveChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        busyIndicator.IsBusy = False
    End Sub

    Private Async Sub AdressSazmani_Click(sender As Object, e As RoutedEventArgs)
        Dim cartsend As Sp_ReciveSendList_Result = CType(DataGrid.SelectedItem, Sp_ReciveSendList_Result)
        CodePosti(cartsend.CodePosti.ToString)
        busyIndicator.IsBusy = True
        Dim tup = Await Sazman.EstelamReceiveSend(cartsend.CodeMS, cartsend.CodePosti)
        Dim tups = tup
        If EstelamNashod(tups.Item4) Then Exit Sub
        Dim Adress_sazmani As String = tups.Item3.Replace("-", " - ").ToString


        Dim reSend = db.ReceiverSend.FirstOrDefault(Function(x) x.ID = cartsend.ID)
        ' Only the address column is changed here; the name columns are left as they are.
        reSend.AdressSazmani = Adress_sazmani
        Try
            db.SaveChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        busyIndicator.IsBusy = False
    End Sub


End Class
