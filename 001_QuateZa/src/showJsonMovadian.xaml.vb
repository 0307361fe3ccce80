Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Shows the text Keysan puts in Tag: the JSON sent to the tax gateway and the reply.
''' </summary>
Public Class showJsonMovadian

    Private Sub showJsonMovadian_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub showJsonMovadian_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtJson.Text = Convert.ToString(Me.Tag)
    End Sub
End Class
