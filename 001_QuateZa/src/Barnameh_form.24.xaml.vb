Partial Public Class Barnameh_form
    Inherits System.Windows.Window
    
End Class
