''' <summary>
''' Holds a byte Id and a Name, with no behaviour of its own.
''' </summary>
Public Class MabdaKindInHavale
    Public Property Id As Byte
    Public Property Name As String
End Class
