' Fills in sender and receiver details for the shipment selected in the grid. It loads the full
' record through a stored procedure and awaits `Sazman.EstelamReceiveSend` for each party. If
' neither lookup returns error text, it writes name, family and address to the `Barnameh` and
' `Barnameh_Girande` rows, saves them, and reruns the filter handler.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports System.Data.Entity
Imports MhclassLib

Partial Public Class Barnameh_list

    Async Sub BtnInsertFieOnline_Click(sender As Object, e As RoutedEventArgs)

        Try
            ' With nothing selected, `a` is Nothing, and reading `a.barnamehID` below throws into
            ' the outer handler.
            Dim a As Sp_BarnameListKol_Result = datagrid.SelectedItem

            Dim aSingle As Sp_BarnameListKol_Single_Result
            Try
                ' If the lookup throws, the error goes to the outer handler, before the busy
                ' indicator is shown.
                aSingle = db.Sp_BarnameListKol_Single(a.barnamehID, a.KalaID, a.GirandeID).FirstOrDefault
            Catch ex As Exception
                Throw
            End Try

            Me.busyIndicator.IsBusy = True
            ' Items 1–3 of each tuple hold name, family and address; Item4 holds error text.
            Dim DTTaminSender As Tuple(Of String, String, String, String) = Await Sazman.EstelamReceiveSend(aSingle.Sendercodemelli, aSingle.SenderCodePosti)
            Dim SazmanNameSend As String = DTTaminSender.Item1.ToString
            Dim SazmanFamilySend As String = DTTaminSender.Item2.ToString
            Dim SazmanAddressSend As String = DTTaminSender.Item3.ToString

            Dim DTTaminGirande As Tuple(Of String, String, String, String) = Await Sazman.EstelamReceiveSend(aSingle.CodeMelliGirande, aSingle.CodePostiGirande)
            Dim SazmanNameGirande As String = DTTaminGirande.Item1.ToString
            Dim SazmanFamilyGirande As String = DTTaminGirande.Item2.ToString
            Dim SazmanAddressGirande As String = DTTaminGirande.Item3.ToString
            ' The concatenation runs before the comparison, so either party's error text, such as
            ' "" & "x", aborts the update. Nothing has been saved at this point.
            If DTTaminSender.Item4 & DTTaminGirande.Item4 <> "" Then Throw New Exception(DTTaminSender.Item4 & DTTaminGirande.Item4)

            Dim barnamehRow As Barnameh = db.Barnameh.Where(Function(u) u.ID = aSingle.barnamehID).FirstOrDefault
            barnamehRow.SazmanNameSend = SazmanNameSend
            barnamehRow.SazmanFamilySend = SazmanFamilySend
            barnamehRow.SazmanAddressSend = SazmanAddressSend
            ' This save commits the sender fields on their own, so a failure in the receiver
            ' update leaves them stored.
            Dim cc As Integer = db.SaveChanges

            Dim GirandeID As Long = aSingle.GirandeID
            Dim girandeRow As Barnameh_Girande = db.Barnameh_Girande.Where(Function(u) u.ID = GirandeID).Select(Function(u) u).FirstOrDefault
            girandeRow.SazmanName = SazmanNameGirande
            girandeRow.SazmanFamily = SazmanFamilyGirande
            girandeRow.SazmanAddress = SazmanAddressGirande
            Dim dd As Integer = db.SaveChanges
            t = Nothing
            ' `t` is cleared before the filter handler reruns with the original arguments.
            Call BtnFilter_Click(sender, e)
            Me.busyIndicator.IsBusy = False


        Catch ex As Exception
            ' Every error shows the same fixed message, so the thrown lookup text is not
            ' displayed.
            Me.busyIndicator.IsBusy = False
            PersianMessageBox_Mhclass.Show("خطا در ثبت اطلاعات", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try

    End Sub
End Class
