' Displays a DataTable that the caller must place in Tag before the window loads. The first row
' supplies a text and picks which of two images to show, and the whole table fills the grid. A
' label shows the current Persian date and time from this machine's clock. Escape, the image and
' the button close the window, the rectangles and the label drag it, and the abort button calls
' Sazman.Abort and clears the busy indicator.
Imports MD.PersianDateTime
Imports Xceed.Wpf.Toolkit.VisualStates
Imports System.Windows.Media.Animation

Public Class Support
    Private Db As QuateZaEntities = New QuateZaEntities
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


    End Sub
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then

        End If
    End Sub

    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim dt As New DataTable
        ' Tag replaces the new table; if Tag is Nothing or not a DataTable, this line or the
        ' DefaultView call throws outside the Try.
        dt = Me.Tag

        Dim dw As DataView = dt.DefaultView
        Try
            ' An empty table makes row Nothing, and a missing column or an unconvertible value
            ' also throws; the Catch then hides both images, though the text may already be set.
            Dim row As DataRow = dt.AsEnumerable().FirstOrDefault()
            MatnOmoomi.Text = row("MatnOmoomi")
            If row("GifAnimate") = True Then
                GifAnimateTrue.Visibility = Visibility.Visible
                GifAnimateFalse.Visibility = Visibility.Hidden
            Else
                GifAnimateTrue.Visibility = Visibility.Hidden
                GifAnimateFalse.Visibility = Visibility.Visible
            End If
        Catch ex As Exception
            GifAnimateTrue.Visibility = Visibility.Hidden
            GifAnimateFalse.Visibility = Visibility.Hidden

        End Try
        ' Every row is bound, including the one read above.
        DataGrid_Copy.ItemsSource = dw
        Dim Student As MD.PersianDateTime.PersianDateTime
        Student = New MD.PersianDateTime.PersianDateTime(Now())
        lbltime.Content = "سرور : " & Student.ToString
    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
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

    Private Sub DataGrid_Copy_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid_Copy.MouseDoubleClick

    End Sub

End Class
