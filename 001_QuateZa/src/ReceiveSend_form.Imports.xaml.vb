Imports System.Windows.Controls
Imports Xceed.Wpf.Toolkit

Partial Public Class ReceiveSend_form
    Inherits System.Windows.Window

End Class
