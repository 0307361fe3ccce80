Partial Public Class Print

End Class
