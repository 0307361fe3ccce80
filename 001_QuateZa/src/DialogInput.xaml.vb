Imports System.Windows

''' <summary>
''' Modal input box. The typed text comes back in result; a cancelled dialog returns an empty
''' result, which every caller reads as "nothing entered".
''' </summary>
Public Class DialogInput

    Public Overloads Function ShowDialog(question As String, prompt As String, title As String, ByRef defaultValue As String, hint As String, ByRef result As String) As System.Windows.Forms.DialogResult
        Me.Title = title
        lblQuestion.Text = question
        lblPrompt.Text = prompt
        txtInput.Text = defaultValue
        lblHint.Text = hint
        If MyBase.ShowDialog() = True Then
            result = txtInput.Text
            Return System.Windows.Forms.DialogResult.OK
        End If
        result = ""
        Return System.Windows.Forms.DialogResult.Cancel
    End Function

    Private Sub DialogInput_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtInput.Focus()
        txtInput.SelectAll()
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As RoutedEventArgs)
        DialogResult = True
    End Sub
End Class
