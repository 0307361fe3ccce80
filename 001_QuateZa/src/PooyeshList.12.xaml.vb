' Handles the confirm button's click by awaiting ebtalkon with pName, pUser, tiTle and itmName.
Imports System.Windows

Partial Public Class PooyeshList : Inherits Window


    Private Async Sub BtnDialog_Confirm_Click(sender As Object, e As RoutedEventArgs)
        Await ebtalkon(pName, pUser, tiTle, itmName)
    End Sub
End Class
