' Deletes the fish record selected in the grid. A record with no tracking code (CodeRahgiri) is
' removed from the local database at once. Any other record is first confirmed by the user, then
' deleted on the Sazman server, and only then removed locally. After each successful removal the
' grid is reloaded from db.Fish, newest ID first. A failure at any stage shows a message and
' clears the busy indicator.
Imports System.Data.Entity
Imports System.Windows
Imports MD.PersianDateTime
Imports MhclassLib

Partial Public Class Fishvarizi_form
    Inherits Window

    Private Async Sub Button_Click(sender As Object, e As RoutedEventArgs) Handles Button.Click

        griddarj.Visibility = Visibility.Hidden

        Try


            ' With no selection rec is Nothing, so the next line throws and control lands in the
            ' outer Catch.
            Dim rec = CType(DataGrid.SelectedItem, Fish)
            ' A missing or empty tracking code means there is no server copy to delete, so only
            ' the local row is removed, matched by ID.
            If IsNothing(rec.CodeRahgiri) Or rec.CodeRahgiri = "" Then

                db.Fish.Remove(db.Fish.FirstOrDefault(Function(x) x.ID = rec.ID))
                db.SaveChanges()
                DataGrid.ItemsSource = db.Fish.ToList.OrderByDescending(Function(y) y.id).ToList
                UpdateLayout()
                PersianMessageBox_Mhclass.Show("فیش در بانک اطلاعاتی حذف گردید")
                Exit Sub

            End If

            ' A non-numeric tracking code makes CLng throw, which also falls to the outer Catch
            ' before any server call.
            Dim cod = CLng(rec.CodeRahgiri)
            Dim Mbox = PersianMessageBox_Mhclass.Show("آیا از حذف اطمینان دارید ؟ ", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If Mbox = MessageBoxResult.Yes Then


            Else
                ' Exit Try skips the server delete and goes straight to UpdateLayout.
                Exit Try
            End If

            busyIndicator.IsBusy = True
            Dim a = Await Sazman.deletefish(cod)


            ' Item2 is checked before Item1, so any error text ends the delete even when Item1 is
            ' True.
            If a.Item2 <> "" Then

                PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" &
                                                       vbCrLf & vbCrLf & a.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                Sazman.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End If
            If a.Item1 = False Then
                PersianMessageBox_Mhclass.Show("فیش در سرور سازمان حذف نگردید", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                Sazman.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End If

            Try

                ' The server delete has succeeded by this point, so this inner Catch reports a
                ' server-only deletion instead of falling to the outer message.
                db.Fish.Remove(db.Fish.FirstOrDefault(Function(x) x.CodeRahgiri = rec.CodeRahgiri))
                db.SaveChanges()
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show("فیش در سازمان حذف گردید ولی به دلایل فنی در بانک اطلاعاتی حذف نشد", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                Sazman.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End Try

            busyIndicator.IsBusy = False
            PersianMessageBox_Mhclass.Show(" فیش به کدرهگیری " & cod.ToString & " در سازمان و سیستم حذف گردید ", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.success)
            DataGrid.ItemsSource = db.Fish.ToList.OrderByDescending(Function(y) y.id).ToList

        Catch

            busyIndicator.IsBusy = False
            PersianMessageBox_Mhclass.Show("برای حذف سطری، باید انتخاب شده باشد یا سیستم قادر به حذف نیست", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Information)

        End Try
        Me.UpdateLayout()


    End Sub


End Class
