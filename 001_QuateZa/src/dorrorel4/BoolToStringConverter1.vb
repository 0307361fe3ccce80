' A WPF value converter that, on the way to the view, turns a numeric month/year string into
' year/month and passes other text through unchanged; on the way back, it returns True only when
' the view's text equals the first part of the parameter split by Separator.
Imports System.Windows.Data

Namespace dorrorel4
    Public Class BoolToStringConverter1
        Implements IValueConverter

        Public Property Separator As Char

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            Try
                Dim StrrValue As String = value.ToString
                ' Slashes are removed before the numeric test, so "12/2023" qualifies.
                If IsNumeric(StrrValue.ToString.Replace("/", "").ToString) Then
                    Dim month
                    Dim year
                    Dim fa As String
                    ' A 7-character value such as "12/2023" gives "2023/12"; any other length
                    ' takes a two-digit year, so "05/23" gives "23/05".
                    Select Case StrrValue.Length
                        Case 7
                            month = StrrValue.ToString.Substring(0, 2)
                            year = StrrValue.ToString.Substring(3, 4)
                        Case Else
                            month = StrrValue.ToString.Substring(0, 2)
                            year = StrrValue.ToString.Substring(3, 2)
                    End Select
                    fa = year & "/" & month
                    Return fa
                Else
                    Return StrrValue
                End If
            Catch ex As Exception
            End Try
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' The parameter must contain Separator at least once, since arr(1) is read.
            Dim arr = CStr(parameter).Split(Separator)
            Dim lement = arr(0), element = arr(1)
            If CStr(value) = lement Then Return True
            Return False
        End Function
    End Class
End Namespace
