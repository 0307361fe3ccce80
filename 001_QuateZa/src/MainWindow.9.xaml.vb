#Region "Imports"

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading

Imports Arash.PersianDateControls
Imports QuateZa.Classes
Imports QuateZa.DataLayer
Imports QuateZa.DataLayer.Repositories
Imports Microsoft.Win32
Imports Newtonsoft.Json

#End Region

Partial Public Class MainWindow
    Inherits Window


#Region "Properties"


#End Region
End Class
