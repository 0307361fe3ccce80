Imports NobatClient
Imports System.Management
Imports System.Net.Http
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports QuateZa.Brisano_form.MojoudyMain
Imports System.Windows
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports Stimulsoft
Imports Stimulsoft.Base
Imports Stimulsoft.Base.Json.Linq
Imports System.Net.Sockets
Imports System.ServiceModel.Channels
Imports Microsoft.Web.WebView2.Wpf
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary
Imports System.Windows.Controls.DataVisualization.Charting
Imports System.Windows.Markup
Imports System.Collections.Concurrent
Imports System.Data.Entity

Partial Class Brisano_form
    Inherits Window

End Class
