''' <summary>
''' Declares the public class Sazman; this declaration adds no members.
''' </summary>
Public Class Sazman

End Class
