' Shows a subject and a price, both taken from a single "subject=price" string, in a modal window
' and lets the user copy the price to the clipboard. ShowDialog must be called with that string so
' the fields are filled before the window opens. The Loaded handler then moves focus to the price
' box. Cancel and Escape both close the window, but only Cancel clears the return text and sets
' the cancel flag.
Imports QuateZa.Csms
Imports System.Data.SqlClient
Imports System.Windows
Partial Public Class ShowTonPrice

  Private m_InputText As String
  Protected m_ReturnText As String = ""
  Protected betweenform_sms As betweenform_sms

    Protected confirm As Boolean
    Protected isclickcancel As Boolean = False
    Protected shBarnameh As String = ""
    Protected serialBarnameh As String = ""
    Protected shHavale As String = ""
    Protected TextResultApp As String = ""
    ''' <summary>
    ''' Splits ret on every "=" and uses only the first two pieces, so "Ton=1200" shows "Ton" as the
    ''' subject and "1200" as the price; a string without "=" yields one piece, and part(1) throws
    ''' before the window opens.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal ret As String) As System.Windows.Forms.DialogResult
        System.Windows.Input.Mouse.OverrideCursor = Nothing
        Dim part() As String = ret.Split("=".ToCharArray)
        txtsubject.Content = part(0)
        txtPrice.Text = part(1)
        MyBase.ShowDialog()
        Return Me.DialogResult
    End Function
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = True
        m_ReturnText = ""
        isclickcancel = True
        Me.Close()
    End Sub
    Private Sub DialogInput_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        txtPrice.Focus()


    End Sub

    Private Sub ConfirmChangeBuyer_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Windows.Input.Key.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Copies the box as it stands at click time, including any edits the user made.
        Clipboard.SetText(txtPrice.Text)
        btnDefault.Content = "کپی شد"




    End Sub

End Class
