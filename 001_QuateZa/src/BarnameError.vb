''' <summary>
''' Plain record pairing an ErrorCode with its ErrorMatn and ErrorPasokh texts.
''' </summary>
Public Class BarnameError
    Public Property ID As Integer
    Public Property ErrorCode As String
    Public Property ErrorMatn As String
    Public Property ErrorPasokh As String
    Public Property modifydate As String
End Class
