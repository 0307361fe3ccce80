Imports System.Data.Entity
Imports System.Windows
Imports MD.PersianDateTime

''' <summary>
''' Declares this window type; no members are added to Window here.
''' </summary>
Public Class EstelamNavgan10Day
    Inherits Window
End Class
