' Stand-in for Xceed.Wpf.Toolkit.TimePicker (Xceed's Extended WPF Toolkit, not served by any registry):
' the framework's TextBox, holding the time as its Text.
Imports System.Windows.Controls

Namespace Xceed.Wpf.Toolkit
    Public Class TimePicker
        Inherits TextBox
    End Class
End Namespace
