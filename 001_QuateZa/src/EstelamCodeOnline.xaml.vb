' A modal lookup window queries an online service using one of three kinds of identifier, chosen
' with the Ch_1, Ch_2 and Ch_3 options, and shows the answer in lbltext. Each option's click
' handler sets the prompt label and the allowed input length. btnSearchDriver_Click then validates
' the input, awaits the matching Sazman call behind the busy indicator, and styles the result from
' the returned tuple. In the third mode, a city picked through the Cityha dialog adds a second
' lookup through SazmanHavale, and its result is appended. A caller can set the window's Tag
' before showing it so that Loaded selects a mode and runs the lookup at once.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Imaging
Imports System.Data.SqlClient 
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Xceed.Wpf.Toolkit

Public Class EstelamCodeOnline

    Dim dbb As New QuateZaEntities

    ''' <summary>
    ''' Shared, so one value is held for every instance of this window.
    ''' </summary>
    Public Shared NameFamilySazmani As String = ""

    ''' <summary>
    ''' Escape closes the window; kala_PreviewKeyDown handles the same event the same way.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Every service call returns a tuple. A non-empty Item2 counts as failure: it shows an error,
    ''' hides the label, aborts the call and exits. Otherwise Item1 becomes the label text. The
    ''' three mode blocks are separate If statements, not an ElseIf chain.
    ''' </summary>
    Private Async Sub btnSearchDriver_Click(sender As Object, e As RoutedEventArgs)


        ' Empty input is rejected before any mode is checked, so no request is sent.
        If txt.Text = "" Then
            Dim rr = PersianMessageBox_Mhclass.Show(Tahrom.Khali, "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If

        If Ch_1.IsChecked = True Then
            ' The national-code mode needs exactly 10 characters, so a 9-digit entry stops here.
            ' MaxLength 10 already blocks longer typing.
            If Len(txt.Text) <> 10 Then
                Dim rr = PersianMessageBox_Mhclass.Show("تعداد ارقام شماره ملی صحیح نمی باشد", Tahrom.Kharej_Azsaz, MsgMhButton.OK, MsgMhIcon.Error)
                Exit Sub
            Else
                busyIndicator.IsBusy = True

                Dim st = Await Sazman.EstelamCodeMelli(txt.Text)

                busyIndicator.IsBusy = False
                ' This undoes the wider layout, coloured background and icon that a previous
                ' postal-code result may have left on the shared label.
                lbltext.Foreground = Brushes.Black
                lbltext.Background = Brushes.Transparent
                lbltext.Width = 617
                img.Visibility = Visibility.Hidden
                ' Item3 chooses only the text colour: green when true, red otherwise.
                If st.Item3 = True Then
                    lbltext.Foreground = Brushes.Green
                Else
                    lbltext.Foreground = Brushes.Red
                End If
                ' The error text from Item2 is appended to the ResStri message. The busy flag is
                ' cleared again after Abort.
                If st.Item2 <> "" Then
                    Dim rere = PersianMessageBox_Mhclass.Show(ResStri.BarqarNashodAinternet & st.Item2, "خطا", MsgMhButton.OK, MsgMhIcon.Error)
                    lbltext.Visibility = Visibility.Hidden

                    Sazman.Abort()
                    busyIndicator.IsBusy = False

                    Exit Sub
                Else
                    lbltext.Text = st.Item1.ToString
                End If
            End If
        End If

        If Ch_2.IsChecked = True Then

            ' The second mode needs exactly 11 characters, which matches the MaxLength set in
            ' Ch_2_Click.
            If Len(txt.Text) <> 11 Then
                Dim rr = PersianMessageBox_Mhclass.Show("تعداد ارقام شماره شناسنامه صحیح نمی باشد", Tahrom.Kharej_Azsaz, MsgMhButton.OK, MsgMhIcon.Error)
                Exit Sub
            Else
                busyIndicator.IsBusy = True

                Dim st = Await Sazman.EstelamShenaseMelli(txt.Text)

                busyIndicator.IsBusy = False
                lbltext.Foreground = Brushes.Black
                lbltext.Background = Brushes.Transparent
                lbltext.Width = 617
                img.Visibility = Visibility.Hidden
                If st.Item3 = True Then
                    lbltext.Foreground = Brushes.Green
                Else
                    lbltext.Foreground = Brushes.Red
                End If
                If st.Item2 <> "" Then
                    Dim rr = PersianMessageBox_Mhclass.Show(ResStri.BarqarNashodAinternet & st.Item2, "خطا", MsgMhButton.OK, MsgMhIcon.Error)

                    lbltext.Visibility = Visibility.Hidden

                    Sazman.Abort()
                    busyIndicator.IsBusy = False

                    Exit Sub
                Else

                    lbltext.Text = st.Item1.ToString

                End If
            End If

        End If

        ' Unlike the other modes, no length is checked here; input is limited only by the
        ' MaxLength of 10 from Ch_3_Click.
        If Ch_3.IsChecked = True Then
            busyIndicator.IsBusy = True
            Dim st = Await Sazman.EstelamCodePosti(txt.Text)

            busyIndicator.IsBusy = False
            If st.Item2 <> "" Then

                Dim rr = PersianMessageBox_Mhclass.Show(ResStri.BarqarNashodAinternet & st.Item2, "خطا", MsgMhButton.OK, MsgMhIcon.Error)
                lbltext.Visibility = Visibility.Hidden

                Sazman.Abort()

                busyIndicator.IsBusy = False

                Exit Sub
            Else

                lbltext.Text = st.Item1.ToString
                ' The narrower width leaves room for the status image that becomes visible beside
                ' the label.
                lbltext.Width = 547
                img.Visibility = Visibility.Visible
                ' The four phrase checks run in order and are not exclusive. If Item1 contains
                ' both the first and the last phrase, the last block's colours and image win. If
                ' none matches, the label keeps its current colours and img keeps its previous
                ' Source.
                If st.Item1.Contains("باطل است.") Then
                    lbltext.Foreground = Brushes.White
                    lbltext.Background = New SolidColorBrush(Color.FromRgb(230, 81, 0))
                    img.Source = New BitmapImage(New Uri("/Image/warning.png", UriKind.Relative))
                End If
                If st.Item1.Contains("سالم") Then
                    lbltext.Foreground = Brushes.White
                    lbltext.Background = New SolidColorBrush(Color.FromRgb(27, 94, 32))
                    img.Source = New BitmapImage(New Uri("/Image/Confirm.png", UriKind.Relative))
                End If
                If st.Item1.Contains("نادرست می باشد.") Then
                    lbltext.Foreground = Brushes.White
                    lbltext.Background = New SolidColorBrush(Color.FromRgb(33, 33, 33))
                    img.Source = New BitmapImage(New Uri("/Image/Problem.png", UriKind.Relative))
                End If
                If st.Item1.Contains("نامعتبر") Then
                    lbltext.Foreground = Brushes.White
                    lbltext.Background = New SolidColorBrush(Color.FromRgb(213, 0, 0))
                    img.Source = New BitmapImage(New Uri("/Image/Failure.png", UriKind.Relative))
                End If

                ' The city lookup runs only after a city has been picked, since btncity_Click is
                ' what fills txtcity.
                If txtcity.Text <> "" Then
                    Try

                        busyIndicator.IsBusy = True
                        ' txtcity.Tag holds the number stored by btncity_Click, and it is sent
                        ' together with the typed code.
                        Dim stc = Await SazmanHavale.GetSourcePlaceName(txt.Text, txtcity.Tag)
                        busyIndicator.IsBusy = False
                        If stc.Item2 <> "" Then
                            Dim rr = PersianMessageBox_Mhclass.Show(ResStri.BarqarNashodAinternet & stc.Item2, "خطا", MsgMhButton.OK, MsgMhIcon.Error)

                            lbltext.Visibility = Visibility.Hidden

                            SazmanHavale.Abort()
                            busyIndicator.IsBusy = False
                            Exit Sub

                        Else
                            lbltext.Text = lbltext.Text & vbNewLine & "اطلاعات طبق باراک استعلامی از شعب ایران کارت با کد شهرستان استان :" & vbNewLine & stc.Item1.ToString

                        End If

                    Catch ex As Exception
                        ' Only this second lookup is inside Try. An exception here appends a note
                        ' to the postal result instead of leaving the handler.
                        busyIndicator.IsBusy = False
                        lbltext.Text = lbltext.Text & vbNewLine & "خطا طی دریافت از بارنگای پیشین!"
                    End Try

                End If
            End If
        End If
        ' Error paths exit before this point, so the label only becomes visible after a successful
        ' result.
        UpdateLayout()
        lbltext.Visibility = Visibility.Visible
    End Sub
    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            ' The KeyEventArgs is passed on as the handler's RoutedEventArgs, which it derives
            ' from.
            btnSearchDriver_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' These defaults match Ch_1 so the window opens in national-code mode with a neutral label.
    ''' </summary>
    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txt.Focus()
        lblname.Content = Tahrom.Cod_KarbariMeli
        txt.MaxLength = 10

        lbltext.Foreground = Brushes.Black
        lbltext.Background = Brushes.Transparent
        lbltext.Width = 617
        img.Visibility = Visibility.Hidden
        ' Tag picks the mode, and the lookup then runs immediately on whatever text the caller
        ' placed in txt. The search handler is Async Sub, so Loaded does not wait for it.
        If Me.Tag = "Online" Then
            Ch_3.IsChecked = True
            Ch_3_Click(sender, e)
            city.Visibility = Visibility.Visible
            btnSearchDriver_Click(sender, e)
        End If
        If Me.Tag = "Cod_Mellat" Or Me.Tag = "Melli" Then
            Ch_1.IsChecked = True
            Ch_1_Click(sender, e)
            btnSearchDriver_Click(sender, e)
        End If
        If Me.Tag = "Cod_Shenasnameh" Or Me.Tag = "Havaleh" Then
            Ch_2.IsChecked = True
            Ch_2_Click(sender, e)
            btnSearchDriver_Click(sender, e)
        End If
    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub Ch_1_Click(sender As Object, e As RoutedEventArgs)
        lblname.Content = Tahrom.Cod_KarbariMeli
        txt.MaxLength = 10
        ' The text is cleared only when no Tag is set, so text preset by a caller survives for the
        ' automatic lookup in Loaded.
        If (Me.Tag = "" Or IsNothing(Me.Tag)) Then
            txt.Text = ""
        End If
        lbltext.Visibility = Visibility.Hidden
        img.Visibility = Visibility.Hidden
        city.Visibility = Visibility.Hidden
    End Sub
    Private Sub Ch_2_Click(sender As Object, e As RoutedEventArgs)
        lblname.Content = Tahrom.Cod_Shenasname
        txt.MaxLength = 11
        If (Me.Tag = "" Or IsNothing(Me.Tag)) Then
            txt.Text = ""
        End If
        lbltext.Visibility = Visibility.Hidden
        img.Visibility = Visibility.Hidden
        city.Visibility = Visibility.Hidden
    End Sub
    Private Sub txt_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles txt.PreviewTextInput

        ' Only the last character of each input chunk is tested. A non-digit there cancels the
        ' whole chunk.
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then

            e.Handled = True

        End If
    End Sub
    Private Sub Ch_3_Click(sender As Object, e As RoutedEventArgs)
        lblname.Content = Tahrom.Cod_Posti
        txt.MaxLength = 10
        If (Me.Tag = "" Or IsNothing(Me.Tag)) Then
            txt.Text = ""
        End If
        lbltext.Visibility = Visibility.Hidden
        img.Visibility = Visibility.Hidden
        ' Only the postal-code mode shows the city picker; the other two modes hide it.
        city.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' This cancels only a Sazman request; the city lookup through SazmanHavale is not aborted
    ''' here.
    ''' </summary>
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws InvalidOperationException when the left button is not down; the
        ' exception is ignored so the click does nothing.
        Try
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

    Private Sub btncity_Click(sender As Object, e As RoutedEventArgs)
        ' The city dialog is modal. Its shared closestate flag being False means a city was
        ' chosen.
        Dim h As New Cityha()
        h.Tag = "Cod_Shahrestan"
        btnSearchDriver.Focus()

        h.ShowDialog()
        If Cityha.closestate = False Then
            txtcity.Text = (h.TextValue) + "شهرستان " + (h.AdadValue)
            ' AdadValue is kept in Tag apart from the display text, because Tag is the value sent
            ' with the city lookup.
            txtcity.Tag = h.AdadValue
        End If

    End Sub
End Class
