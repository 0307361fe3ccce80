' Converts between Boolean and string for WPF bindings: Convert yields an empty string for any
' non-null value, and ConvertBack splits the converter parameter on Separator and compares the
' bound string with the first piece.
Imports System.Globalization
Imports System.Windows.Data

Namespace zalmetia
    Public Class BoolToStringConverter

        Implements System.Windows.Data.IValueConverter

        Public Property Separator As Char
            Get
            End Get
            Set(value As Char)
            End Set
        End Property

        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
            ' Calling Equals on value throws if the binding passes Nothing.
            If value.Equals(True) Then
                Return ""
            Else
                Return ""
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object _
              Implements IValueConverter.ConvertBack
            ' The parameter must split into at least two pieces or the indexing throws; with
            ' pieces A and B, A gives True and any other string, B included, gives False.
            Dim values As String() = CStr(parameter).Split(Separator)

            Dim firstValue As String = values(0)
            Dim secondValue As String = values(1)

            Dim returnValue As String = CType(value, String)
            If returnValue = firstValue Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Namespace
