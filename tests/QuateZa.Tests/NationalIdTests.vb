Imports QuateZa
Imports Xunit

Public Class NationalIdTests
    ' EstelamCode checks a person's national code offline with CodeMelli before it names its place.
    <Fact>
    Public Sub NationalCodeIsCheckedByItsLastDigit()
        Dim check As New CodeMelli
        Assert.True(check.CheckCodeMelli("0084575948"))
        Assert.False(check.CheckCodeMelli("0084575947"))
    End Sub

    ' A weighted sum of remainder 0 or 1 takes the remainder itself as the check digit, not 11 less it.
    <Fact>
    Public Sub NationalCodeWithSmallRemainderTakesItAsCheckDigit()
        Assert.True(New CodeMelli().CheckCodeMelli("1234567891"))
    End Sub

    <Fact>
    Public Sub NationalCodeMustBeTenDigits()
        Dim check As New CodeMelli
        Assert.False(check.CheckCodeMelli("008457594"))
        Assert.False(check.CheckCodeMelli("00845759a8"))
        Assert.False(check.CheckCodeMelli(Nothing))
    End Sub

    ' EstelamCode checks a company's national ID offline with ShenaseMelli.
    <Fact>
    Public Sub CompanyIdIsCheckedByItsLastDigit()
        Dim check As New ShenaseMelli
        Assert.True(check.CheckShenaseMelli("10861800002"))
        Assert.False(check.CheckShenaseMelli("10861800003"))
        Assert.False(check.CheckShenaseMelli("1086180000"))
    End Sub

    ' A remainder of 10 is written as the check digit 0.
    <Fact>
    Public Sub CompanyIdWithRemainderTenEndsInZero()
        Assert.True(New ShenaseMelli().CheckShenaseMelli("10861800060"))
    End Sub
End Class
