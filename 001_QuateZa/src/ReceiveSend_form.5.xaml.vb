Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Threading
Imports Stimulsoft.Report.Dictionary
Imports Exception = System.Exception
Partial Public Class ReceiveSend_form
    Inherits Window

    Private Async Sub BtnEstelam2_Click(sender As Object, e As RoutedEventArgs)
        Dim newquery = CType(DataGrid.SelectedItem, Sp_ReciveSendList_Result)
        Call CodePosti(newquery.CodePosti.ToString, newquery.CodeCity, newquery.City)
        ' Set after the postal code check, so the indicator covers only the lookup and save.
        busyIndicator.IsBusy = True
        Dim result = Await Sazman.EstelamReceiveSend(newquery.CodeMS, newquery.CodePosti)
        ' Only CR+LF pairs become spaces, keeping the stored address on one line; a lone CR or LF
        ' stays.
        Dim address As String = result.Item3.Replace(Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10), " ").ToString
        Dim _currentReceiver = db.ReceiverSend.FirstOrDefault(Function(p) p.ID = newquery.ID)
        _currentReceiver.AdressSazmani = address
        Dim changes = db.SaveChanges()
        busyIndicator.IsBusy = False
    End Sub
End Class
