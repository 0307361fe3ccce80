' A borderless dialog that takes the demo version out of use. The user types a numeric code, and
' btnok_Click rebuilds the expected value from three digits of the current Persian calendar year
' and a decrypted number read from the first ConfigApp row. On a match it writes an encrypted flag
' into the first CompanyInf row and saves it. Pressing Enter in the field and the OK button share
' that handler, Escape or the close controls dismiss the window, and typeNumber keeps typed input
' to digits.
Imports System.Windows
Imports System.Windows.Input
Imports MD.PersianDateTime
Imports MhclassLib
Public Class PassChapOffline

    ''' <summary>
    ''' One context lives as long as the window, so the ConfigApp read and the CompanyInf save in
    ''' btnok_Click go through the same instance.
    ''' </summary>
    Dim ctx As New QuateZaEntities
    Private Sub Barnameh_EditCode_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left button is not down at the time of the call, so the empty
        ' Catch keeps a stray click from surfacing an error.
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


    Private Sub btn_Click_1(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter reuses the OK logic; the KeyEventArgs can be passed on because it derives from
    ''' RoutedEventArgs.
    ''' </summary>
    Private Sub Enter_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            Call btnok_Click(sender, e)
        End If
    End Sub

    Private Sub btnok_Click(sender As Object, e As RoutedEventArgs)
        Dim sh As New PersianDateTime(Now)
        Dim year = PrintChap.toEnglishNumber(sh.ToString("yyyy".ToString))
        ' Indexes 3, 6 and 9 of the converted year text must each hold a digit, so that text needs
        ' at least ten characters; otherwise Substring or ToInt32 throws here, outside any Try.
        Dim aval As Integer = Convert.ToInt32(year.ToString.Substring(3, 1).ToString)
        Dim dovom As Integer = Convert.ToInt32(year.ToString.Substring(6, 1).ToString)
        Dim sovom As Integer = Convert.ToInt32(year.ToString.Substring(9, 1).ToString)
        ' FirstOrDefault yields Nothing on an empty ConfigApp table, and reading shbimex from it
        ' would then throw.
        Dim passapp As Integer = Convert.ToInt32(CodingWindows.Decrypt(ctx.ConfigApp.Select(Function(x) x) _
                                                         .FirstOrDefault.shbimex, True))
        Dim shomareh = CInt(CInt((aval + dovom + sovom) * (sovom * 256)) + CInt(passapp))
        Dim pass, jam
        Try
            ' Empty, non-numeric or out-of-range Int32 input lands in the Catch, which shows the
            ' error and leaves without touching the database.
            pass = Convert.ToInt32(Me.txtpass.Password)
        Catch ex As Exception
            Dim re As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("شما یک کد ۴ رقمی وارد نمایید.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End Try
        ' Subtracts (aval + dovom + sovom) * sovom * 256 from the entered code, so only a code
        ' built that way leaves the stored number; e.g. digits 1, 4, 3 give 8 * 768 = 6144, so
        ' with a stored 100 the accepted code is 6244.
        jam = pass - ((CInt(aval + dovom + sovom) * (sovom * 256)))
        If jam = passapp Then
            ' Only the first CompanyInf row receives the flag, and a missing row makes the
            ' assignment throw.
            Dim ir = ctx.CompanyInf.FirstOrDefault
            ir.sazpayam = CodingWindows.Encrypt("TrueLicens", True)
            Dim res = ctx.SaveChanges
            Dim re As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("نسخه دمو غیرفعال شد.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Done)
            Me.Close()
        Else
            Dim re As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("کد 4 رقمی وارد شده نا معتبر می باشد.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End If
    End Sub
    Private Sub PassChapOffline_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim ao = Me.txtpass.Focus
    End Sub

    Protected Sub typeNumber(sender As Object, e As TextCompositionEventArgs)
        ' Only the last character of the composed text is checked, and a non-digit there cancels
        ' the input.
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True
        End If
    End Sub
End Class
