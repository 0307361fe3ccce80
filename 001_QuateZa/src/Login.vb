''' <summary>Login_form's check of a user name and password against the Account rows.</summary>
Public Module Login
    ''' <summary>
    ''' True when an account has this user name and its password, read back as Account_form reads
    ''' it, is the typed one.
    ''' </summary>
    Public Function IsUser(accounts As IEnumerable(Of Account), username As String, password As String) As Boolean
        Return accounts.Any(Function(a) a.UserName = username AndAlso CodingWindows.Decrypt(a.PassWord, True) = password)
    End Function
End Module
