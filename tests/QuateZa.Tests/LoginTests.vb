Imports QuateZa
Imports Xunit

Public Class LoginTests
    ' Login_form lets a user in only when an account has the typed name and its stored password,
    ' read back through CodingWindows, is the typed one.
    <Fact>
    Public Sub UserIsLetInOnlyWithTheStoredPassword()
        Dim accounts = {New Account With {.UserName = "ali", .PassWord = CodingWindows.Encrypt("۱۲۳abc", True)}}
        Assert.True(Login.IsUser(accounts, "ali", "۱۲۳abc"))
        Assert.False(Login.IsUser(accounts, "ali", "123abc"))
        Assert.False(Login.IsUser(accounts, "reza", "۱۲۳abc"))
    End Sub
End Class
