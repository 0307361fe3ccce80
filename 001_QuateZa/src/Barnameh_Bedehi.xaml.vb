' Shows a WPF window whose grid lists the rows that the Sp_DriverBedehi procedure returns for the
' value passed in Tag, which also forms the title. An empty Tag or any load error closes the
' window. Escape, the image and the button close it, while the rectangles and label drag it.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports MD.PersianDateTime.Standard

Public Class Barnameh_Bedehi
    ''' <summary>
    ''' One entity context lives as long as the window and serves its only query on load.
    ''' </summary>
    Private db As New QuateZaEntities
    Private Sub Barnameh_Bedehi_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try

            ' Tag must be set before loading. VB treats Nothing as equal to "", so a missing Tag
            ' also closes the window unqueried.
            If Me.Tag <> "" Then
                Me.Title = "برنامه بدهی " & Me.Tag
                lblTitle.Content = Me.Title
                ' ToList runs the procedure here, so its errors reach the Catch below.
                DataGrid.ItemsSource = db.Sp_DriverBedehi(Me.Tag).ToList
            Else
                Me.Close()
            End If

        Catch ex As Exception
            ' Any failure while loading, including the procedure call, shows the error and then
            ' closes the window.
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message, "خطا", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' This handler duplicates the one above, so both run on Escape.
    ''' </summary>
    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws unless the left button is down, and the empty Catch ignores that.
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
