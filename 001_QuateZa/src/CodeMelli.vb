''' <summary>
''' The national code of a person: ten digits whose last is a check digit over the first nine.
''' </summary>
Public Class CodeMelli

    ''' <summary>
    ''' True when the text is ten digits and the last one matches the check digit: the first nine
    ''' digits are weighted 10 down to 2 and summed; with r the sum modulo 11, the check digit is r
    ''' when r is below 2 and 11 - r otherwise. "0084575948" passes, "0084575947" does not.
    ''' </summary>
    Public Function CheckCodeMelli(ByVal code As String) As Boolean
        If code Is Nothing OrElse code.Length <> 10 OrElse Not code.All(Function(c) c >= "0"c AndAlso c <= "9"c) Then
            Return False
        End If
        Dim sum As Integer = 0
        For i As Integer = 0 To 8
            sum += (AscW(code(i)) - AscW("0"c)) * (10 - i)
        Next
        Dim r As Integer = sum Mod 11
        Dim check As Integer = AscW(code(9)) - AscW("0"c)
        If r < 2 Then Return check = r
        Return check = 11 - r
    End Function

    ''' <summary>
    ''' The place that issued the code, read from its first three digits in the RegionalCode
    ''' table as "province - city", or "" when the table has no such place.
    ''' </summary>
    Public Function NameCodeMelli(ByVal code As String) As String
        Dim prefix As String = code.Substring(0, 3)
        Using db As New QuateZaEntities
            Dim place = db.RegionalCode.Where(Function(r) r.city_id = prefix).FirstOrDefault()
            If place Is Nothing Then Return ""
            Return place.state_name & " - " & place.city_name
        End Using
    End Function

End Class
