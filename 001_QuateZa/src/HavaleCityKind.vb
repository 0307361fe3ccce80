''' <summary>
''' An empty class with no members and no behaviour of its own.
''' </summary>
Public Class HavaleCityKind
End Class
