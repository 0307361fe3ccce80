Imports System.Configuration
Imports System.Windows
Imports MhclassLib

''' <summary>
''' The program's first window: checks the user name and password against Account, sets ConStr
''' from App.config's connection strings and opens MainWindow with the user name in Tag.
''' </summary>
Public Class Login_form

    Private Sub Login_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtusername.Focus()
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub btnok_Click(sender As Object, e As RoutedEventArgs)
        Dim username = txtusername.Text
        ' Or evaluates both sides, and either empty field stops here before any database work is
        ' done.
        If username = "" Or txtpassword.Password = "" Then
            PersianMessageBox_Mhclass.Show("نام کاربری و کلمه عبور را وارد نمایید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If
        Dim found As Boolean
        Try
            Using db As New QuateZaEntities
                ' ToList loads every Account row, so IsUser's comparison, which decrypts each
                ' stored password, runs in memory rather than inside the query.
                found = Login.IsUser(db.Account.ToList, username, txtpassword.Password)
            End Using
        Catch ex As Exception
            ' Any failure while loading or comparing, including an exception thrown by Decrypt,
            ' gets this same message and no sign-in.
            PersianMessageBox_Mhclass.Show("خطا در اتصال به پایگاه داده", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End Try
        If Not found Then
            PersianMessageBox_Mhclass.Show("نام کاربری یا کلمه عبور اشتباه است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            Exit Sub
        End If
        ' Connection strings are read only after a successful check; a missing strcon or
        ' servicecon entry throws here, outside the Try.
        ConStr.strcon1 = ConfigurationManager.ConnectionStrings("strcon").ConnectionString
        ConStr.servicecon1 = ConfigurationManager.ConnectionStrings("servicecon").ConnectionString
        Dim win As New MainWindow
        ' MainWindow reads Tag back as the signed-in user name and looks up the account by it.
        win.Tag = username
        win.Show()
        Me.Close()
    End Sub
End Class
