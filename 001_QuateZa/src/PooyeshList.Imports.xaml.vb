Imports Newtonsoft.Json

Imports QuateZa.pooyeshlist
Imports System.Net.Http
Imports System.Net.Mail
Imports QuateZa.Warningmsg
Imports System.Windows.Media.Animation
Imports System.Timers
Imports QuateZa.UserControls
Imports QuateZa.ReportControler
Imports QuateZa.ReportControler.ReportControler
Imports System.Drawing.Printing
Imports System.Windows.Xps
Imports System.Printing
Imports System.Data.SqlClient
Imports Newtonsoft
Imports QuateZa.mycontrols
Imports System.Data.Entity.Validation

Partial Public Class PooyeshList
    Inherits System.Windows.Window

End Class
