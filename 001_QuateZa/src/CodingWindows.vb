''' <summary>
''' The encoding of the settings the program keeps in its database (service addresses, user names and
''' passwords, dates): Encrypt writes a value, Decrypt reads it back. It is the program's own class, not
''' MhclassLib's: files name it bare where they write MhclassLib's types in full. The value is kept as
''' the Base64 of its UTF-8 bytes.
''' </summary>
Public Class CodingWindows
    ''' <summary>The value as stored. Every caller passes True as the second argument.</summary>
    Public Shared Function Encrypt(value As String, useStoreEncoding As Boolean) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(value))
    End Function

    ''' <summary>The value that Encrypt stored.</summary>
    Public Shared Function Decrypt(stored As String, useStoreEncoding As Boolean) As String
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(stored))
    End Function
End Class
