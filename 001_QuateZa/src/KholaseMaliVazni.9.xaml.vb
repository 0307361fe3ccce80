Imports System.Windows.Media.Animation
Imports System.Data.Entity
Imports MhclassLib
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Forms
Imports System.Windows.Threading
Imports MD.PersianDateTime
Imports Xceed.Wpf.Toolkit.Primitives
Imports Stimulsoft.Report
Imports Stimulsoft.Base

Partial Public Class KholaseMaliVazni
    Inherits System.Windows.Window

End Class
