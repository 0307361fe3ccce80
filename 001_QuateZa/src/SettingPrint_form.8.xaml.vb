Imports QuateZa.Services
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Win32
Imports PersianDate
Imports System.Drawing.Printing
Imports Stimulsoft.Base.Json


Partial Public Class SettingPrint_form

    Inherits Window

End Class
