' Turns an item's checked and active flags into a display mark, and turns a displayed string back
' into a Boolean by matching it against values packed in the parameter.
Imports System.Windows.Data

Namespace dorrorel2
    Public Class BoolToStringConverter
        Implements IValueConverter

        Public Property Separator As Char
            Get
                Return ChrW(0)
            End Get
            Set(value As Char)
            End Set
        End Property

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.Convert
            ' Flags are read by late binding, so value must expose Checked and isActiveItem; an
            ' unchecked item gives an empty string.
            If (value.Checked.Equals(True) And value.isActiveItem.Equals(True)) Then Return "✔ "
            If (value.Checked.Equals(True) And value.isActiveItem.Equals(False)) Then Return "✖ "
            Return ""
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' The parameter must split into at least two pieces or vals(1) fails; only a match
            ' with the first piece returns True.
            Dim vals As String() = CStr(parameter).Split(Separator)

            Dim val0 As String = vals(0)
            Dim val1 As String = vals(1)

            Dim cvalue As String = CStr(value)
            If cvalue = val0 Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Namespace
