Imports System.Management
Imports System.Net.Sockets
Imports System.ServiceModel.Channels
Imports System.Windows.Threading
Imports Microsoft.Web.WebView2.Wpf
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Markup
Imports System.Windows
Imports System.Windows.Controls
Imports System.Collections.Concurrent
Imports System.Data.Entity


Partial Public Class Brisano_form
    Inherits System.Windows.Window

End Class
