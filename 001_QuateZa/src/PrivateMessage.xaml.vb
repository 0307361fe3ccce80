' Shows a borderless message window whose text comes from its Tag, lets the user drag it by its
' rectangles or label, and closes it on button click.
Imports System.Windows
Imports System.Windows.Controls

Public Class PrivateMessage
#Region "Windows"
    Private Sub ReturnBarnameh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Tag must be set before the window loads; a Nothing Tag makes ToString throw.
        txt.Document.Blocks.Add(New Documents.Paragraph(New Documents.Run(Me.Tag.ToString)))
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            ' DragMove throws unless the left mouse button is down, and the empty Catch ignores
            ' that.
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub
#End Region
End Class
