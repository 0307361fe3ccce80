' Holds plain data shapes nested inside the elambar window class. preissue_result gathers carrier,
' route, driver, vehicle, tonnage and fee values in one object. return_naver pairs a Status and
' Response text with a return_naver_response2 holding allocation, turn, terminal, driver and
' vehicle details. None of these types has behaviour of its own, and every member is a public
' read-write auto-property, so callers fill and read them directly.
Partial Public Class elambar
    Inherits System.Windows.Window

    Public Class preissue_result
        Public Property CarrierId As Long
        Public Property ProductId As Long
        Public Property SourceId As Long
        Public Property DestinationId As Long
        Public Property SourceZipCode As Long
        Public Property DestinationZipCode As Long
        Public Property DriverSmartNo As String
        ''' <summary>
        ''' This is an Integer, whereas return_naver_response2 keeps VehicleSmartNumber as a String,
        ''' so moving a value between them needs a conversion.
        ''' </summary>
        Public Property VehicleSmartNo As Integer
        Public Property TruckType As Integer
        Public Property SenderNationalCode As String
        Public Property ReceiverNationalCode As String
        Public Property SecondDriverNationalityId As String
        Public Property InquiryId As Long
        Public Property BarnamehCode As Long
        Public Property BarnamehSeries As String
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


    Public Class return_naver
        Public Property Status As Integer
        Public Property Response As String
        ''' <summary>
        ''' This stays Nothing until it is assigned, so readers should check it before using its
        ''' fields.
        ''' </summary>
        Public Property Response2 As return_naver_response2
    End Class

    Partial Public Class return_naver_response2
        Public Property AllocationID As String
        Public Property AllocationTime As String
        Public Property AllocationDate As String
        Public Property TurnID As String
        Public Property SalonID As String
        Public Property SalonName As String
        Public Property TerminalID As String
        Public Property TerminalName As String
        Public Property DriverSmartNumber As String
        Public Property DriverMelliCode As String
        Public Property DriverMobile As String
        Public Property DriverFName As String
        Public Property DriverLName As String
        Public Property CarTag As String
        Public Property CarTagSeries As String
        Public Property VehicleSmartNumber As String
    End Class
End Class
