Imports System.Windows
Imports System.Windows.Controls

Partial Public Class Barnameh_list
    Inherits Window

End Class
