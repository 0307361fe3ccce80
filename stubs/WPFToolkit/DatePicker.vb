' Stand-in for Microsoft.Windows.Controls.DatePicker and DatePickerFormat of the WPF Toolkit of 2008 in
' its Persian build (WPFToolkit, not served by any registry). It is the framework's DatePicker; its
' Text is the Persian (solar hijri) date yyyy/MM/dd of SelectedDate, reckoned with
' System.Globalization.PersianCalendar, and a Persian date given as Text sets SelectedDate.
Imports System.Globalization

Namespace Microsoft.Windows.Controls
    Public Enum DatePickerFormat
        [Long]
        Persian
    End Enum

    Public Class DatePicker
        Inherits System.Windows.Controls.DatePicker

        Private Shared ReadOnly Calendar As New PersianCalendar()
        Private _format As DatePickerFormat = DatePickerFormat.Long

        Public Shadows Property SelectedDateFormat As DatePickerFormat
            Get
                Return _format
            End Get
            Set(value As DatePickerFormat)
                _format = value
                MyBase.SelectedDateFormat = If(value = DatePickerFormat.Long, System.Windows.Controls.DatePickerFormat.Long, System.Windows.Controls.DatePickerFormat.Short)
            End Set
        End Property

        Public Shadows Property Text As String
            Get
                If SelectedDate.HasValue Then
                    Dim d As Date = SelectedDate.Value
                    Return Calendar.GetYear(d).ToString("0000") & "/" & Calendar.GetMonth(d).ToString("00") & "/" & Calendar.GetDayOfMonth(d).ToString("00")
                End If
                Return MyBase.Text
            End Get
            Set(value As String)
                Dim parts As String() = If(value, "").Trim().Split("/"c, "-"c)
                Dim year, month, day As Integer
                If parts.Length = 3 AndAlso Integer.TryParse(parts(0), year) AndAlso Integer.TryParse(parts(1), month) AndAlso Integer.TryParse(parts(2), day) Then
                    Try
                        SelectedDate = Calendar.ToDateTime(year, month, day, 0, 0, 0, 0)
                        Return
                    Catch ex As ArgumentOutOfRangeException
                    End Try
                End If
                SelectedDate = Nothing
                MyBase.Text = value
            End Set
        End Property
    End Class
End Namespace
