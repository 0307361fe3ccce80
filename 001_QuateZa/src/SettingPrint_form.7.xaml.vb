Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports QuateZa.Classes

Partial Public Class SettingPrint_form
    Inherits System.Windows.Window


#Region "Variables"

#End Region


End Class
