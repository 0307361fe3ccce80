Imports System.Windows
Imports System.Data.OleDb
Imports Stimulsoft.Report
Imports Newtonsoft.Json.Linq
Imports System.Drawing.Printing
Imports Stimulsoft.Report.Print
Imports Stimulsoft.Base
Imports System.Windows.Controls.Primitives
Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports Stimulsoft.Report.Dictionary
Imports Newtonsoft.Json
Imports System.Management
Imports System.Security.Cryptography
Imports MD.PersianDateTime

Partial Public Class KholaseMali
    Inherits System.Windows.Window

End Class
