' Stand-in for MhclassLib.PersianMessageBox_Mhclass (the maker's Persian message box, not served by
' any registry): shows the framework's MessageBox, right-to-left, with the buttons and icon asked for.
Imports System.Windows

Namespace MhclassLib
    Public Class PersianMessageBox_Mhclass
        ''' <summary>The buttons. Given as a number, 0 is OK and 2 is YesNo (it is asked with "are you
        ''' sure" and answered with Yes).</summary>
        Public Enum MsgMhButton
            OK
            OKCancel
            YesNo
            YesNoCancel
            OKOnly
            OK_Only
            _OK
            IconOk
            Accept
            Cancel
            Retry
            Yes_No
            Yes_No_Cancel
        End Enum

        ''' <summary>The icons. Given as a number, 0 (Information) comes with "saved", 1 (Error) and 2
        ''' (Warning) with "not selected" or "not valid", and 3 (Question) with the yes/no question "are
        ''' you sure".</summary>
        Public Enum MsgMhIcon
            Information
            [Error]
            Warning
            Question
            None
            Info
            Information_Icon
            Asterisk
            Success
            Done
            Complete
            Check
            OK
            Warn
            Warning_Red
            Warning_Yellow
            Alert
            Exclamation
            Error_Icon
            Question_Icon
            questions
        End Enum

        Public Shared Function Show(text As String, Optional caption As String = "", Optional ButtonEnum As MsgMhButton = MsgMhButton.OK, Optional IconEnum As MsgMhIcon = MsgMhIcon.None) As MessageBoxResult
            Return MessageBox.Show(text, caption, ToButton(ButtonEnum), ToImage(IconEnum), MessageBoxResult.None, MessageBoxOptions.RtlReading Or MessageBoxOptions.RightAlign)
        End Function

        ''' <summary>The form with the names Content, Title, Buttons and Icon. It is generic in the button
        ''' and icon so that a call passing them as numbers finds one best form.</summary>
        Public Shared Function Show(Of TButton, TIcon)(Content As Object, Title As Object, Buttons As TButton, Icon As TIcon) As MessageBoxResult
            Return Show(CStr(Content), CStr(Title), CType(CObj(Buttons), MsgMhButton), CType(CObj(Icon), MsgMhIcon))
        End Function

        ''' <summary>The form with the names MsgButton and MsgIcon, generic for the same reason.</summary>
        Public Shared Function Show(Of TButton, TIcon)(text As String, caption As String, MsgButton As TButton, MsgIcon As TIcon) As MessageBoxResult
            Return Show(text, caption, CType(CObj(MsgButton), MsgMhButton), CType(CObj(MsgIcon), MsgMhIcon))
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
                Case MsgMhIcon.None
                    Return MessageBoxImage.None
                Case MsgMhIcon.Warning, MsgMhIcon.Warn, MsgMhIcon.Warning_Red, MsgMhIcon.Warning_Yellow, MsgMhIcon.Alert, MsgMhIcon.Exclamation
                    Return MessageBoxImage.Warning
                Case MsgMhIcon.Error, MsgMhIcon.Error_Icon
                    Return MessageBoxImage.Error
                Case MsgMhIcon.Question, MsgMhIcon.Question_Icon, MsgMhIcon.questions
                    Return MessageBoxImage.Question
                Case Else
                    Return MessageBoxImage.Information
            End Select
        End Function
    End Class
End Namespace
