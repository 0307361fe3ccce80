Imports QuateZa
Imports Xunit

Public Class BarnamehNumberTests
    ' The automatic bill number: one past the highest stored number of the book, its first number
    ' when none is stored, and no number once the book's last number is used.
    <Fact>
    Public Sub NextNumberStaysWithinTheBook()
        Assert.Equal("100", BarnamehShomare.Badi("100", "102", {"7", "x"}))
        Assert.Equal("102", BarnamehShomare.Badi("100", "102", {"100", " 101 "}))
        Assert.Equal("", BarnamehShomare.Badi("100", "102", {"101", "102"}))
    End Sub
End Class
