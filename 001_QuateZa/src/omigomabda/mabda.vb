' Turns a text value into a colour for five fixed labels, or otherwise into the name of the
' MabdaKindInHavale record with that Id; the reverse direction returns True only when the text
' equals the first part of the split parameter.
Imports System.Windows.Data
Imports System.Windows.Media
Namespace omigomabda
Public Class mabda
	Implements IValueConverter
	''' <summary>
	''' ConvertBack splits the parameter on this character.
	''' </summary>
	Public Property Separator As Char

	Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
		Dim Val = value.ToString
		Try
			Select Case Val
				Case "ضروری"
					Return Colors.Red
				Case "عادی"
					Return Colors.White

				Case "متوسط"
					Return Colors.Yellow
				Case "فوق العاده فوری "
					Return Colors.Pink
				Case "موردی"
					Return Colors.Green

				' Unmatched text becomes the Id in a query; when no record matches, reading Name
				' throws and the inner Catch returns "".
				Case Else
					Try
						Dim db As New QuateZaEntities
						Dim MabdaKind = (From x In db.MabdaKindInHavale Where x.Id = Val Select x).FirstOrDefault
						Return MabdaKind.Name
					Catch ex As Exception
						Return ""
					End Try
			End Select
		Catch ex As Exception
			Return ""
		End Try
	End Function

	Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
		' The parameter needs two parts or strs(1) throws; with Separator "|" and parameter "A|B",
		' "A" gives True and any other value False.
		Dim strs As String() = CStr(parameter).Split(Me.Separator)
		Dim str0 = strs(0) ' The value keeping data when the control is checked...
		Dim str1 = strs(1) ' The value keeping data when the control is unchecked...
		Dim val = CStr(value)
		If val = str0 Then
			Return True
		Else
			Return False
		End If
	End Function
End Class
End Namespace
