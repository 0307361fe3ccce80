Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports QuateZa.Classes
Imports QuateZa.Services
Imports System.Windows
Imports System.Windows.Controls
Imports PersianDate
Imports System.Drawing.Printing
Imports Stimulsoft.Base.Json
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Management
Imports System.Printing
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports Stimulsoft.Base.Imaging
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Engine

Partial Public Class SettingPrint_form
    Inherits System.Windows.Window


#Region "Variables"

#End Region


End Class
