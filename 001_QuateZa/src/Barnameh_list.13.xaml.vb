Imports Stimulsoft.Report
Imports Xceed.Wpf.Toolkit
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.Sql
Imports MD.PersianDateTime.Standard
Imports System.Net.Mail


Partial Public Class Barnameh_list
    Inherits System.Windows.Window

End Class
