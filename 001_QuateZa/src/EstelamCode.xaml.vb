' A WPF window that checks a digit-only number typed into txt, in one of two modes picked by Ch_1
' or Ch_2. Each mode handler sets the caption, a MaxLength of 10 or 11, and clears any earlier
' result. The search button first rejects empty input and a wrong length, then passes the text to
' CodeMelli or ShenaseMelli and shows the verdict in lbltext, in red or green. In the second mode
' a passing check shows btnshenase, which opens the getinformation text in a message box. Escape,
' the close image and the close button shut the window, and the borderless surfaces drag it.
Imports System.Data.Entity
Imports MhclassLib
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Resources
Imports System.Windows.Media.Animation

Class EstelamCode
    Private db As New QuateZaEntities
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both mode blocks are separate Ifs, so if both boxes were checked each would run and the
    ''' later one would set lbltext last.
    ''' </summary>
    Private Sub btnSearchDriver_Click(sender As Object, e As RoutedEventArgs)
        If txt.Text = "" Then
            Dim dr = PersianMessageBox_Mhclass.Show("این فیلد نباید خالی باشد .لطفا دوباره سعی کنید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub

        End If
        If Ch_1.IsChecked Then
            ' The length must be exactly 10: a 9-digit entry shows the error box and exits before
            ' CodeMelli runs, leaving lbltext unchanged.
            If Not Len(txt.Text) = 10 Then
                PersianMessageBox_Mhclass.Show("طول این فیلد باید 10 عدد باشد.", "خطای ورود اطلاعات", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
            Dim kcod = New CodeMelli
            If kcod.CheckCodeMelli(txt.Text) = False Then
                lbltext.Content = "کد ملی وارد شده معتبر نمی باشد , لطفا دوباره سعی کنید."
                lbltext.Foreground = Brushes.Red

            Else
                lbltext.Content = "کد ملی واقعی:" & kcod.NameCodeMelli(txt.Text)
                lbltext.Foreground = Brushes.Green
            End If
        End If
        If Ch_2.IsChecked Then
            If Not Len(txt.Text) = 11 Then
                Dim dr = PersianMessageBox_Mhclass.Show("طول این فیلد باید 11 عدد باشد.", "خطای ورود اطلاعات", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
            Dim s As New ShenaseMelli
            If s.CheckShenaseMelli(txt.Text) = False Then
                lbltext.Content = "شناسه ملی وارد شده معتبر نمی باشد , لطفا دوباره سعی کنید."

                lbltext.Foreground = Brushes.Red
                ' btnshenase follows the check result, so the details button is offered only after
                ' a number has passed.
                btnshenase.Visibility = Visibility.Hidden
            Else
                lbltext.Content = "شناسه ی ملی تایید شد."
                lbltext.Foreground = Brushes.Green
                btnshenase.Visibility = Visibility.Visible
            End If
        End If
        ' This is reached only when no early exit happened, so error boxes never reveal a stale
        ' lbltext.
        lbltext.Visibility = Visibility.Visible

    End Sub
    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            ' Enter reuses the search handler; the KeyEventArgs can be passed because it derives
            ' from RoutedEventArgs.
            btnSearchDriver_Click(sender, e)
        End If
    End Sub
    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txt.Focus()
        lblname.Content = "کد ملی "
        ' The window opens in the 10-digit mode, the same state the Ch_1 handler sets.
        txt.MaxLength = 10
        btnshenase.Visibility = Visibility.Hidden
    End Sub
    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Ch_1_Click(sender As Object, e As RoutedEventArgs)
        lblname.Content = "کد ملی "
        txt.MaxLength = 10

        ' The text is cleared and the result hidden so a verdict from the other mode is not left
        ' on screen.
        txt.Text = ""
        lbltext.Visibility = Visibility.Hidden

        btnshenase.Visibility = Visibility.Hidden
    End Sub

    Private Sub Ch_2_Click(sender As Object, e As RoutedEventArgs)
        lblname.Content = "شناسه ملی "
        txt.MaxLength = 11

        txt.Text = ""
        lbltext.Visibility = Visibility.Hidden

    End Sub

    Private Sub btnshenase_Click(sender As Object, e As RoutedEventArgs)
        If Ch_2.IsChecked Then
            Dim s As New ShenaseMelli
            Dim info_ As String
            ' The current text is checked again, so if it was edited into an invalid number after
            ' the search, nothing is shown.
            If s.CheckShenaseMelli(txt.Text) Then
                info_ = s.getinformation(txt.Text).ToString
                MsgBox(info_, MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.Information, "اطلاعات شناسه ملی")
            End If

        End If
    End Sub
    Private Sub txt_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles txt.PreviewTextInput
        ' Only the last character of the composed text is tested; typing "a" marks the event
        ' handled, so the character is dropped.
        If (Not Char.IsDigit(e.Text(e.Text.Length - 1))) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left button is not down, and that exception is ignored here.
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
