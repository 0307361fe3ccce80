''' <summary>
''' Declares no members, so this window has no code-behind logic.
''' </summary>
Public Class EstelamNavgan

End Class
