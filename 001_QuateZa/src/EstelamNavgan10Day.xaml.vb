Imports System.Data.Entity
Imports System.Windows
Imports MD.PersianDateTime

''' <summary>
''' The vehicle inquiry of EstelamNavgan, opened under its own title.
''' </summary>
Public Class EstelamNavgan10Day
    Inherits EstelamNavgan

    Public Sub New()
        lblTitle.Content = "استعلام ناوگان (10 روز)"
    End Sub
End Class
