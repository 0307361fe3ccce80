Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports QuateZa.Commoninfo
Imports QuateZa.Enumerations
Imports System.Data.Entity
Imports Nobat
Imports Stimulsoft.Report
Imports Xceed.Wpf.Toolkit
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.Sql
Imports MD.PersianDateTime.Standard
Imports System.Net.Mail

Partial Public Class Barnameh_list
    Inherits Window

End Class
