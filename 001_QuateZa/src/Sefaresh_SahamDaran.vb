''' <summary>
''' Declares no members, so its instances carry no data.
''' </summary>
Public Class Sefaresh_SahamDaran
End Class
