' Looks up a vehicle by smart number through Sazman.NavganInf and shows every field of the
' returned record, with its NoveKeshande value also in a box of its own. A search starts from the
' button, from Enter, or at load when Tag is "Mali" and the box is filled, as in
' EstelamDriverToday. The abort button calls Sazman.Abort and hides the busy indicator. NavganText
' builds the text by reflection, so the display follows whatever public fields Str_Navgan
' declares.
Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

''' <summary>
''' Online inquiry of the vehicle record the road-transport organisation holds for a smart
''' card number.
''' </summary>
Public Class EstelamNavgan

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opened from the bill form with Tag "Mali", the code is already in the box and the inquiry
    ''' starts at once.
    ''' </summary>
    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtcodehooshmand.Focus()
        If Me.Tag = "Mali" And txtcodehooshmand.Text <> "" Then
            btnSearchDriver_Click(sender, e)
        End If
    End Sub

    Private Async Sub btnSearchDriver_Click(sender As Object, e As RoutedEventArgs)
        If txtcodehooshmand.Text = "" Then
            PersianMessageBox_Mhclass.Show("شماره هوشمند ناوگان را وارد کنید", "", MsgMhButton.Ok, MsgMhIcon.Error)
        Else
            busyIndicator.IsBusy = True
            ' A non-empty Item2 means failure; the record in Item1 is read only on success.
            Dim info = Await Sazman.NavganInf(txtcodehooshmand.Text.Trim())
            If info.Item2 <> "" Then
                PersianMessageBox_Mhclass.Show("اطلاعاتی برای این ناوگان پیدا نشد" + info.Item2, "", MsgMhButton.Ok, MsgMhIcon.Error)
                Sazman.Abort()
                busyIndicator.IsBusy = False
            Else
                busyIndicator.IsBusy = False
                ' Tag keeps the code of the last successful search, even after the box is edited.
                txtcodehooshmand.Tag = txtcodehooshmand.Text
                txt.Text = NavganText(info.Item1)
                txtnovekeshande.Text = info.Item1.NoveKeshande
                lbltime.Content = "تاریخ استخراج اطلاعات:‌" + New MD.PersianDateTime.PersianDateTime(Now).ToString()
            End If
        End If
    End Sub

    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            btnSearchDriver_Click(sender, e)
        End If
    End Sub

    Private Sub txtcodehooshmand_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles txtcodehooshmand.PreviewTextInput
        ' Rejects any input whose last character is not a digit; only that last character is
        ' checked.
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' DragMove throws when the left mouse button is not down, so the error is swallowed here and
    ''' in the two handlers below.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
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

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' One line for each field of the vehicle record the service returned, as "field: value".
    ''' </summary>
    Public Shared Function NavganText(ByVal navgan As Sazman.Str_Navgan) As String
        Dim lines As New List(Of String)
        ' GetFields returns public fields only, in an order the runtime does not promise;
        ' properties are not listed.
        For Each field In GetType(Sazman.Str_Navgan).GetFields()
            ' For example, a field X holding 5 gives the line "X: 5"; a field holding Nothing
            ' prints empty, because Convert.ToString returns an empty string for it.
            lines.Add(field.Name & ": " & Convert.ToString(field.GetValue(navgan)))
        Next
        ' Lines are joined with CR LF and no trailing break, so a type with no public fields
        ' yields an empty string.
        Return String.Join(vbCrLf, lines)
    End Function
End Class
