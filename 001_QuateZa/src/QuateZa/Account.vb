' Plain data holder for an account's ID, login credentials, name, family and byte-sized user type.
Namespace Global.QuateZa
Public Class Account

    Public Property ID As Integer
    Public Property UserName As String
    Public Property PassWord As String

    Public Property Name As String

    Public Property Family As String

    Public Property UserType As Byte

End Class
End Namespace
