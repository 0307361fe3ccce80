Imports System.Windows

''' <summary>
''' Modal input box. The typed text comes back in result; a cancelled dialog returns an empty
''' result, which every caller reads as "nothing entered". Every caller reads a number back, so
''' the box starts with defaultValue only when that is a number; a word there is a caption
''' ("بازگشت", "نیک سامانه"). A hint of "PasswordNumber" asks for the code to be typed hidden.
''' </summary>
Public Class DialogInput

    Public Overloads Function ShowDialog(question As String, prompt As String, title As String, ByRef defaultValue As String, hint As String, ByRef result As String) As System.Windows.Forms.DialogResult
        Me.Title = title
        lblQuestion.Text = question
        lblPrompt.Text = prompt
        If IsNumeric(defaultValue) Then txtInput.Text = defaultValue
        If hint = "PasswordNumber" Then
            hint = ""
            txtInput.Visibility = Visibility.Collapsed
            pwdInput.Visibility = Visibility.Visible
        End If
        lblHint.Text = hint
        If MyBase.ShowDialog() = True Then
            result = If(pwdInput.Visibility = Visibility.Visible, pwdInput.Password, txtInput.Text)
            Return System.Windows.Forms.DialogResult.OK
        End If
        result = ""
        Return System.Windows.Forms.DialogResult.Cancel
    End Function

    Private Sub DialogInput_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtInput.Focus()
        txtInput.SelectAll()
        If pwdInput.IsVisible Then pwdInput.Focus()
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As RoutedEventArgs)
        DialogResult = True
    End Sub
End Class
