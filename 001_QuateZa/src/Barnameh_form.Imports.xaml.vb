Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel.Configuration
Imports System.Windows.Threading
Imports QuateZa.ClassGozareshGhabz2

Imports QuateZa.barnameh
Imports System.Data.Entity
Imports System.Runtime.InteropServices.WindowsRuntime
Imports System.Security.Cryptography
Imports System.Windows.Controls
Imports Microsoft.Web.WebView2.Wpf
Imports Stimulsoft.Report
Imports Xceed.Wpf.Toolkit
Imports Color = System.Windows.Media.Color
Imports Image = System.Windows.Controls.Image
Imports MessageBox = System.Windows.MessageBox
#Region "Methods"
Partial Public Class Barnameh_form
    Inherits System.Windows.Window

#Region "Input"
#End Region



End Class
#End Region
