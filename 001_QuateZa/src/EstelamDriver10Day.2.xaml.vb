''' <summary>
''' Declares the EstelamDriver10Day class; this file adds no members to it.
''' </summary>
Public Class EstelamDriver10Day

End Class
