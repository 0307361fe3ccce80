' Formats numeric binding values with digit grouping, and maps text back to a Boolean using
' true/false labels taken from the converter parameter.
Imports System.Globalization
Imports System.Windows.Data

Namespace syvino
Public Class BoolToStringConverter2
    Implements IValueConverter

    Property Separator As Char

    Public Function Convert(value As Object, targetType As Type,
          parameter As Object, culture As CultureInfo) As Object _
          Implements IValueConverter.Convert

        Dim valueString As String = If(value?.ToString(), String.Empty)

        Try
            ' "1234.56" becomes "1,235", since "#,##" groups thousands and rounds off decimals.
            If IsNumeric(valueString) Then
                Return Double.Parse(valueString.Replace($"#", "")).ToString("#,##").ToString
            End If
            Return valueString
        Catch ex As Exception
            Return valueString

        End Try

    End Function

    Public Function ConvertBack(value As Object, targetType As Type,
          parameter As Object, culture As CultureInfo) As Object _
          Implements IValueConverter.ConvertBack

        ' The parameter needs at least two Separator-split parts, or reading values(1) throws.
        Dim values As String() = CStr(parameter).Split(Separator)
        Dim trueValue As String = values(0)
        Dim falseValue As String = values(1)
        Dim str As String = CStr(value)
        ' Only a match with the first part yields True.
        Return If((str = trueValue), True, False)

    End Function

End Class
End Namespace
