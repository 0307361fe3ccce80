' Shows a modal window whose caption comes from its Tag and which reports which button closed it.
' Callers use the ShowDialog overload. The two buttons store a code in m_ReturnText before
' closing. Escape, the image and the plain close button close the window and leave the text empty.
' The rectangles and the label let the user drag the window.
Imports MhClassLib
Imports Newtonsoft.Json
Imports System.Runtime.Serialization.Formatters.Binary
Imports Xceed.Wpf.Toolkit

Public Class CloseMovadian
    Dim QuateZaEntities As New QuateZaEntities
    ''' <summary>
    ''' Stays empty unless btn or Btn_exit was clicked, so an empty result means the window was
    ''' closed some other way.
    ''' </summary>
    Protected m_ReturnText As String = ""
    ''' <summary>
    ''' TextResult
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef TextResult As String) As System.Windows.Forms.DialogResult
        ' Blocks until the window closes, and only then is m_ReturnText final, so it is copied
        ' after this call.
        ShowDialog()
        TextResult = m_ReturnText
        Return DialogResult
    End Function

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        '''' <summary>
        '''' Esccape
        '''' </summary>
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub


    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        '''' <summary>
        '''' enter
        '''' </summary>
        If e.Key = Key.Enter Then
        End If
    End Sub

    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Tag must be set before the window loads, because a Nothing Tag makes ToString throw
        ' here.
        lblT.Content = Me.Tag.ToString
    End Sub


    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        '''' <summary>
        '''' Esccape
        '''' </summary>
        If e.Key = Key.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        '''' <summary>
        '''' Drag Rectangle.
        '''' </summary>
        Try
            ' Any exception from DragMove is swallowed, so a failed drag just leaves the window
            ' where it is.
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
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

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        ' The caller receives this code through the TextResult argument of ShowDialog.
        m_ReturnText = "4860"
        Me.Close()
    End Sub

    Private Sub Btn_exit_Click(sender As Object, e As RoutedEventArgs)
        ' This is a different code from btn's, so the caller can tell the two buttons apart.
        m_ReturnText = "4863"
        Me.Close()
    End Sub
End Class
