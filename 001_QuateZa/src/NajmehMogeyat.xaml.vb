' A dialog that shows a title, a message and four radio-button choices, then records the chosen
' answer. ShowDialog fills the labels and options and waits for the window to close. The button
' handler reads the first config row and the first company row from db to build a connection
' string, then passes the chosen text and its position to seebarname.insert_nazarsanji. That
' call's success becomes the dialog result.
Imports Telerik.Windows.Data
Imports System.Data.Entity
Imports System.Drawing.Drawing2D
Imports System.IO.Compression
Imports System.Windows
Imports System.Windows.Input
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports OfficeOpenXml
Imports PersianDate.Standard
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Xceed.Wpf.Toolkit.Primitives

Public Class NazarSanji
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' The ByRef arguments are only read. R1 is checked first so that a choice exists when the
    ''' button is pressed.
    ''' </summary>
    Public Function ShowDialog(ByRef header As String, ByRef Comment As String, ByRef Ent1 As String, ByRef Ent2 As String, ByRef Ent3 As String, ByRef Ent4 As String) As System.Windows.Forms.DialogResult
        lblTitle.Content = header
        lblmessage.Content = Comment
        R1.IsChecked = True
        R1.Content = Ent1
        R2.Content = Ent2
        R3.Content = Ent3
        R4.Content = Ent4
        ' If the window closes without DialogResult being set, GetValueOrDefault turns the null
        ' into False, which maps to Cancel.
        Return If(MyBase.ShowDialog().GetValueOrDefault(), System.Windows.Forms.DialogResult.OK, System.Windows.Forms.DialogResult.Cancel)
    End Function

    ''' <summary>
    ''' DragMove throws when the left button is not held down. The empty Catch ignores that, as in
    ''' the two handlers below.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        ' Each table needs at least one row, because both results are dereferenced below.
        Dim conf = (From p In db.ConfigApp).FirstOrDefault()
        Dim compinf = (From p In db.CompanyInf).FirstOrDefault()

        ' The stored server address becomes Data Source, and the rest comes from the "rahbaricon"
        ' entry in the app config.
        Dim cn As String = "Data Source=" & conf.IpDBServer.ToString() & ";" & System.Configuration.ConfigurationManager.ConnectionStrings("rahbaricon").ConnectionString
        Dim Natije As String = ""
        Dim TypeNazar As String = ""
        ' If no button is checked, both strings stay empty.
        If R1.IsChecked = True Then
            Natije = R1.Content
            TypeNazar = "1"
        ElseIf R2.IsChecked = True Then
            Natije = R2.Content
            TypeNazar = "2"
        ElseIf R3.IsChecked = True Then
            Natije = R3.Content
            TypeNazar = "3"
        ElseIf R4.IsChecked = True Then
            Natije = R4.Content
            TypeNazar = "4"
        End If
        ' The organization code is zero-padded and then cut to seven characters, for example "123"
        ' becomes "0000123" and "123456789" becomes "1234567".
        Dim ress = seebarname.insert_nazarsanji(cn, compinf.SazmanCode.ToString().PadLeft(7, "0"c).Substring(0, 7).ToString, compinf.Name, Natije, TypeNazar)
        ' The thanks appears only when the insert reports success. The window closes either way,
        ' and ShowDialog reports OK only after a stored opinion.
        If ress Then
            PersianMessageBox_Mhclass.Show("نظر شما ثبت شد از همکاری شما سپاسگزاریم", "", MsgMhButton.OK, MsgMhIcon.Info)
        End If
        ' In a window opened with ShowDialog, assigning DialogResult closes it.
        DialogResult = ress

    End Sub
End Class
