Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports Newtonsoft.Json
Imports System.Net.Http
Imports QuateZa.Classes
Imports System.IO.Compression
Imports Stimulsoft.Report
Imports System.Security.Cryptography
Imports Microsoft.Windows.Controls.Ribbon
Imports System.Management
Imports Arash.PersianDateControls
Imports System.Data.Entity
Imports System.Windows.Media.Animation
Imports HtmlAgilityPack
Imports Microsoft.Web.WebView2.Wpf
Imports Microsoft.Web.WebView2.Core
Imports Newtonsoft.Json.Linq

Partial Public Class MainWindow
    Inherits Window

#Region "Declaration"
    ''' <summary>
    ''' Built once with the window and kept for as long as the window lives. Every member of this
    ''' class that reads or writes through db shares this one instance, along with whatever it has
    ''' already loaded.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' These strings start as Nothing, not as empty text, until code assigns them. Any read that
    ''' can happen before that must allow for Nothing.
    ''' </summary>
    Dim datecurrent1 As String
    Dim datactivesystem As String
    Dim groupuserName As String
    Dim grouppassword As String
    Dim datecurrtenosystem As String
    Dim serialnumber As String
    Dim codesazman As String
    Dim datactivebime As String
    Dim datactivetoken As String
    Dim datactivemovadian As String
    Dim datactivemobile As String
    Dim namecompany As String
    Dim noskhefeli As String
    ''' <summary>
    ''' Unlike conObj, this connection belongs to a single window instance and is Nothing until
    ''' assigned.
    ''' </summary>
    Dim conNews As SqlConnection
    ''' <summary>
    ''' Both flags start as False, so anything that reads them before they are set sees the
    ''' not-active state.
    ''' </summary>
    Dim Isactive As Boolean
    Dim Isactivedate As Boolean
    ''' <summary>
    ''' These are public so code outside this window can set them. They are plain fields with no
    ''' change notification, so setting one does not by itself update anything on screen.
    ''' </summary>
    Public changeColorValidateDate As Boolean
    Public cheshmakzanactivedate As Boolean
    ''' <summary>
    ''' Typed as Object, so the compiler does not check what is stored here or how it is read.
    ''' </summary>
    Dim _quickSearchBoxText As Object
    ''' <summary>
    ''' Read by other windows: the print checks onlineejbari, the bill form the insurance contract
    ''' date, the sender list the user ids and the print settings _db.
    ''' </summary>
    Public Shared onlineejbari As Boolean
    Public Shared tarikhgharardadbime As String
    Public Shared Id_user, Id_user_shabake As Integer
    Public Shared _db As New QuateZaEntities
    Public Shared serviceConObj As SqlConnection
    ''' <summary>
    ''' The bill list's search filters, kept here so the next opening of the list restores them.
    ''' </summary>
    Public Shared RadifBarbari, ShomareBarnameh, nameKala, nameKalaFari, ShahrMabda, ShahrMaghsad,
        GirandeNahai, Ranande, RanandeFamily, codemelliRannade, ShomarePelak, HooshmandVasile, Sahamdar,
        TarikhAz, TarikhTa, shenasesender, shenasegirande, drivermob, tokenSingle, sendname, sendfamily,
        namebargir As String
    Dim myDbEntities As New QuateZaEntities
    ''' <summary>
    ''' Filled by ReciveDBOnline from the local database and the central server.
    ''' </summary>
    Dim GlobalSazmanCodeStr, thisDBversion, IpDBServer, DbName, activedate As String
    Dim bargirModifyDate, citiesModifydate, insuranceCompanyModifyDate, kalaModifyDate,
        numberingCitiesModifyDate, OstanModifyDate, PackageModifyDate, vasileNameModifyDate,
        barnameErrorModifyDate As String
    ''' <summary>
    ''' Read by the start's version labels; they stay False.
    ''' </summary>
    Dim IsServerDisconnected, IsNoskheKamel As Boolean
#End Region

End Class
