' Shows Nothing as an empty string and any other value as one fixed label. ConvertBack compares
' text with the first part of the binding parameter.
Imports System.Data.Entity
Imports System.Text
Imports System.Windows.Data
Namespace dortarix
Public Class BoolToStringConverter2
	Implements IValueConverter

	Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

		' Only Nothing gives the empty string. False, zero and an empty string all get the label.
		If IsNothing(value) Then
			Return ""
		Else
			Return "Ù…Ø­Ù…ÙˆÙ„Ù‡"
		End If


	End Function

	Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack

		' parameter needs at least two parts after the split, or s(1) throws.
		Dim s = CStr(parameter).Split(Separator)
		Dim trueString = s(0)
		Dim falseString = s(1)

		Dim result = CStr(value)
		If result = trueString Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Reads always return the default Char, and assigned values are discarded.
	''' </summary>
	Public Property Separator As Char
		Get
			Return Nothing
		End Get
		Set(value As Char)

		End Set
	End Property
End Class
End Namespace
