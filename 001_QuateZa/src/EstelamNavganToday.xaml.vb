Imports System.Data.Entity
Imports System.Windows
Imports MD.PersianDateTime

''' <summary>
''' The vehicle inquiry of EstelamNavgan, opened under its own title.
''' </summary>
Public Class EstelamNavganToday
    Inherits EstelamNavgan

    Public Sub New()
        lblTitle.Content = "استعلام امروز ناوگان"
    End Sub
End Class
