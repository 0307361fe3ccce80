''' <summary>
''' Declares the EstelamBarname class; this file adds no members to it.
''' </summary>
Public Class EstelamBarname

End Class
