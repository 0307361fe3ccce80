' Stand-in for MhclassLib.PersianMessageBox_Mhclass (the maker's Persian message box, not served by
' any registry): shows the framework's MessageBox, right-to-left, with the buttons and icon asked for.
Imports System.Windows

Namespace MhclassLib
    Public Class PersianMessageBox_Mhclass
        Public Enum MsgMhButton
            OK
            OKOnly
            OK_Only
            _OK
            IconOk
            Accept
            OKCancel
            Cancel
            Retry
            YesNo
            Yes_No
            YesNoCancel
            Yes_No_Cancel
        End Enum

        Public Enum MsgMhIcon
            None
            [Nothing]
            Information
            Info
            Information_Icon
            Ettelaat
            Asterisk
            Success
            Done
            Complete
            Check
            OK
            Warning
            Warn
            Warning_Red
            Warning_Yellow
            Alert
            Exclamation
            [Error]
            Error_Icon
            Khata
            [Stop]
            Question
            Question_Icon
            Questoin
            questions
        End Enum

        Public Shared Function Show(text As String, Optional caption As String = "", Optional ButtonEnum As MsgMhButton = MsgMhButton.OK, Optional IconEnum As MsgMhIcon = MsgMhIcon.None) As MessageBoxResult
            Return MessageBox.Show(text, caption, ToButton(ButtonEnum), ToImage(IconEnum), MessageBoxResult.None, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)
        End Function

        Public Shared Function Show(Content As Object, Optional Title As Object = "", Optional Buttons As MsgMhButton = MsgMhButton.OK, Optional Icon As MsgMhIcon = MsgMhIcon.None) As MessageBoxResult
            Return Show(CStr(Content), CStr(Title), Buttons, Icon)
        End Function

        Public Shared Function Show(text As String, caption As Object, MsgButton As MsgMhButton, MsgIcon As MsgMhIcon) As MessageBoxResult
            Return Show(text, CStr(caption), MsgButton, MsgIcon)
        End Function

        Private Shared Function ToButton(b As MsgMhButton) As MessageBoxButton
            Select Case b
                Case MsgMhButton.OKCancel, MsgMhButton.Cancel, MsgMhButton.Retry
                    Return MessageBoxButton.OKCancel
                Case MsgMhButton.YesNo, MsgMhButton.Yes_No
                    Return MessageBoxButton.YesNo
                Case MsgMhButton.YesNoCancel, MsgMhButton.Yes_No_Cancel
                    Return MessageBoxButton.YesNoCancel
                Case Else
                    Return MessageBoxButton.OK
            End Select
        End Function

        Private Shared Function ToImage(i As MsgMhIcon) As MessageBoxImage
            Select Case i
                Case MsgMhIcon.None, MsgMhIcon.Nothing
                    Return MessageBoxImage.None
                Case MsgMhIcon.Warning, MsgMhIcon.Warn, MsgMhIcon.Warning_Red, MsgMhIcon.Warning_Yellow, MsgMhIcon.Alert, MsgMhIcon.Exclamation
                    Return MessageBoxImage.Warning
                Case MsgMhIcon.Error, MsgMhIcon.Error_Icon, MsgMhIcon.Khata, MsgMhIcon.Stop
                    Return MessageBoxImage.Error
                Case MsgMhIcon.Question, MsgMhIcon.Question_Icon, MsgMhIcon.Questoin, MsgMhIcon.questions
                    Return MessageBoxImage.Question
                Case Else
                    Return MessageBoxImage.Information
            End Select
        End Function
    End Class
End Namespace
