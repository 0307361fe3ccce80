Imports System.Windows

Partial Public Class Brisano_form
    Inherits Window

End Class
