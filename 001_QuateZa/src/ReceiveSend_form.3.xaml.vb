Imports System.Windows
Imports System.Windows.Controls

Partial Public Class ReceiveSend_form
    Inherits Window
End Class
