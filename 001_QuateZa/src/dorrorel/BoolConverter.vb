' WPF binding converters: one maps a Boolean to one of two fixed display strings, and the other
' turns month/year text into year/month. Both convert back by matching the text against the first
' part of a split parameter.
Imports System.Windows.Data

Namespace dorrorel
Public Class BoolToStringConverter
    Implements IValueConverter

    ''' <summary>
    ''' ConvertBack splits the ConverterParameter on this character, so it must match the separator
    ''' used in that parameter.
    ''' </summary>
    Public Property Separator As Char

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' Value is read late-bound from the bound object; True gives the first string, anything
        ' else the second.
        If value.Value.Equals(True) Then
            Return "تحویل نشده"
        Else
            Return "تحویل شده"
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' The parameter needs at least two parts, or indexing throws; only the first part is
        ' compared.
        Dim values As String() = CStr(parameter).Split(Separator)

        Dim trueValue = values(0)
        Dim falseValue = values(1)

        Dim stringValue As String = CStr(value)

        If stringValue = trueValue Then
            Return True
        End If

        Return False
    End Function

End Class

Public Class BoolToStringConverter1
    Implements IValueConverter

    Public Property Separator As Char

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        Dim a As Object
        Try
            ' Text is read late-bound; any exception is swallowed and the converter returns
            ' Nothing.
            Dim StrValue As String = value.Text
            If IsNumeric(StrValue.ToString.Replace("/", "").ToString) Then
                Dim monthPart, yearPart As Object
                Select Case True
                    ' "05/1402" has length 7, giving "1402/05"; any other length assumes a form
                    ' like "05/02", which becomes "02/05".
                    Case StrValue.Length = 7
                        monthPart = StrValue.ToString.Substring(0, 2)
                        yearPart = StrValue.ToString.Substring(3, 4)
                    Case Else
                        monthPart = StrValue.ToString.Substring(0, 2)
                        yearPart = StrValue.ToString.Substring(3, 2)
                End Select
                a = yearPart & "/" & monthPart
            Else
                a = StrValue
            End If
        Catch ex As Exception

        End Try


        Return a
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim values As String() = CStr(parameter).Split(Separator)

        Dim trueValue = values(0)
        Dim falseValue = values(1)

        Dim stringValue As String = CStr(value)

        ' The comparison is exact and case-sensitive; any other text gives False.
        If stringValue = trueValue Then
            Return True
        End If

        Return False
    End Function

End Class

End Namespace
