Partial Public Class SettingPrint_form
    Inherits System.Windows.Window

End Class
