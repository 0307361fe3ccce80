' Supports the window's loading and filtering: when the loading image appears, Pross runs off the
' UI thread, and the UI thread then hides the image and resets the cursor. Filter_barMain is a row
' predicate that matches results against the search text boxes.
Imports System.IO.Compression
Imports System.Data.Entity
Imports System.Data.Entity.SqlServer
Imports System.Data.Entity.Core.EntityClient
Imports QuateZa.Helper
Imports System.Data.Common
Imports QuateZa.NobatClient
Imports System.Threading
Imports System.Windows
Imports System.Windows.Input

Partial Public Class PooyeshList
    Inherits System.Windows.Window

    Private Sub IMGlOADING_Loaded(sender As Object, e As RoutedEventArgs)
        ' The short sleep lets the window finish loading before the continuation starts Pross on a
        ' pool thread.
        Task.Run(Sub()
                     Thread.Sleep(15)
                 End Sub).ContinueWith(Sub()
                                           Pross()
                                           ' Window elements belong to the UI thread, so the image
                                           ' and cursor are changed through the dispatcher after
                                           ' Pross returns.
                                           Dispatcher.Invoke(Sub()
                                                                 IMGlOADING.Visibility = Visibility.Hidden
                                                                 Mouse.OverrideCursor = Nothing
                                                             End Sub)
                                       End Sub)
    End Sub

    Private Function Filter_barMain(ByVal item As Sp_BarnameListKol_Pooyesh_Result) As Boolean
        ' Each field must contain its box's text as a substring, so an empty box matches every
        ' row, and an ID of 1203 matches the text "20". And evaluates every comparison, without
        ' short-circuiting.
        Return (item.barnamehID.ToString.Contains(txtID.Text) And item.VaznKala.ToString.Contains(txtVaznAvalieS.Text) And item.Vazn2Nahayi.ToString.Contains(txtVaznNahaiS.Text) And item.ShomareBarname.ToString.Contains(txtShomareBarname.Text) And item.SerialBarname.ToString.Contains(txtSerialBarnameh.Text) And item.RadifBarbariKala.ToString.Contains(txtRadifBarbariSearch.Text) And item.NameasliKala.ToString.Contains(txtSharhKala.Text) And item.ShomareDastoorPooyesh.ToString.Contains(txtShomareDastoorMalek.Text) And item.ShomareHavalePooyesh.ToString.Contains(txtShomareHavaleMalek.Text) And item.ShomareBaskool.ToString.Contains(txtShomareGhabzBaskool.Text) And item.TarikhBaskool.ToString.Contains(txtTarikhGhabzBaskool.Text) And item.RadifSefareshKarkhane.ToString.Contains(txtShomareSefaresh.Text) And item.RadifSefaresh.ToString.Contains(txtRadifSefaresh.Text) And item.ShomareHavaleKarkhane.ToString.Contains(txtShomareHavaleZob.Text) And item.OnlineIDPooyesh.ToString.Contains(txtCodeRahgiriOnlinePooyesh.Text))
    End Function

End Class
