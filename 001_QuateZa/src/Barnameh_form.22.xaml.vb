Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel.Configuration
Imports System.Windows.Threading
Imports QuateZa.ClassGozareshGhabz2

Imports QuateZa.barnameh
#Region "Methods"
Partial Public Class Barnameh_form
    Inherits System.Windows.Window

#Region "Input"
#End Region



End Class
#End Region
