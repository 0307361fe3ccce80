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

Partial Class Brisano_form
    Inherits System.Windows.Window

End Class
