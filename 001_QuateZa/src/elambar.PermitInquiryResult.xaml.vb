' Declares plain data holders nested inside the elambar window class. Each type has only
' auto-implemented properties, nearly all of type String, with no methods, validation or shared
' state. The types whose names end in Input carry a few identifying codes. The Return and result
' types carry many more descriptive fields, and the waybill permit return points to one nested
' goods object.
Imports System.Data.SqlClient

Partial Public Class elambar
    Inherits System.Windows.Window

    Partial Public Class permit_carriage_inquiry_result

        ''' <summary>
        ''' isSuccess is a String rather than a Boolean, so any check on it compares text. On a new
        ''' instance it is Nothing.
        ''' </summary>
        Public Property isSuccess As String
        Public Property Message As String
        Public Property CarriagePermitId As String
        Public Property DriverNationalityId As String
        Public Property DriverSmartNo As String
        Public Property VehicleSmartNo As String
        Public Property SourceId As String
        Public Property SourceName As String
        Public Property DestinationId As String
    End Class
    ''' <summary>
    ''' The class marks none of these three codes as required, so an instance can exist with any of
    ''' them left as Nothing.
    ''' </summary>
    Public Class BarpinNew_waybillPermitInput
        Public Property trCode As String
        Public Property provineCode As String
        Public Property carrierCode As String
    End Class
    Public Class BarpinNew_waybillPermitReturn
        Public Property status As String
        Public Property message As String
        Public Property trCode As String
        Public Property driverNationalId As String
        Public Property secondDriverNationalId As String
        Public Property fleetCardNo As String
        Public Property fleetPlaque As String
        Public Property loaderTypeCode As String
        ''' <summary>
        ''' weight and the following date fields are stored as text, so nothing here parses or
        ''' checks them. Any code that converts them must handle text that is malformed or Nothing.
        ''' </summary>
        Public Property weight As String
        Public Property createdOn As String
        Public Property updatedOn As String
        Public Property carrierCode As String
        Public Property loadingDate As String
        Public Property startDate As String
        Public Property endDate As String
        Public Property originCityCode As String
        Public Property destinationCityCode As String
        ''' <summary>
        ''' goods holds a reference to a separate object and stays Nothing until it is assigned.
        ''' Readers must check it before reading its type codes.
        ''' </summary>
        Public Property goods As BarpinNew_waybillPermitReturn_Goods
    End Class
    Public Class BarpinNew_waybillPermitReturn_Goods
        Public Property goodTypeCode As String
        Public Property packingTypeCode As String
    End Class
    ''' <summary>
    ''' Three identifiers, all strings, with no check on format or presence.
    ''' </summary>
    Public Class BarpinNew_wasteWaybillInput
        Public Property waybillNumber As String
        Public Property waybillSerial As String
        Public Property trackingNumber As String
    End Class
    Public Class BarpinNew_storeWaybillReturn
        Public Property trCode As String
        Public Property waybillNumber As String
        Public Property waybillSerial As String
        Public Property senderCompanyName As String
        Public Property senderPostalCode As String
        Public Property senderCompanyNationalId As String
        Public Property receiverCompanyName As String
        Public Property receiverPostalCode As String
        Public Property receiverCompanyNationalId As String
        Public Property origin As String
        Public Property destination As String
        Public Property carrierCompanyCode As String
        Public Property productCode As String
        Public Property packingTypeCode As String
        Public Property driverNationalId As String
        Public Property secondDriverNationalId As String
        Public Property smartCode As String
        Public Property trackingNumber As String
        Public Property loaderId As String
        ''' <summary>
        ''' fare and totalCost are also text, so any arithmetic on them needs an explicit conversion
        ''' first.
        ''' </summary>
        Public Property fare As String
        Public Property totalCost As String
    End Class

End Class
