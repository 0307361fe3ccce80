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

    ' The offline print code (PassChapOffline) reads characters 3, 6 and 9 of the converted Persian
    ' year: each Persian digit becomes a four-character code, so those places must exist.
    <Fact>
    Public Sub PersianYearGivesTheCodeOfflinePrintReads()
        Dim year = PrintChap.toEnglishNumber("۱۴۰۳")
        Assert.Equal("1585158815841587", year)
        Assert.Equal("585", year.Substring(3, 1) & year.Substring(6, 1) & year.Substring(9, 1))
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
