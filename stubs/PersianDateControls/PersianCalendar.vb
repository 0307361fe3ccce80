' Stand-in for Arash.PersianDateControls.PersianCalendar of the PersianDateControls library (not served by
' any registry): the framework's Calendar, whose SelectedDate gives the selected day (today until one
' is picked) as an Arash.PersianDate.

Namespace Arash.PersianDateControls
    Public Class PersianCalendar
        Inherits System.Windows.Controls.Calendar

        Public Shadows ReadOnly Property SelectedDate As PersianDate
            Get
                Return New PersianDate(If(MyBase.SelectedDate, Date.Today))
            End Get
        End Property
    End Class
End Namespace
