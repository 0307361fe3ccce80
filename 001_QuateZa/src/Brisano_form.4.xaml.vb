Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports QuateZa.MySharedFunctions
Imports QuateZa.Ghar_moshtarakin
Imports System.Windows.Markup

Partial Public Class Brisano_form
    Inherits Window
    Implements IComponentConnector

End Class
