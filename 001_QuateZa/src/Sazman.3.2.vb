Imports System.Net.Http
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Windows
Imports System.Xml.Serialization
Imports QuateZa.SazmanService
Imports Newtonsoft.Json
Imports NobatClient.Class.NobatDehi

Partial Public Class Sazman

End Class
