' Stand-in for Arash.PersianDate of the PersianDateControls library (not served by any registry): a
' date of the Persian (solar hijri) calendar, reckoned with System.Globalization.PersianCalendar.

Namespace Arash
    Public Enum PersianDayOfWeek
        شنبه
        یکشنبه
        دوشنبه
        سه‌شنبه
        چهارشنبه
        پنجشنبه
        جمعه
    End Enum

    Public Enum PersianMonth
        فروردین = 1
        اردیبهشت
        خرداد
        تیر
        مرداد
        شهریور
        مهر
        آبان
        آذر
        دی
        بهمن
        اسفند
    End Enum

    Public Class PersianDate
        Private Shared ReadOnly Calendar As New Globalization.PersianCalendar()
        Private ReadOnly _date As Date

        Public Sub New(dateTime As Date)
            _date = dateTime.Date
        End Sub

        Public Sub New(year As Integer, month As Integer, day As Integer)
            _date = Calendar.ToDateTime(year, month, day, 0, 0, 0, 0)
        End Sub

        Public ReadOnly Property Year As Integer
            Get
                Return Calendar.GetYear(_date)
            End Get
        End Property

        Public ReadOnly Property Month As Integer
            Get
                Return Calendar.GetMonth(_date)
            End Get
        End Property

        Public ReadOnly Property Day As Integer
            Get
                Return Calendar.GetDayOfMonth(_date)
            End Get
        End Property

        Public ReadOnly Property MonthAsPersianMonth As PersianMonth
            Get
                Return CType(Month, PersianMonth)
            End Get
        End Property

        Public ReadOnly Property PersianDayOfWeek As PersianDayOfWeek
            Get
                Return CType((CInt(_date.DayOfWeek) + 1) Mod 7, PersianDayOfWeek)
            End Get
        End Property

        Public Function AddDays(days As Integer) As PersianDate
            Return New PersianDate(_date.AddDays(days))
        End Function

        Public Function ToDateTime() As Date
            Return _date
        End Function

        ''' <summary>The date as yyyy/MM/dd.</summary>
        Public Overrides Function ToString() As String
            Return Year.ToString("0000") & "/" & Month.ToString("00") & "/" & Day.ToString("00")
        End Function
    End Class
End Namespace
