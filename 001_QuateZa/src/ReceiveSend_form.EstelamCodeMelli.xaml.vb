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
        Try
            Dim result = Await Sazman.EstelamReceiveSend(newquery.CodeMS, newquery.CodePosti)
            ' A failed lookup keeps the stored address and shows why.
            If EstelamNashod(result.Item4) Then Exit Sub
            ' Only CR+LF pairs become spaces, keeping the stored address on one line; a lone CR or LF
            ' stays.
            Dim address As String = result.Item3.Replace(Global.Microsoft.VisualBasic.ChrW(13) + Global.Microsoft.VisualBasic.ChrW(10), " ").ToString
            Dim _currentReceiver = db.ReceiverSend.FirstOrDefault(Function(p) p.ID = newquery.ID)
            _currentReceiver.AdressSazmani = address
            Dim changes = db.SaveChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            busyIndicator.IsBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Warns, before the inquiry is sent, when the postal code is not ten digits; the city, when
    ''' given, is named in the warning. The inquiry still goes on.
    ''' </summary>
    Private Sub CodePosti(ByVal code As String, Optional ByVal cityCode As String = "", Optional ByVal city As String = "")
        If code.Length <> 10 OrElse Not code.All(Function(c) Char.IsDigit(c)) Then
            MhclassLib.PersianMessageBox_Mhclass.Show("کد پستی " & code & " " & city & " باید 10 رقم باشد.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Warns, before the inquiry is sent, when the code is neither a valid national code (ten
    ''' digits) nor a valid company national ID (eleven digits). The inquiry still goes on.
    ''' </summary>
    Private Sub EstelamCodeMelli(ByVal code As String)
        If Not (New CodeMelli().CheckCodeMelli(code) OrElse New ShenaseMelli().CheckShenaseMelli(code)) Then
            MhclassLib.PersianMessageBox_Mhclass.Show("کد ملی " & code & " معتبر نمی باشد.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' True, after stopping the busy indicator and showing the error, when an EstelamReceiveSend
    ''' lookup failed (its error text err is not empty).
    ''' </summary>
    Private Function EstelamNashod(err As String) As Boolean
        If err = "" Then Return False
        busyIndicator.IsBusy = False
        MhclassLib.PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbNewLine & vbNewLine & err, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Return True
    End Function
End Class
