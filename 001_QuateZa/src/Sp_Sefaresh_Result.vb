Public Class Sp_Sefaresh_Result
End Class
