' A borderless dialog that deletes the data for one invoice. The user fills txtsefaresh and
' txthavale, confirms a Yes/No prompt, and both texts go to the context's Sp_delmovaghat1 call.
' Escape, the close image and the button close the window, and dragging the rectangles or the
' label moves it.
Imports System.Windows
Imports System.Windows.Input

Public Class RemoveDasteBarnameh
    ''' <summary>
    ''' The context is created with the window and lives for its lifetime.
    ''' </summary>
    Dim ctx As New QuateZaEntities
    Private Sub Barnameh_EditCode_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws unless the left button is down, so the empty Catch swallows that.
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Nothing runs on load, and neither text box receives focus from code.
    ''' </summary>
    Private Sub RemoveDasteBarnameh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

    End Sub

    Private Sub btn_Click_1(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both texts are passed exactly as typed, even when empty. Any exception from the prompt or
    ''' the call is replaced by a generic error message.
    ''' </summary>
    Private Sub BtnRemove_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim restult As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("آیا برای حذف داده های این صورتحساب مطمئن هستید؟", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.YesNo, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If restult = MessageBoxResult.Yes Then
                ' Answering No skips everything. The success message appears whenever the call
                ' returns, whatever it left in lst.
                Dim lst = ctx.Sp_delmovaghat1(Me.txtsefaresh.Text, Me.txthavale.Text)
                Dim res As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("حذف با موفقیت انجام شده است.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Done)
            End If
        Catch ex As Exception
            Dim re As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("متأسفانه مشکلی در اجرای این دستور بوجود آمده است.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try

    End Sub
End Class
