' Handles events for the Barnameh_form window. Inquiry buttons take a code from the form or from
' GridGirande and open a modal dialog with it. Keyboard shortcuts call the same click handlers the
' buttons use, and text changes rerun Kerayepaye. A nonempty txtCodeRahgiriHavale disables the add
' and remove buttons unless AdminUpdate is set, and the button shortcuts check IsEnabled first, so
' that lock applies to the keyboard as well. Two shared functions remove commas and turn Persian
' and Arabic-Indic digits into ASCII digits.
Imports System
Imports System.Windows.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Windows.Forms.Keys
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Imports nPKTB
Imports JntNum2Text
Imports System.Management
Imports System.ServiceModel
Imports System.Net.Http
Imports MD.PersianDateTime
Imports Newtonsoft.Json
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Xceed.Wpf.Toolkit
Imports System.Globalization.CultureInfo
Imports Xceed.Wpf.Toolkit.Core.Converters
Imports UserControl = System.Windows.Controls.UserControl
Imports System.Drawing.Color
Imports GroupBox = System.Windows.Controls.GroupBox
Imports System.Windows.Automation.Peers

Partial Public Class Barnameh_form
    Inherits System.Windows.Window


    Private Sub btnEstelamMelli1_Click(sender As Object, e As RoutedEventArgs)

        ' The value from Barnameh_GirandeAdd.sendValues is used first; the grid is read only when
        ' that value is empty.
        Dim CodeMelli As String = Barnameh_GirandeAdd.sendValues.CodeMelli
        Try

            Dim codeEstelam As Object
            If CodeMelli = "" Then

                ' This Select Case has only Case Else, so it always runs and reads the cell at
                ' index 8 of the current row as a TextBlock. If no row is selected, or that cell
                ' is not a TextBlock, the indexer or .Text throws, and the Catch below shows the
                ' exception message instead.
                Select Case GridGirande.SelectedItem
                    Case Else
                        codeEstelam = Convert.ToString((TryCast(GridGirande.SelectedCells(8).Column.GetCellContent(GridGirande.SelectedItem), TextBlock).Text))

                End Select
            Else
                codeEstelam = CodeMelli.ToString
            End If
            ' codeEstelam is an Object, so this is a late-bound string comparison; an empty grid
            ' cell stops here, before any dialog is created.
            If codeEstelam = "" Then
                Dim result = PersianMessageBox_Mhclass.Show("لطفا یک محموله را انتخاب کنید", "", MsgMhButton.OK, MsgMhIcon.Error)
                Exit Sub

            End If

            ' The code reaches the dialog through its txt box, and the Tag set below is assigned
            ' before ShowDialog runs.
            Dim window = New EstelamCodeOnline
            window.txt.Text = codeEstelam

            ' The code's length picks the mode. For example, a 10-character code such as
            ' 0012345678 sets Tag to Melli, and an 11-character code sets Havaleh. Any other
            ' length, including one padded with a stray space, shows the same error as the empty
            ' case and opens no dialog.
            Select Case Len(codeEstelam)
                Case 10
                    window.Tag = "Melli"
                    ' The ShowDialog call continues onto the next line, so frmProgressDialog holds
                    ' the dialog result, which is not used afterwards.
                    Dim frmProgressDialog =
                    window.ShowDialog()
                Case 11

                    window.Tag = "Havaleh"
                    window.ShowDialog()
                Case Else
                    Dim result = PersianMessageBox_Mhclass.Show("لطفا یک محموله را انتخاب کنید", "", MsgMhButton.OK, MsgMhIcon.Error)
                    Exit Sub

            End Select

        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "", MsgMhButton.OK, MsgMhIcon.Error)
        End Try

    End Sub

    Private Sub Ch_AsarKhadamatPaye_Click(sender As Object, e As RoutedEventArgs)
        ' jam() runs before Kerayepaye() when the checkbox is clicked; keep this order
        ' if either one reads what the other sets.
        jam()
        Kerayepaye()
    End Sub

    Private Sub txtHazineKhadamatPaye_TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Kerayepaye runs first, then rial_TextChanged receives this handler's own
        ' sender and event args.
        Kerayepaye()
        rial_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' As a tunneling preview event, this fires before the focused control sees the key. e.Handled
    ''' is never set, so the key still reaches that control afterwards. Each shortcut is an
    ''' independent If, and each button shortcut calls its handler only while that button is
    ''' enabled.
    ''' </summary>
    Private Sub Barnameh_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.F4 Then
            ' Handlers receive the KeyEventArgs as their RoutedEventArgs argument, which compiles
            ' because KeyEventArgs derives from RoutedEventArgs.
            If btnSaveTemporary.IsEnabled = True Then
                btnSaveTemporary_Click(sender, e)

            End If
        End If

        If e.Key = Key.F3 Then
            If btnDaryaftRahgiri.IsEnabled = True Then
                btnDaryaftRahgiri_Click(sender, e)

            End If
        End If

        If e.Key = Key.F2 Then
            If btnSavePrint.IsEnabled = True Then
                btnSavePrint_Click(sender, e)

            End If

        End If

        ' Either Ctrl key counts. Ctrl+F5 saves only when AdminUpdate is set, and the success
        ' message is shown whatever SaveToDB returns.
        If e.Key = Key.F5 And (Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)) Then
            If AdminUpdate Then
                ' The returned Long is not read afterwards.
                Dim f As Long = SaveToDB(True)
                PersianMessageBox_Mhclass.Show("تیکت با موفقیت ویرایش شد", "", MsgMhButton.OK, MsgMhIcon.Information)

            End If
        Else

        End If

        ' Escape has no IsEnabled check and always reaches btnClose_Click.
        If e.Key = Key.Escape Then
            btnClose_Click(sender, e)

        End If
        ' Ctrl+NumPad1 through Ctrl+NumPad6 map in order to driver 1, driver 2, Navgan, send, Kala
        ' and Girande; the top-row digit keys are not handled.
        If e.Key = Key.NumPad1 And (Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)) Then
            If btnAddDriver1.IsEnabled = True Then
                btnAddDriver1_Click(sender, e)

            End If

        End If
        If e.Key = Key.NumPad2 And (Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)) Then
            If btnAddDriver2.IsEnabled = True Then
                btnAddDriver2_Click(sender, e)

            End If

        End If
        If e.Key = Key.NumPad3 And (Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)) Then
            If btnAddNavgan.IsEnabled = True Then
                btnAddNavgan_Click(sender, e)

            End If

        End If
        If e.Key = Key.NumPad4 And (Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)) Then
            If btnAddSend.IsEnabled = True Then
                btnAddSend_Click(sender, e)

            End If

        End If
        If e.Key = Key.NumPad5 And (Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)) Then
            If btnDarjKala.IsEnabled = True Then
                btnDarjKala_Click(sender, e)

            End If
        End If
        If e.Key = Key.NumPad6 And (Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)) Then
            If btnDarjGirande.IsEnabled = True Then
                btnDarjGirande_Click(sender, e)

            End If

        End If

    End Sub

    Private Sub btnEstelam_Driver1_Day_Click(sender As Object, e As RoutedEventArgs)
        ' The guard tests the Hooshmand field, but the dialog receives txtCodeMelliDriver1. A
        ' driver with a Hooshmand value and an empty Melli field therefore still opens the dialog
        ' with an empty code.
        If txtHooshmandDriver1.Text = "" Then

            Dim result = PersianMessageBox_Mhclass.Show("لطفا ابتدا یک راننده را انتخاب نمایید", "", MsgMhButton.OK, MsgMhIcon.Error)

        Else
            Dim window = New EstelamDriverToday
            window.txtcodehooshmand.Text = txtCodeMelliDriver1.Text
            window.Tag = "Mali"
            Dim frmProgressDialog = window.ShowDialog()
        End If

    End Sub
    Private Sub btnEstelam_Driver2_Day_Click(sender As Object, e As RoutedEventArgs)
        ' Same pattern as driver 1: the guard tests txtHooshmandDriver2, and the dialog is filled
        ' from txtCodeMelliDriver2.
        If txtHooshmandDriver2.Text = "" Then
            Dim result = PersianMessageBox_Mhclass.Show("لطفا ابتدا یک راننده را انتخاب نمایید", "", MsgMhButton.OK, MsgMhIcon.Error)
        Else
            Dim window = New EstelamDriverToday
            window.txtcodehooshmand.Text = txtCodeMelliDriver2.Text
            window.Tag = "Mali"
            Dim frmProgressDialog = window.ShowDialog()
        End If

    End Sub
    Private Sub btnEstelam_navgan_Day_Click(sender As Object, e As RoutedEventArgs)
        ' Unlike the two driver handlers, this one tests the same field it passes to the dialog.
        If txtHooshmandVasile.Text = "" Then

            Dim result = PersianMessageBox_Mhclass.Show("لطفا ابتدا یک راننده را انتخاب نمایید", "", MsgMhButton.OK, MsgMhIcon.Error)

        Else
            Dim window = New EstelamNavganToday
            window.txtcodehooshmand.Text = txtHooshmandVasile.Text
            window.Tag = "Mali"
            window.ShowDialog()
        End If
    End Sub

    Private Sub btnCalculator_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' Any failure to start calc.exe is swallowed, so the button then does nothing visible;
            ' the returned Process is not used.
            Dim startInfo = Process.Start("calc.exe")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnListBedehiDriver1_Click(sender As Object, e As RoutedEventArgs)
        ' There is no empty check here, so the dialog opens even when txtHooshmandDriver1 is
        ' empty, with empty text as its Tag.
        Dim window = New Barnameh_Bedehi
        window.Tag = txtHooshmandDriver1.Text
        Dim frmProgressDialog As System.Nullable(Of Boolean) = window.ShowDialog()

    End Sub

    Private Sub btnListBedehiDriver2_Click(sender As Object, e As RoutedEventArgs)
        ' Same as the driver 1 list, but Tag comes from txtHooshmandDriver2, and the dialog result
        ' is discarded.
        Dim window = New Barnameh_Bedehi
        window.Tag = txtHooshmandDriver2.Text
        window.ShowDialog()

    End Sub

    Private Sub btnAddDriverRapid_Click(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Sub btnAddDriver1Rapid_Click(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Sub btnAddDriver2Rapid_Click(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Sub btnAddNavganRapid_Click(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Sub btnAddSendRapid_Click(sender As Object, e As RoutedEventArgs)

    End Sub
    Private Sub btnDarjGirandeRapid_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub btnSahamdarRemove_Click(sender As Object, e As RoutedEventArgs)
        ' Text and Tag are both reset, so no trace of the removed value stays on the control.
        txtNameSahamdarBarnameh.Text = ""
        txtNameSahamdarBarnameh.Tag = ""
    End Sub

    ''' <summary>
    ''' Changing this amount reruns Kerayepaye but not rial_TextChanged, unlike
    ''' txtHazineKhadamatPaye_TextChanged.
    ''' </summary>
    Private Sub txtBimeTakmili_TextChanged(sender As Object, e As TextChangedEventArgs)
        Kerayepaye()

    End Sub

    Private Sub txtCodeRahgiriHavale_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtCodeRahgiriHavale.TextChanged
        ' A nonempty code disables the edit buttons only for non-admin users; when AdminUpdate is
        ' set, the buttons keep whatever state they had. Clearing the text enables all of them
        ' again, whatever AdminUpdate is.
        If txtCodeRahgiriHavale.Text <> "" Then

            If Not CBool(AdminUpdate) Then
                btnAddDriver1.IsEnabled = False
                btnRemoveDriver1.IsEnabled = False
                btnAddDriver2.IsEnabled = False
                btnRemoveDriver2.IsEnabled = False
                btnAddNavgan.IsEnabled = False
                btnRemoveDriver1.IsEnabled = False
                btnAddSend.IsEnabled = False
                btnRemoveNavgan.IsEnabled = False
                btnDarjGirande.IsEnabled = False
                btnRemoveGirande.IsEnabled = False
                btnRemoveSend.IsEnabled = False
                btnDarjKala.IsEnabled = False
                btnRemoveKala.IsEnabled = False

            End If

        Else
            btnAddDriver1.IsEnabled = True
            btnRemoveDriver1.IsEnabled = True
            btnAddDriver2.IsEnabled = True
            btnRemoveDriver2.IsEnabled = True
            btnAddNavgan.IsEnabled = True
            btnRemoveDriver1.IsEnabled = True
            btnAddSend.IsEnabled = True
            btnRemoveNavgan.IsEnabled = True
            btnDarjGirande.IsEnabled = True
            btnRemoveGirande.IsEnabled = True
            btnRemoveSend.IsEnabled = True
            btnDarjKala.IsEnabled = True
            btnRemoveKala.IsEnabled = True

        End If

    End Sub

    ''' <summary>
    ''' Removes every comma, then copies the string one character at a time. ASCII, Arabic-Indic
    ''' (U+0660 to U+0669) and Extended Arabic-Indic (U+06F0 to U+06F9) digits become ASCII digits,
    ''' and any other character is kept. Nothing returns an empty string. For example, "۱,۲۳۴"
    ''' becomes "1234", and " ١٢ " becomes " 12 ", since this variant does not trim.
    ''' </summary>
    Public Shared Function ConvertPersianNumbersToLatin_FooladNew(ByVal str As String) As String

        If str Is Nothing Then
            Return ""
        End If
        Dim TempStr As String = ""
        str = str.Replace(",", "")
        For i As Integer = 0 To str.Length - 1
            Select Case str(i)
                Case "0"c
                    TempStr += "0"
                Case "1"c
                    TempStr += "1"
                Case "2"c
                    TempStr += "2"
                Case "3"c
                    TempStr += "3"
                Case "4"c
                    TempStr += "4"
                Case "5"c
                    TempStr += "5"
                Case "6"c
                    TempStr += "6"
                Case "7"c
                    TempStr += "7"
                Case "8"c
                    TempStr += "8"
                Case "9"c
                    TempStr += "9"

                ' Arabic-Indic digits. They look like the Persian set below, but the code points
                ' differ, so each set needs its own cases.
                Case "٠"c
                    TempStr += "0"
                Case "١"c
                    TempStr += "1"
                Case "٢"c
                    TempStr += "2"
                Case "٣"c
                    TempStr += "3"
                Case "٤"c
                    TempStr += "4"
                Case "٥"c
                    TempStr += "5"
                Case "٦"c
                    TempStr += "6"
                Case "٧"c
                    TempStr += "7"
                Case "٨"c
                    TempStr += "8"
                Case "٩"c
                    TempStr += "9"

                ' Extended Arabic-Indic digits, the forms usually typed on a Persian keyboard
                ' layout.
                Case "۰"c
                    TempStr += "0"
                Case "۱"c
                    TempStr += "1"
                Case "۲"c
                    TempStr += "2"
                Case "۳"c
                    TempStr += "3"
                Case "۴"c
                    TempStr += "4"
                Case "۵"c
                    TempStr += "5"
                Case "۶"c
                    TempStr += "6"
                Case "۷"c
                    TempStr += "7"
                Case "۸"c
                    TempStr += "8"
                Case "۹"c
                    TempStr += "9"

                ' Letters, spaces, signs and decimal points pass through unchanged, so the result
                ' is not guaranteed to be numeric.
                Case Else
                    TempStr += str(i)

            End Select

        Next
        Return TempStr
    End Function
    ''' <summary>
    ''' Uses the same mapping and comma removal as ConvertPersianNumbersToLatin_FooladNew; the only
    ''' difference is the final Trim, so " ١٢ " becomes "12".
    ''' </summary>
    Public Shared Function ConvertPersianNumbersToLatin(ByVal str As String) As String

        If str Is Nothing Then
            Return ""
        End If
        Dim TempStr As String = ""
        str = str.Replace(",", "")
        For i As Integer = 0 To str.Length - 1
            Select Case str(i)
                Case "0"c
                    TempStr += "0"
                Case "1"c
                    TempStr += "1"
                Case "2"c
                    TempStr += "2"
                Case "3"c
                    TempStr += "3"
                Case "4"c
                    TempStr += "4"
                Case "5"c
                    TempStr += "5"
                Case "6"c
                    TempStr += "6"
                Case "7"c
                    TempStr += "7"
                Case "8"c
                    TempStr += "8"
                Case "9"c
                    TempStr += "9"

                Case "٠"c
                    TempStr += "0"
                Case "١"c
                    TempStr += "1"
                Case "٢"c
                    TempStr += "2"
                Case "٣"c
                    TempStr += "3"
                Case "٤"c
                    TempStr += "4"
                Case "٥"c
                    TempStr += "5"
                Case "٦"c
                    TempStr += "6"
                Case "٧"c
                    TempStr += "7"
                Case "٨"c
                    TempStr += "8"
                Case "٩"c
                    TempStr += "9"

                Case "۰"c
                    TempStr += "0"
                Case "۱"c
                    TempStr += "1"
                Case "۲"c
                    TempStr += "2"
                Case "۳"c
                    TempStr += "3"
                Case "۴"c
                    TempStr += "4"
                Case "۵"c
                    TempStr += "5"
                Case "۶"c
                    TempStr += "6"
                Case "۷"c
                    TempStr += "7"
                Case "۸"c
                    TempStr += "8"
                Case "۹"c
                    TempStr += "9"

                Case Else
                    TempStr += str(i)

            End Select

        Next
        ' Trim runs after mapping and removes only leading and trailing whitespace; inner spaces
        ' remain, so "۱ ۲" becomes "1 2".
        Return TempStr.Trim
    End Function

End Class
