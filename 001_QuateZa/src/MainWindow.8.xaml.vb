#Region "Imports"

Imports System.Windows
Imports Microsoft.Windows.Controls.Ribbon

#End Region

Partial Public Class MainWindow
    Inherits Window


End Class
