' Declares plain data classes nested inside the elambar window, each holding only auto-implemented
' properties with no logic. Nothing here validates, converts or fills values. An unset numeric
' property reads as zero and an unset String as Nothing, so code that reads these objects must
' treat zero or Nothing as possibly meaning not supplied.
Imports System.Windows.Forms
Imports MD.PersianDateTime
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Net.Cache
Imports Newtonsoft.Json.Serialization
Imports PersianDate.Standard
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Web.Services
Imports Xceed.Wpf.Toolkit
Imports RibbonControlsLibrary

Partial Public Class elambar
    Inherits System.Windows.Window

    Partial Public Class permit_carriage_inquiry_result

        ''' <summary>
        ''' The enclosing class is Partial, so other declarations may add more members. Fee is kept
        ''' as a String, so any arithmetic on it needs a parse first.
        ''' </summary>
        Public Property DestinationName As String

        Public Property ProductId As String

        Public Property ProductName As String

        Public Property Fee As String

    End Class
    ''' <summary>
    ''' Identifiers and zip codes are Long, but VehicleSmartNo and TruckType are Integer and
    ''' DriverSmartNo is a String, so each value must fit the type declared for it.
    ''' </summary>
    Public Class dreaft_result

        Public Property CarriagePermitId As Long

        Public Property CarrierId As Long

        Public Property ProductId As Long

        Public Property SourceId As Long

        Public Property DestinationId As Long

        Public Property SourceZipCode As Long

        Public Property DestinationZipCode As Long

        Public Property DriverSmartNo As String

        Public Property VehicleSmartNo As Integer

        Public Property TruckType As Integer

        Public Property SenderNationalCode As String

        Public Property ReceiverNationalCode As String

        Public Property SecondDriverNationalityId As String

        ''' <summary>
        ''' Sign is only a stored String; no code here computes or checks it.
        ''' </summary>
        Public Property Sign As String

    End Class


    Public Class dreaft_return

        ''' <summary>
        ''' The name issuccess keeps its lowercase spelling when read by reflection, unlike
        ''' IsSuccess in issue_return, although Visual Basic source treats both spellings alike.
        ''' </summary>
        Public Property issuccess As Boolean

        Public Property ResCode As String

        Public Property Message As String

    End Class

    Public Class issue_return

        Public Property IsSuccess As Boolean

        Public Property Message As String

    End Class

    ''' <summary>
    ''' Repeats the dreaft_result fields except CarriagePermitId, and adds inquiry, tonnage,
    ''' packaging and fee fields.
    ''' </summary>
    Public Class issue_result
        Public Property CarrierId As Long
        Public Property ProductId As Long
        Public Property SourceId As Long
        Public Property DestinationId As Long
        Public Property SourceZipCode As Long
        Public Property DestinationZipCode As Long
        Public Property DriverSmartNo As String
        Public Property VehicleSmartNo As Integer
        Public Property TruckType As Integer

        Public Property SenderNationalCode As String

        Public Property ReceiverNationalCode As String

        Public Property SecondDriverNationalityId As String

        Public Property InquiryId As Long
        Public Property BarnamehCode As Long
        Public Property BarnamehSeries As String
        Public Property TrackingCode As String
        ''' <summary>
        ''' Tonnage values are Double and so can hold fractions, while TotalFee and PreFee are
        ''' whole-number Long values.
        ''' </summary>
        Public Property Tonnage As Double
        Public Property DraftTonnage As Double

        Public Property FullBasculeTonnage As Double

        Public Property EmptyBasculeTonnage As Double

        Public Property PackagingCode As Integer

        Public Property TotalFee As Long
        Public Property PreFee As Long
        Public Property SpareSmartNo As Integer
        Public Property TrafficStatus As String
        Public Property Sign As String
    End Class

End Class
