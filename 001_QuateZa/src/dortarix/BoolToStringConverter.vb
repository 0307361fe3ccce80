' Shows a Boolean as one of two fixed strings. ConvertBack turns text back into True only when it
' matches the first part of the binding parameter.
Imports System.Data.Entity
Imports System.Text
Imports System.Windows.Data
Namespace dortarix
Public Class BoolToStringConverter
	Implements IValueConverter

	Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

		' value must not be Nothing. False, and any value that is not True, gives the second
		' string.
		If value.Equals(True) Then
			Return "Ø¨ÙŽÛ•ÚµÛŽ"
		Else
			Return "Ù†Ø§Ø®ÛŽØ±"
		End If


	End Function

	Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack

		' parameter must split into at least two parts, or s(1) throws.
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
	''' The getter always returns the default Char, and the setter discards what it is given.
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
