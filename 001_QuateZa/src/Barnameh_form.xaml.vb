Imports System.Data.SqlClient
Imports System.Data.EntityClient
Imports System.IO.File
Imports Stimulsoft.Report
Imports System.Net.WebSockets
Imports System.Web.Script.Serialization
Imports QuateZa.SendSMS2
Imports System.Data

Imports Drawing = System.Drawing
Imports Newtonsoft.Json
Imports System.ServiceModel
Imports System.ServiceModel.Description

Imports System.Net.Http
Imports System.IO.Compression.ZipFile
Imports Stimulsoft.Base


Imports System.Web

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.UI.WebControls
Imports Xceed.Wpf.Toolkit
Imports PersianDate
Imports NobatClient

Imports MD.PersianDateTime
Imports Microsoft.Win32
Imports System.Windows.Media
Imports nPKTB

Imports JntNum2Text
Imports System.Web.UI.WebControls.Table

Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Imports System.Drawing.Color
Imports System.Windows.Controls.ToolTip
Imports System.Windows

Imports EntityState = System.Data.Entity.EntityState
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Partial Public Class Barnameh_form
    Inherits Window
    ''' <summary>
    ''' Typed Object, so the compiler checks nothing about what these hold. Any member access is
    ''' resolved only at run time or needs a cast, and a result of the wrong shape fails there
    ''' rather than at build time.
    ''' </summary>
    Dim queryResult1 As Object
    Dim queryResult2 As Object
    Dim queryResult3 As Object

    ''' <summary>
    ''' Booleans start False, so each flag has a defined value even before any handler runs.
    ''' </summary>
    Dim flag1 As Boolean
    Dim textValue1 As String
    Dim textValue2 As String
    Dim textValue3 As String
    Dim textValue4 As String
    Dim textValue5 As String
    Dim textValue6 As String
    Dim textValue7 As String
    Dim textValue8 As String
    Dim textValue9 As String
    Dim textValue10 As String
    Dim textValue11 As String
    Dim textValue12 As String
    Dim textValue13 As String
    Dim textValue14 As String
    Dim textValue15 As String

    ''' <summary>
    ''' Public fields can be set by any code that holds a reference to the form. Each starts as
    ''' Nothing until assigned.
    ''' </summary>
    Public mee As String
    Dim flag2 As Boolean

    Dim flag3 As Boolean

    Dim textValue16 As String
    Dim textValue17 As String
    Dim textValue18 As String

    ''''' khodroha

    Dim vehicleData1 As Object
    ''' <summary>
    ''' Like the query results above, the vehicle fields are Object, so what they contain is
    ''' checked only when a member is used at run time.
    ''' </summary>
    Dim vehicleData2 As Object
    Dim vehicleData3 As Object
    Dim vehicleData4 As Object

    ''''' khodroha


    '''' gerande

    Dim receiverData1 As Object
    ''' <summary>
    ''' The receiver fields are also Object, so their contents are checked only at run time.
    ''' </summary>
    Dim receiverData2 As Object
    Dim receiverData3 As Object
    Dim receiverData4 As Object

    '''' gerande

    ''''' kalaha

    Dim goodsData1 As Object
    ''' <summary>
    ''' The goods fields are also Object, so their contents are checked only at run time.
    ''' </summary>
    Dim goodsData2 As Object
    Dim goodsData3 As Object
    Dim goodsData4 As Object

    ''''' kalaha


    Dim textValue19 As String

    Dim flag4 As Boolean

    ''' <summary>
    ''' Starts at 0. Integer tops out at 2,147,483,647, and under VB's default overflow
    ''' checking, adding one past that throws OverflowException instead of wrapping.
    ''' </summary>
    Dim counterValue As Integer

    Dim textValue20 As String

    ''''''update barname
    Public Shared txtinput_driver1_codemelli_update_value As Int64
    ''' <summary>
    ''' These three are Shared, so one value serves the whole application: every open
    ''' Barnameh_form reads and overwrites the same slot, and a value outlives the form that set
    ''' it until something resets it. The two numeric ones are Int64 because a value above
    ''' Integer's 2,147,483,647, such as 4,000,000,000, would overflow Int32. As numbers they
    ''' drop leading zeros, so "0012345678" is held as 12,345,678 and must be padded back
    ''' wherever the original width matters.
    ''' </summary>
    Public Shared txtinput_driver2_codemelli_update_value As Int64
    Public Shared txtinput_navgan_hooshmand_update_value As String
    ''''end update barname

    Friend WithEvents busyIndicator As Xceed.Wpf.Toolkit.BusyIndicator
    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events with Handles. Assigning a
    ''' different control to one of these fields moves those handlers to the new control and
    ''' detaches them from the old one.
    ''' </summary>
    Friend WithEvents txtloading As System.Windows.Controls.TextBlock
    Friend WithEvents btnAbort As System.Windows.Controls.Button
    Friend WithEvents txtTarikhSodoor As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtsaat As System.Windows.Controls.TextBox
    Friend WithEvents txtShomareBarnameh As System.Windows.Controls.TextBox
    Friend WithEvents btnNoNumber As System.Windows.Controls.Button
    Friend WithEvents txtSerialBarnamehR As System.Windows.Controls.TextBox
    Friend WithEvents txtSerialBarnamehL As System.Windows.Controls.TextBox
    Friend WithEvents lblelambar As System.Windows.Controls.Label
    Friend WithEvents txtelambar_sh As System.Windows.Controls.TextBox
    Friend WithEvents btnchooseelambar As System.Windows.Controls.Button
    Friend WithEvents txtSooratHesabBedehiHavale As System.Windows.Controls.TextBox
    Friend WithEvents txtTarikhSafarStart As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtSaatSafarStart As System.Windows.Controls.TextBox
    Friend WithEvents txtTarikhTahvil As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtSaatSafarEnd As System.Windows.Controls.TextBox
    Friend WithEvents txtinput_navgan_hooshmand As System.Windows.Controls.TextBox
    Friend WithEvents btnAddNavgan As System.Windows.Controls.Button
    Friend WithEvents btnSearchNavgan As System.Windows.Controls.Button
    Friend WithEvents btnEstelam_navgan_Day As System.Windows.Controls.Button
    Friend WithEvents txtHooshmandVasile As System.Windows.Controls.TextBox
    Friend WithEvents txtNameVasileKarkhane As System.Windows.Controls.TextBox
    Friend WithEvents txtSerialVaslie As System.Windows.Controls.TextBox
    Friend WithEvents txtPelakVasile As System.Windows.Controls.TextBox
    Friend WithEvents txtCityPelakVasile As System.Windows.Controls.TextBox
    Friend WithEvents lblcodesazmanibargir As System.Windows.Controls.Label
    Friend WithEvents txtSerialBargir As System.Windows.Controls.TextBox
    Friend WithEvents txtPelakBargir As System.Windows.Controls.TextBox
    Friend WithEvents txtCityPelakBargir As System.Windows.Controls.TextBox
    Friend WithEvents txtBimeSales As System.Windows.Controls.TextBox
    Friend WithEvents txtTarikhBimeNameh As Microsoft.Windows.Controls.DatePicker
    Friend WithEvents txtYadaHooshmand As System.Windows.Controls.TextBox
    Friend WithEvents txtYadakSerial As System.Windows.Controls.TextBox
    Friend WithEvents txtYadakPelak As System.Windows.Controls.TextBox
    Friend WithEvents txtYadakMahalShomaregozari As System.Windows.Controls.TextBox
    Friend WithEvents btnRemoveNavgan As System.Windows.Controls.Button
    Friend WithEvents lblmakhsoossherkat As System.Windows.Controls.Label
    Friend WithEvents txtinput_driver1_codemelli As System.Windows.Controls.TextBox
    Friend WithEvents btnAddDriver1 As System.Windows.Controls.Button
    Friend WithEvents btnSearchDriver1 As System.Windows.Controls.Button
    Friend WithEvents btnEstelam_Driver1_Day As System.Windows.Controls.Button
    Friend WithEvents btnListBedehiDriver1 As System.Windows.Controls.Button
    Friend WithEvents txtNameDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtFamilyDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtHooshmandDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtShGavahinameDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtCityGavahinameDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtNameCityDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtTelSabetDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtMobileDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtCodeMelliDriver1 As System.Windows.Controls.TextBox
    Friend WithEvents txtdriverbank1 As System.Windows.Controls.TextBox
    Friend WithEvents txtdrivershaba1 As System.Windows.Controls.TextBox
    Friend WithEvents btnRemoveDriver1 As System.Windows.Controls.Button
    Friend WithEvents txtinput_driver2_codemelli As System.Windows.Controls.TextBox
    Friend WithEvents btnAddDriver2 As System.Windows.Controls.Button
    Friend WithEvents btnSearchDriver2 As System.Windows.Controls.Button
    Friend WithEvents btnEstelam_Driver2_Day As System.Windows.Controls.Button
    Friend WithEvents btnListBedehiDriver2 As System.Windows.Controls.Button
    Friend WithEvents txtNameDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtFamilyDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtHooshmandDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtShGavahinameDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtCityGavahinameDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtNameCityDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtTelSabetDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtMobileDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtCodeMelliDriver2 As System.Windows.Controls.TextBox
    Friend WithEvents txtdriverbank2 As System.Windows.Controls.TextBox
    Friend WithEvents txtdrivershaba2 As System.Windows.Controls.TextBox
    Friend WithEvents btnRemoveDriver2 As System.Windows.Controls.Button
    Friend WithEvents btnAddSend As System.Windows.Controls.Button
    Friend WithEvents btnEstelamPosti As System.Windows.Controls.Button
    Friend WithEvents btnEstelamMelli As System.Windows.Controls.Button
    Friend WithEvents txtNameSend As System.Windows.Controls.TextBox
    Friend WithEvents txtFamilySend As System.Windows.Controls.TextBox
    Friend WithEvents txtTelSend As System.Windows.Controls.TextBox
    Friend WithEvents txtMobileSend As System.Windows.Controls.TextBox
    Friend WithEvents txtCitySendCode As System.Windows.Controls.TextBox
    Friend WithEvents txtCityfari As System.Windows.Controls.TextBox
    Friend WithEvents txtAddressSend As System.Windows.Controls.TextBox
    Friend WithEvents txtCodePostiSend As System.Windows.Controls.TextBox
    Friend WithEvents txtCodeAnbarSend As System.Windows.Controls.TextBox
    Friend WithEvents txtNameSazmanSend As System.Windows.Controls.TextBox
    Friend WithEvents txtFamilySazmanSend As System.Windows.Controls.TextBox
    Friend WithEvents txtAdressSazmanSend As System.Windows.Controls.TextBox
    Friend WithEvents btnRemoveSend As System.Windows.Controls.Button
    Friend WithEvents txtKootajNumber As System.Windows.Controls.TextBox
    Friend WithEvents txtShenaseAnbarNaft As System.Windows.Controls.TextBox
    ''' <summary>
    ''' This is the built-in WPF DatePicker, while the other date fields use the WPF Toolkit
    ''' DatePicker from Microsoft.Windows.Controls. The two types are unrelated, so a helper
    ''' typed for one will not accept the other, and their properties and events have to be
    ''' handled separately.
    ''' </summary>
    Friend WithEvents txtKootajTarikh As System.Windows.Controls.DatePicker
    Friend WithEvents txtCodeGomrok As System.Windows.Controls.TextBox
    Friend WithEvents ch_roobari1 As System.Windows.Controls.RadioButton
    Friend WithEvents ch_roobari2 As System.Windows.Controls.RadioButton
    Friend WithEvents ch_roobari3 As System.Windows.Controls.RadioButton
    Friend WithEvents txtCodeRahgiriBarnamehAsli As System.Windows.Controls.TextBox
    Friend WithEvents btnDarjKala As System.Windows.Controls.Button
    Friend WithEvents btnUpdateKala As System.Windows.Controls.Button
    Friend WithEvents btnRemoveKala As System.Windows.Controls.Button
    Friend WithEvents Gridkala As System.Windows.Controls.DataGrid
    ''' <summary>
    ''' These four summary fields are Labels, so their value lives in Content, which is an
    ''' Object, not in a Text string. Reading one back as a number needs a conversion from
    ''' whatever was put there, and fails at run time if that is not numeric text.
    ''' </summary>
    Friend WithEvents lblKolVazn As System.Windows.Controls.Label
    Friend WithEvents lblKolArzesh As System.Windows.Controls.Label
    Friend WithEvents lblKolBime As System.Windows.Controls.Label
    Friend WithEvents lblKolRecord As System.Windows.Controls.Label
    Friend WithEvents btnDarjGirande As System.Windows.Controls.Button
    Friend WithEvents btnUpdategirande As System.Windows.Controls.Button
    Friend WithEvents btnRemoveGirande As System.Windows.Controls.Button
    Friend WithEvents btnEstelamPosti1 As System.Windows.Controls.Button
    Friend WithEvents btnEstelamMelli1 As System.Windows.Controls.Button
    Friend WithEvents GridGirande As System.Windows.Controls.DataGrid
    Friend WithEvents lblGirandeNahai As System.Windows.Controls.Label
    Friend WithEvents btnDarjKalaKhordr As System.Windows.Controls.Button
    Friend WithEvents btnUpdateKalaKhorde As System.Windows.Controls.Button
    Friend WithEvents btnRemoveKalaKhorde As System.Windows.Controls.Button
    Friend WithEvents btnDarjGirandeBarnameh As System.Windows.Controls.Button
    Friend WithEvents btnTahvilGirandeDefault As System.Windows.Controls.Button
    Friend WithEvents btnestelamcodemellishaskhstahvilgirande As System.Windows.Controls.Button
    Friend WithEvents btndarjgirandebarnameh2 As System.Windows.Controls.Button
    Friend WithEvents btndarjferestandebarnameh As System.Windows.Controls.Button
    Friend WithEvents btndarjazsayerbarnameh As System.Windows.Controls.Button
    Friend WithEvents btnPardakhtkonandeDefault As System.Windows.Controls.Button
    ''' <summary>
    ''' This name, and the two similar button names below it, contain a non-Latin letter. The
    ''' XAML x:Name and any Handles clause must match it character for character, or the field
    ''' and the control are not tied together.
    ''' </summary>
    Friend WithEvents btdncodemellishakhshaghighipardakhtkonandeیvilgirande As System.Windows.Controls.Button
    Friend WithEvents txtMablaghHazineEzafiDriver As System.Windows.Controls.TextBox
    Friend WithEvents txtTozihBarnameh As System.Windows.Controls.TextBox
    Friend WithEvents btnTozihatBarnameh As System.Windows.Controls.Button
    Friend WithEvents txtshomaresanad As System.Windows.Controls.TextBox
    Friend WithEvents txtcodenosanad As System.Windows.Controls.TextBox
    Friend WithEvents btnsanadmalekiat As System.Windows.Controls.Button
    Friend WithEvents btnCodeYekBarMasrafDriver As System.Windows.Controls.Button
    Friend WithEvents txtCodeYekBarMasrafDriver As System.Windows.Controls.TextBox
    Friend WithEvents btnflean1111 As System.Windows.Controls.Button
    Friend WithEvents btnCodeYekBarMasrafNavgan As System.Windows.Controls.Button
    Friend WithEvents txtCodeYekBarMasrafNavgan As System.Windows.Controls.TextBox
    Friend WithEvents txtNameSahamdarBarnameh As System.Windows.Controls.TextBox
    Friend WithEvents btnNameSahamdarBarnameh As System.Windows.Controls.Button
    Friend WithEvents btnSahamdarRemove As System.Windows.Controls.Button
    Friend WithEvents txtCodeRahgiriBime As System.Windows.Controls.TextBox
    Friend WithEvents Ch_EbtalSystem As System.Windows.Controls.CheckBox
    Friend WithEvents Ch_EbtalSazman As System.Windows.Controls.CheckBox
    Friend WithEvents btnDaryaftRahgiri As System.Windows.Controls.Button
    Friend WithEvents txtCodeRahgiriHavale As System.Windows.Controls.TextBox
    Friend WithEvents BtnEbtal As System.Windows.Controls.Button
    Friend WithEvents btnVaziatJari As System.Windows.Controls.Button
    Friend WithEvents btnbijak As System.Windows.Controls.Button
    Friend WithEvents btn_otpcode As System.Windows.Controls.Button
    Friend WithEvents txtotpcode As System.Windows.Controls.TextBox
    Friend WithEvents btnSavePrint As System.Windows.Controls.Button
    Friend WithEvents btnrahgiri_sazman As System.Windows.Controls.Button
    Friend WithEvents btnSaveTemporary As System.Windows.Controls.Button
    Friend WithEvents btnClose As System.Windows.Controls.Button
    Friend WithEvents txtSHIPPINGREQUESTID As System.Windows.Controls.TextBox
    Friend WithEvents txtCodeRahgiriBarnameh As System.Windows.Controls.TextBox

End Class
