' Stand-in for MD.PersianDateTime.PersianDateTime (the MD.PersianDateTime library, not served by any
' registry): a date and time of the Persian (solar hijri) calendar, reckoned with
' System.Globalization.PersianCalendar. Its text uses Persian digits.

Namespace MD.PersianDateTime
    Public Enum PersianDateTimeFormat
            [Date]
    End Enum

    Public Class PersianDateTime
        Private Shared ReadOnly Calendar As New Globalization.PersianCalendar()
        Private ReadOnly _dateTime As Date

        Public Sub New(dateTime As Date)
            _dateTime = dateTime
        End Sub

        Public Sub New(year As Integer, month As Integer, day As Integer)
            _dateTime = Calendar.ToDateTime(year, month, day, 0, 0, 0, 0)
        End Sub

        Public ReadOnly Property [Date] As PersianDateTime
            Get
                Return New PersianDateTime(_dateTime.Date)
            End Get
        End Property

        Public Function AddDays(days As Integer) As PersianDateTime
            Return New PersianDateTime(_dateTime.AddDays(days))
        End Function

        ''' <summary>The date as the number yyyyMMdd.</summary>
        Public Function ToShortDateInt() As Integer
            Return Calendar.GetYear(_dateTime) * 10000 + Calendar.GetMonth(_dateTime) * 100 + Calendar.GetDayOfMonth(_dateTime)
        End Function

        ''' <summary>The date as yyyy/MM/dd.</summary>
        Public Function ToShortDateString() As String
            Return ToString("yyyy/MM/dd")
        End Function

        ''' <summary>The date and time as yyyy/MM/dd HH:mm:ss.</summary>
        Public Overrides Function ToString() As String
            Return ToString("yyyy/MM/dd") & " " & ToPersianDigits(_dateTime.ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture))
        End Function

        Public Overloads Function ToString(format As PersianDateTimeFormat) As String
            Return ToShortDateString()
        End Function

        ''' <summary>Fills the parts yyyy, MM and dd of the format.</summary>
        Public Overloads Function ToString(format As String) As String
            Return ToPersianDigits(format.Replace("yyyy", Calendar.GetYear(_dateTime).ToString("0000")) _
                .Replace("MM", Calendar.GetMonth(_dateTime).ToString("00")) _
                .Replace("dd", Calendar.GetDayOfMonth(_dateTime).ToString("00")))
        End Function

        Private Shared Function ToPersianDigits(text As String) As String
            Dim chars As Char() = text.ToCharArray()
            For i As Integer = 0 To chars.Length - 1
                If chars(i) >= "0"c AndAlso chars(i) <= "9"c Then chars(i) = ChrW(&H6F0 + AscW(chars(i)) - AscW("0"c))
            Next
            Return New String(chars)
        End Function
    End Class
End Namespace
