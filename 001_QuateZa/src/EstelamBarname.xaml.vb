' A WPF window that looks up a waybill by its number and two-part serial through
' Sazman.EstelamBarnameCS and shows the returned text in txt. Enter in the input boxes or the
' search button starts the lookup, and a busy indicator covers it while the call runs. btnAbort
' calls Sazman.Abort and hides the indicator. Escape, the close image and the close button all
' close the window, and the rectangles and label let the user drag it.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports QuateZa.Sazman
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

Public Class EstelamBarname

    Private dbPersonel As New QuateZaEntities

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The lookup only runs when Ch_1 is checked and all three fields are filled. The serial is
    ''' sent right part first, so R "12" and L "345" become "12-345".
    ''' </summary>
    Private Async Sub btnSearchDriver_Click(sender As Object, e As RoutedEventArgs)
        If Ch_1.IsChecked = True Then
            If txtShomareBarnameh.Text = "" Or txtSerialBarnamehL.Text = "" Or txtSerialBarnamehR.Text = "" Then
                PersianMessageBox_Mhclass.Show("لطفا فیلد شماره بارنامه و سریال بارنامه را پر کنید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub

            Else
                Me.busyIndicator.IsBusy = True

                Dim vasilename = Await Sazman.EstelamBarnameCS(txtShomareBarnameh.Text, $"{txtSerialBarnamehR.Text}-{txtSerialBarnamehL.Text}")
                ' A non-empty Item2 holds the error text. In that case the request is aborted and
                ' the indicator is cleared before leaving, because the shared reset further down
                ' is skipped by Exit Sub.
                If vasilename.Item2 <> "" Then
                    PersianMessageBox_Mhclass.Show("خطا در اتصال به سازمان" & vasilename.Item2, "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Sazman.Abort()
                    Me.busyIndicator.IsBusy = False
                    Exit Sub
                End If
                txt.Text = splitT(vasilename.Item1.ToString)
            End If
        End If

        ' This reset also runs when Ch_1 is unchecked and no lookup happened.
        busyIndicator.IsBusy = False
        If Ch_2.IsChecked = True Then
        End If
        UpdateLayout()
    End Sub
    ''' <summary>
    ''' Walks the text one character at a time with 1-based Mid. It maps Arabic kaf and yeh to their
    ''' Persian forms and copies every other character unchanged, so "كي" becomes "کی" and an empty
    ''' string returns "".
    ''' </summary>
    Function splitT(text As String) As String

        Dim strNew As String = ""
        Dim char1 As String
        For i = 1 To Len(text)
            char1 = Mid(text, i, 1)
            If char1 = "ك" Then
                strNew = strNew + "ک"
            ElseIf char1 = "ي" Then
                strNew = strNew + "ی"
            Else
                strNew = strNew + char1
            End If
        Next i
        Return strNew


    End Function
    ''' <summary>
    ''' The search handler is Async Sub, so this call starts the lookup and returns without waiting
    ''' for it.
    ''' </summary>
    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then btnSearchDriver_Click(sender, e)
    End Sub

    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Ch_1_Click(sender, e)
    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Ch_1_Click(sender As Object, e As RoutedEventArgs)


    End Sub

    Private Sub Ch_2_Click(sender As Object, e As RoutedEventArgs)
        Dim mb = PersianMessageBox_Mhclass.Show("این قابلیت فعلا بازطراحی می شود و غیرفعال است", "", MsgMhButton.OK, MsgMhIcon.Warning)
        ' Checking Ch_1 again keeps Ch_1 as the only search mode.
        Ch_1.IsChecked = True
    End Sub

    Private Sub txt_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles txt.PreviewTextInput
        ' Typed input is blocked unless its last character is a digit. This check does not apply
        ' to text assigned in code, such as the lookup result.
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then e.Handled = True
    End Sub

    Private Sub enterkey_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            btnSearchDriver_Click(sender, e)
        End If
    End Sub

    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub


    ''' <summary>
    ''' DragMove throws when the left button is not down, so clicks with other buttons are swallowed
    ''' here.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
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
        Me.Close()
    End Sub
End Class
