Imports QuateZa
Imports Xunit

' The print routines themselves open QuateZaEntities or WPF types, so only the conversions they hand
' their values through are run here.
Public Class PrintTests
    ' Plates on the bill prints: the digit groups go to the report in Persian digits, letters stay.
    <Fact>
    Public Sub PlateDigitsBecomePersian()
        Assert.Equal("۱۲ب۳۴۵", PrintChap.toPersianNumber("12ب345"))
    End Sub

    ' The steel transfer print (ZobPrint) writes today's Persian date into its barcode line through
    ' toEnglishNumber: each Persian digit becomes its four-character code, other characters stay.
    <Fact>
    Public Sub PersianDateDigitsBecomeTheirCodesInTheBarcodeLine()
        Assert.Equal("1585158815841587/1584", PrintChap.toEnglishNumber("۱۴۰۳/۰"))
    End Sub

    ' The steel loading slip prints the permit's stored date (yyyyMMdd) with slashes; other lengths
    ' are printed as stored.
    <Fact>
    Public Sub PermitDateIsSplitOnlyWhenEightCharacters()
        Assert.Equal("1402/03/15", PrintChap.tarikhSplit("14020315"))
        Assert.Equal("1402/3/15", PrintChap.tarikhSplit("1402/3/15"))
    End Sub

    ' Despite its name, MiladiToShamsi reads a Persian date and gives the Gregorian one.
    <Fact>
    Public Sub PersianNewYearGivesItsGregorianDate()
        Assert.Equal("2023/03/21", PrintChap.MiladiToShamsi("1402", "01", "01"))
    End Sub
End Class
