Imports System.Windows.Controls

Partial Public Class PooyeshList
    Inherits System.Windows.Window

End Class
