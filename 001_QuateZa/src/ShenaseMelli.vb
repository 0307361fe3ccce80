''' <summary>
''' The national ID of a company: eleven digits whose last is a check digit over the first ten.
''' </summary>
Public Class ShenaseMelli

    Private Shared ReadOnly Weights As Integer() = {29, 27, 23, 19, 17, 29, 27, 23, 19, 17}

    ''' <summary>
    ''' True when the text is eleven digits and the last one matches the check digit: each of the
    ''' first ten digits, raised by the tenth digit plus 2, is weighted 29, 27, 23, 19, 17 (twice
    ''' over) and summed; the sum modulo 11, with 10 read as 0, is the check digit.
    ''' "10861800002" passes, "10861800003" does not.
    ''' </summary>
    Public Function CheckShenaseMelli(ByVal code As String) As Boolean
        If code Is Nothing OrElse code.Length <> 11 OrElse Not code.All(Function(c) c >= "0"c AndAlso c <= "9"c) Then
            Return False
        End If
        Dim lift As Integer = AscW(code(9)) - AscW("0"c) + 2
        Dim sum As Integer = 0
        For i As Integer = 0 To 9
            sum += (AscW(code(i)) - AscW("0"c) + lift) * Weights(i)
        Next
        Dim r As Integer = sum Mod 11
        If r = 10 Then r = 0
        Return AscW(code(10)) - AscW("0"c) = r
    End Function

    ''' <summary>
    ''' What the program holds about the company with this ID: the sender or receiver saved under
    ''' it, as name, organisation name and address lines.
    ''' </summary>
    Public Function getinformation(ByVal code As String) As String
        Using db As New QuateZaEntities
            Dim person = db.ReceiverSend.Where(Function(p) p.CodeMS = code).FirstOrDefault()
            If person Is Nothing Then Return "اطلاعاتی برای این شناسه ملی ثبت نشده است."
            Return "نام: " & person.Name & " " & person.Family & vbCrLf &
                   "نام سازمانی: " & person.NameSazmani & " " & person.FamilySazmani & vbCrLf &
                   "آدرس: " & person.Address
        End Using
    End Function

End Class
