' Saves the form as temporary: it shows the busy indicator and disables the save button, calls
' SaveToDB(False), then clears the opend flag on the Barnameh row whose ID sits in the window's
' Tag, shows a message, sets daloagFaal and closes the window. The helpers match tariffs against
' the Tag codes of the city and bargir boxes.
Imports System.Threading
Imports QuateZa.cargoItem
Imports QuateZa.Mapping
Imports MD.PersianDateTime
Imports MhclassLib
Imports NobatClient
Imports Stimulsoft.Base.Localization
Imports System.Data.Entity
Imports System.Windows.Controls

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    Private Async Sub SaveTemporaryAsync()
        Try
            busyIndicator.IsBusy = True
            btnSaveTemporary.Content = "در حال ذخیره سازی"
            btnSaveTemporary.IsEnabled = False
            ' A zero result from SaveToDB stops here and restores the button, so the row's opend
            ' flag stays untouched and the user can retry.
            If SaveToDB(False) = 0 Then 'save to db
                busyIndicator.IsBusy = False
                btnSaveTemporary.Content = "ذخیره موقت"
                btnSaveTemporary.IsEnabled = True
                Exit Sub
            End If

            Try
                ' Any failure in this block, such as a non-numeric Tag or no matching row, is
                ' swallowed by the empty Catch, so the message and close still happen.
                Dim ID As Integer = Convert.ToInt32(Me.Tag.ToString())
                Dim edb As Barnameh = dbEntities.Barnameh.Where(Function(c) c.ID = ID).[Select](Function(n) n).FirstOrDefault()
                edb.opend = False
                dbEntities.SaveChanges()

            Catch ex As Exception

            End Try

            busyIndicator.IsBusy = False
            btnSaveTemporary.Content = "ذخیره موقت"
            btnSaveTemporary.IsEnabled = True

            ' Both branches set daloagFaal and close the window; only the message text differs.
            If mee <> "" Then
                PersianMessageBox_Mhclass.Show("برنامه جدید نقش ننه باید صدف بثه", "راستی", PersianMessageBox_Mhclass.MsgMhButton.Accept, PersianMessageBox_Mhclass.MsgMhIcon.None)
                daloagFaal = True
                Me.Close()
            Else
                PersianMessageBox_Mhclass.Show("", "راستی", PersianMessageBox_Mhclass.MsgMhButton.Accept, PersianMessageBox_Mhclass.MsgMhIcon.None)
                daloagFaal = True
                Me.Close()
            End If
            busyIndicator.IsBusy = False
        Catch ex2 As Exception
            busyIndicator.IsBusy = False
        End Try
        ' Runs after every path, resetting the button and clearing any cursor override.
        busyIndicator.IsBusy = False
        btnSaveTemporary.Content = "ذخیره موقت"
        btnSaveTemporary.IsEnabled = True
        System.Windows.Input.Mouse.OverrideCursor = Nothing
    End Sub

    Private Function IsTariffFromSendCity(tarefe As TarefeKeraye) As Boolean
        ' Compares against the code held in the text box's Tag, not its visible text.
        Return tarefe.CodeShahrMabda = txtCitySend.Tag
    End Function

    Private Function IsTariffForBargir(tarefe As TarefeKeraye) As Boolean
        Return tarefe.CodeBargir = txtNameBargir.Tag
    End Function

    Private Shared Sub WaitBriefly()
        ' Blocks the calling thread for 15 milliseconds.
        Thread.Sleep(15)
    End Sub

    Private Shared Function HasText(value As String) As Boolean
        ' Both Nothing and an empty string give False.
        Return Not String.IsNullOrEmpty(value)
    End Function
End Class
