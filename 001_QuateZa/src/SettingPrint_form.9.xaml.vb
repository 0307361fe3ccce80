Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Management
Imports System.Drawing.Printing
Imports System.Printing
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports Stimulsoft.Base.Imaging
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Engine


Partial Public Class SettingPrint_form
    Inherits System.Windows.Window

End Class
