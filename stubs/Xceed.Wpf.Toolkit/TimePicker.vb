' Stand-in for Xceed.Wpf.Toolkit.TimePicker (Xceed's Extended WPF Toolkit, not served by any registry):
' the callers only set and read the time as Text, so it is the framework's TextBox.
Imports System.Windows.Controls

Namespace Xceed.Wpf.Toolkit
    Public Class TimePicker
        Inherits TextBox
    End Class
End Namespace
