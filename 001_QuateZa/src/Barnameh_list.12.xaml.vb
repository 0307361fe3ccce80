Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports QuateZa.Commoninfo
Imports QuateZa.Enumerations
Imports System.Data.Entity
Imports Nobat
Imports Stimulsoft.Report

Partial Public Class Barnameh_list
    Inherits Window

End Class
