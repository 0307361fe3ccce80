' Queries Sazman.DriverInf10Day with the code typed into txtcodehooshmand and shows the returned
' text in txt. The search button or the Enter key starts the awaited call while the busy indicator
' is shown. A non-empty error part of the reply gives a message box. Otherwise the text is shown
' after splitT swaps Arabic letters for their Persian forms, and the current Persian date is
' stamped above it. The error path and the abort button both call Sazman.Abort and hide the
' indicator.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports Microsoft.Win32
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports Stimulsoft.Report

Public Class EstelamDriver10Day

    Private db As New QuateZaEntities

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then

            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Async Sub, so callers such as the Enter handler return at the first Await and do not wait
    ''' for the lookup to finish.
    ''' </summary>
    Private Async Sub btnSearchDriver_Click(sender As Object, e As RoutedEventArgs)

        Dim p As New CodeMelli()

        If txtcodehooshmand.Text = "" Then

            PersianMessageBox_Mhclass.Show("کد ملی کاربری را وارد کنید", "", MsgMhButton.Ok, MsgMhIcon.Error)

        Else

            busyIndicator.IsBusy = True

            Dim info = Await Sazman.DriverInf10Day(txtcodehooshmand.Text.Trim())

            ' Item2 carries error text, and an empty string means success, with Item1 holding the
            ' result.
            If info.Item2 <> "" Then
                PersianMessageBox_Mhclass.Show("اطلاعاتی برای شما پیدا نشد" + info.Item2, "", MsgMhButton.Ok, MsgMhIcon.Error)
                Sazman.Abort()
                busyIndicator.IsBusy = False
            Else
                busyIndicator.IsBusy = False
                ' Tag keeps the code whose result is now on screen, even if the box is edited
                ' afterwards.
                txtcodehooshmand.Tag = txtcodehooshmand.Text
                txt.Text = splitT(info.Item1.ToString())
                Dim nowT = New MD.PersianDateTime.PersianDateTime(Now)
                lbltime.Content = "تاریخ استخراج اطلاعات:‌" + nowT.ToString()
                UpdateLayout()
            End If


        End If

    End Sub

    ''' <summary>
    ''' Copies the string character by character with 1-based Mid, replacing Arabic Yeh with Persian
    ''' Yeh and Arabic Kaf with Keheh, so "كي" becomes "کی". An empty string returns empty because
    ''' the loop runs zero times.
    ''' </summary>
    Function splitT(ByVal text As String) As String

        Dim newText As String = ""

        Dim chhar As String

        Dim textLength As Integer = Len(text)

        For i As Integer = 1 To textLength

            chhar = Mid(text, i, 1)

            If (chhar = "ي") Then

                newText += "ی"

            ElseIf (chhar = "ك") Then

                newText += "ک"

            Else

                newText += chhar

            End If

        Next

        Return newText

    End Function

    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)

        If e.Key = Key.Enter Then

            btnSearchDriver_Click(sender, e)

        End If

    End Sub

    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        txtcodehooshmand.Focus()

    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Escape Then

            Me.Close()

        End If

    End Sub

    Private Sub txtcodehooshmand_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles txtcodehooshmand.PreviewTextInput
        ' Only the last character of the composed text is tested, and a non-digit is marked
        ' handled so it never reaches the box.
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)

        Sazman.Abort()
        busyIndicator.IsBusy = False

    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)

        ' DragMove throws when the left button is not held down, so that exception is swallowed
        ' here.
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

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)

        Me.Close()

    End Sub
End Class
