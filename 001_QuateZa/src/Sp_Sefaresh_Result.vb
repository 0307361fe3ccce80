''' <summary>
''' Carries a single Integer ID property and no other members.
''' </summary>
Public Class Sp_Sefaresh_Result
    Public Property ID As Integer
End Class
