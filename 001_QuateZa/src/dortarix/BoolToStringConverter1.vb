' Swaps the two number pairs of a slash-separated value and leaves other text unchanged.
Imports System.Data.Entity
Imports System.Text
Imports System.Windows.Data
Imports System.Windows.Controls
Imports System.Globalization
Namespace dortarix
Public Class BoolToStringConverter1
	Implements IValueConverter


	Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

		Dim str As String = value.ToString()

		' The value is treated as numeric only when it is numeric once its slashes are removed.
		' Such a value must be at least five characters long, or Substring throws. For example,
		' "05/12" becomes "0512", which is numeric, so the pairs "05" and "12" come back as
		' "12/05".
		If (IsNumeric(str.ToString().Replace("/", "").ToString())) Then
			Dim lastTwoNumbers As String = str.ToString().Substring(0, 2)
			Dim firstTwoNumbers As String = str.ToString().Substring(3, 2)

			Return firstTwoNumbers & "/" & lastTwoNumbers
		End If

		Return str


	End Function

	Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack

		' Splitting uses Separator, which always reads back as the default Char. The result is
		' True only when value equals the part before it.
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

	Public Property Separator As Char
		Get
			Return Nothing
		End Get
		Set(value As Char)

		End Set
	End Property

End Class
End Namespace
