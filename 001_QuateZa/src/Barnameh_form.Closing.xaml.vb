Imports System.ComponentModel
Imports System.Data.Entity
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Windows
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export

Partial Public Class Barnameh_form
    Inherits Window

    Dim hnevDbEntitesNan As QuateZaEntities

    ''' <summary>
    ''' When True the close goes ahead with no prompt, and opend is left as it is.
    ''' </summary>
    Private daloagFaal As Boolean

    Private Sub Barnameh_form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' In import mode the window closes with no prompt, and the row's opend flag is not
        ' cleared.
        If MainWindow.StateExportImport = Resource1.mode_Import Then Return

        If daloagFaal = True Then Return


        Dim res = MhclassLib.PersianMessageBox_Mhclass.Show(Content:="آیا می خواهید پنجره بسته شود", Title:="هشدار", Buttons:=MsgMhButton.YesNo, Icon:=MsgMhIcon.Warning)
        If res = MessageBoxResult.Yes Then
            Try

                ' Tag holds the waybill ID; the matching row's opend flag is cleared and saved
                ' before the window closes.
                Dim vv = Convert.ToInt32(Tag.ToString())

                Dim mydataC = (From c In dbEntities.Barnameh Where c.ID = vv).FirstOrDefault
                mydataC.opend = False

                Dim ctt = dbEntities.SaveChanges
            Catch ex As Exception
                ' A new waybill has no Tag and no stored row whose flag needs clearing.
                If Tag IsNot Nothing Then MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message, "هشدار", MsgMhButton.OK, MsgMhIcon.Error)
            End Try
        Else
            ' Answering No cancels the close and leaves both the window and the opend flag
            ' unchanged.
            e.Cancel = True
        End If
    End Sub

End Class
