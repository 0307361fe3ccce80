' Shows a bank summary whose values all arrive as one '#'-separated string in the window's Tag:
' four totals with captions, a name and four free-text fields. Loaded splits the string and fills
' the labels in order. Escape, the image and the button close only this window, and mouse-down on
' the rectangles or label drags it.
Imports System.Windows
Imports System.Windows.Input
Class bank
 Dim db As New QuateZaEntities
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
        End If
    End Sub
    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' Tag must hold at least nine fields; for example "5#3#2#7#Main#a#b#c#d" puts 5, 3, 2 and
        ' 7 after the four captions, Main after the padded caption, and a to d into lbl11 to
        ' lbl44. Fewer fields make the indexing throw.
        Dim tag = Me.Tag.ToString()
        Dim splittag = tag.Split("#")
        lblHazineSemahe.Content = "جمع خروجی:   " + splittag(0)
        lblBedehkari.Content = "جمع  بدهکاری:   " + splittag(1)
        lblBestankari.Content = "جمع بستانکاری:   " + splittag(2)
        lblGhabelPardakht.Content = "مانده در بانک:   " + splittag(3)
        ' The run of spaces pushes the name well away from its caption within the label.
        lblnamebank.Content = "عمومی                                                                                                              " + splittag(4)
        lbl11.Text = splittag(5)
        lbl22.Text = splittag(6)
        lbl33.Text = splittag(7)
        lbl44.Text = splittag(8)
    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' The empty Catch absorbs the exception DragMove raises when the left button is not
            ' pressed.
            DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Close()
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
        Close()
    End Sub
End Class
