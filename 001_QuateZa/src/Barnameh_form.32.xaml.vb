Partial Public Class Barnameh_form

End Class
