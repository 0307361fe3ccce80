' Stand-in for Xceed.Wpf.Toolkit.AutoSelectTextBox (Xceed's Extended WPF Toolkit, not served by any
' registry): the framework's TextBox that selects all its text when it gets the keyboard focus.
Imports System.Windows.Controls
Imports System.Windows.Input

Namespace Xceed.Wpf.Toolkit
    Public Class AutoSelectTextBox
        Inherits TextBox

        Protected Overrides Sub OnGotKeyboardFocus(e As KeyboardFocusChangedEventArgs)
            MyBase.OnGotKeyboardFocus(e)
            SelectAll()
        End Sub
    End Class
End Namespace
