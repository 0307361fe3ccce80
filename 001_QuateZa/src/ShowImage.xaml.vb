' Shows one image in its own window, picked by the window's Tag from Shared bitmap fields held on
' other forms, and lets the user save it as JPEG or close the window with Esc. The image is chosen
' once, in the Loaded handler, so Tag must be set before the window loads.
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports System.IO

''' <summary>
''' Interaction logic for ShowImage.xaml
''' </summary>
Public Class ShowImage
    Private Sub ShowImage_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' Tag is an Object compared with strings; a Tag that matches no case, Nothing included,
        ' leaves img.Source unchanged.
        Select Case Me.Tag
            Case "Cam1"
                Me.img.Source = Driver_form.bi_Cam1
            Case "emza1"
                Me.img.Source = Driver_form.bi_emza1
            Case "AsarAngosht1"
                Me.img.Source = Driver_form.bi_AsarAngosht1
            Case "sazman1"
                Me.img.Source = Driver_form.bi_sazman1
            Case "DriverGavahi"
                Me.img.Source = EstelamDriver.bi_sazman
            Case "imagezoob"
                Me.img.Source = Moshakhasat.bi_Zob
            Case "imagezfoolad"
                Me.img.Source = Moshakhasat.bi_Foolad
            Case "imagezsayer"
                Me.img.Source = Moshakhasat.bi_Sayer
            Case "1"
                Me.img.Source = Barnameh_KalaAdd.bi
        End Select
    End Sub
    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim sf As Microsoft.Win32.SaveFileDialog = New Microsoft.Win32.SaveFileDialog() With {
                .FileName = "",
                .Filter = "فایل JPEG|*.jpg|فایل JPEG|*.jpeg"
            }
            ' ShowDialog returns a nullable Boolean, and both a cancelled dialog (False) and
            ' Nothing skip the save.
            If sf.ShowDialog Then
                Dim e1 As JpegBitmapEncoder = New JpegBitmapEncoder
                ' The encoder always writes JPEG, whichever filter entry was chosen; a missing or
                ' non-bitmap source throws here, and the Catch shows the warning box.
                e1.Frames.Add(BitmapFrame.Create(img.Source))
                ' OpenFile creates or truncates the chosen file, and Using closes it even if Save
                ' fails.
                Using fs As Stream = sf.OpenFile
                    e1.Save(fs)
                End Using
                Dim msg = MhclassLib.PersianMessageBox_Mhclass.Show("ذخیره تصویر انجام شد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Info)
            End If
        Catch ex As Exception
            MhclassLib.PersianMessageBox_Mhclass.Show("خطا در ذخیره تصویر", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' PreviewKeyDown tunnels through the window first, so Esc closes it even when a child control
    ''' would handle the key.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = System.Windows.Input.Key.Escape Then
            Me.Close()
        End If
    End Sub
End Class
