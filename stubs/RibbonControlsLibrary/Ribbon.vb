' Stand-in for Microsoft.Windows.Controls.Ribbon of Microsoft's RibbonControlsLibrary (not served by any
' registry): the framework's System.Windows.Controls.Ribbon has the same controls, so each class here is
' the framework's control of that name.

Namespace Microsoft.Windows.Controls.Ribbon
    Public Class Ribbon
        Inherits System.Windows.Controls.Ribbon.Ribbon
    End Class

    Public Class RibbonApplicationMenu
        Inherits System.Windows.Controls.Ribbon.RibbonApplicationMenu
    End Class

    Public Class RibbonApplicationMenuItem
        Inherits System.Windows.Controls.Ribbon.RibbonApplicationMenuItem
    End Class

    Public Class RibbonApplicationSplitMenuItem
        Inherits System.Windows.Controls.Ribbon.RibbonApplicationSplitMenuItem
    End Class

    Public Class RibbonButton
        Inherits System.Windows.Controls.Ribbon.RibbonButton
    End Class

    Public Class RibbonGroup
        Inherits System.Windows.Controls.Ribbon.RibbonGroup
    End Class

    Public Class RibbonMenuButton
        Inherits System.Windows.Controls.Ribbon.RibbonMenuButton
    End Class

    Public Class RibbonMenuItem
        Inherits System.Windows.Controls.Ribbon.RibbonMenuItem
    End Class

    Public Class RibbonQuickAccessToolBar
        Inherits System.Windows.Controls.Ribbon.RibbonQuickAccessToolBar
    End Class

    Public Class RibbonTab
        Inherits System.Windows.Controls.Ribbon.RibbonTab
    End Class
End Namespace
