' Wraps a remote service contract in a WCF client so the rest of the program can call each
' operation as an ordinary method, in a blocking form and in a Task-returning form. Every
' operation passes its arguments unchanged to the channel that ClientBase builds from the chosen
' constructor's endpoint. It returns whatever the reply deserializes to, so no checks, retries or
' conversions happen here, and faults, timeouts and communication errors reach the caller as
' thrown. The only shared state is the Shared Last field, which only the binding-and-address
' constructor fills in, so code that reaches the current client through it must build clients that
' way.
Imports System.ServiceModel


Namespace SazmanService
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these forwarding members, so to inspect a
    ''' call, break in the caller or on the returned value instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class TRNServiceClient
        Inherits System.ServiceModel.ClientBase(Of QuateZa.SazmanService.ITRNService)
        Implements QuateZa.SazmanService.ITRNService
        
        ''' <summary>
        ''' Takes endpoint and binding from the application configuration for this contract, so a
        ''' missing or ambiguous configuration entry fails here rather than at the first call; like
        ''' the other configuration-based constructors, it leaves Last untouched.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configuration entry by name, and both the address and the binding come from
        ''' that entry.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named entry's binding but replaces its address with the given string, which
        ''' must parse as an absolute URI or construction fails.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but takes a prebuilt EndpointAddress, so any identity or
        ''' headers set on it travel with the address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The client made last, which Sazman.Abort drops.
        ''' </summary>
        Friend Shared Last As TRNServiceClient
        
        ''' <summary>
        ''' The only constructor that records itself in Last, and it does so after the base
        ''' constructor returns, so a failed construction leaves the previous value in place. Each
        ''' client built this way replaces the earlier one in Last; because the field is Shared,
        ''' clients created from any window or thread overwrite each other, and a client made
        ''' through another constructor never appears there.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
            Last = Me
        End Sub
        
        ''' <summary>
        ''' Blocks the calling thread until the reply arrives or the binding's send timeout expires,
        ''' so a call from a window's event handler freezes that window for as long. The first use
        ''' of Channel opens the client if it is not already open.
        ''' </summary>
        Public Function InsertBillOfLading(ByVal BillOfLading As QuateZa.SazmanService.BillOfLading) As QuateZa.SazmanService.InquiryResponse Implements QuateZa.SazmanService.ITRNService.InsertBillOfLading
            Return MyBase.Channel.InsertBillOfLading(BillOfLading)
        End Function
        
        ''' <summary>
        ''' The Task comes straight from the channel, so a fault or timeout does not throw here but
        ''' surfaces when the Task is awaited or its Result is read.
        ''' </summary>
        Public Function InsertBillOfLadingAsync(ByVal BillOfLading As QuateZa.SazmanService.BillOfLading) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.InquiryResponse) Implements QuateZa.SazmanService.ITRNService.InsertBillOfLadingAsync
            Return MyBase.Channel.InsertBillOfLadingAsync(BillOfLading)
        End Function
        
        ''' <summary>
        ''' All four values are sent exactly as given, with no trimming or validation here, and the
        ''' Boolean is the service's answer rather than a local check.
        ''' </summary>
        Public Function RegisterBillOfLadingFormAsDamaged(ByVal serial As String, ByVal number As Long, ByVal DamageDescription As String, ByVal OTPCode As String) As Boolean Implements QuateZa.SazmanService.ITRNService.RegisterBillOfLadingFormAsDamaged
            Return MyBase.Channel.RegisterBillOfLadingFormAsDamaged(serial, number, DamageDescription, OTPCode)
        End Function
        
        Public Function RegisterBillOfLadingFormAsDamagedAsync(ByVal serial As String, ByVal number As Long, ByVal DamageDescription As String, ByVal OTPCode As String) As System.Threading.Tasks.Task(Of Boolean) Implements QuateZa.SazmanService.ITRNService.RegisterBillOfLadingFormAsDamagedAsync
            Return MyBase.Channel.RegisterBillOfLadingFormAsDamagedAsync(serial, number, DamageDescription, OTPCode)
        End Function
        
        ''' <summary>
        ''' The serial and number pair is the key used by this and the other bill-of-lading lookups;
        ''' number is a Long here, whereas Inquiry_BarnamehTraceCode takes an Integer.
        ''' </summary>
        Public Function LoadBillOfLadingByNumber(ByVal serial As String, ByVal number As Long) As QuateZa.SazmanService.BillOfLadingFullInfo Implements QuateZa.SazmanService.ITRNService.LoadBillOfLadingByNumber
            Return MyBase.Channel.LoadBillOfLadingByNumber(serial, number)
        End Function
        
        Public Function LoadBillOfLadingByNumberAsync(ByVal serial As String, ByVal number As Long) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.BillOfLadingFullInfo) Implements QuateZa.SazmanService.ITRNService.LoadBillOfLadingByNumberAsync
            Return MyBase.Channel.LoadBillOfLadingByNumberAsync(serial, number)
        End Function
        
        ''' <summary>
        ''' Returns the same DriverInfo type as GetDriverByNational_ID; the two differ only in which
        ''' remote operation receives the code string.
        ''' </summary>
        Public Function GetDriverBySmartCardNo(ByVal code As String) As QuateZa.SazmanService.DriverInfo Implements QuateZa.SazmanService.ITRNService.GetDriverBySmartCardNo
            Return MyBase.Channel.GetDriverBySmartCardNo(code)
        End Function
        
        Public Function GetDriverBySmartCardNoAsync(ByVal code As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.DriverInfo) Implements QuateZa.SazmanService.ITRNService.GetDriverBySmartCardNoAsync
            Return MyBase.Channel.GetDriverBySmartCardNoAsync(code)
        End Function
        
        Public Function GetDriverByNational_ID(ByVal code As String) As QuateZa.SazmanService.DriverInfo Implements QuateZa.SazmanService.ITRNService.GetDriverByNational_ID
            Return MyBase.Channel.GetDriverByNational_ID(code)
        End Function
        
        Public Function GetDriverByNational_IDAsync(ByVal code As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.DriverInfo) Implements QuateZa.SazmanService.ITRNService.GetDriverByNational_IDAsync
            Return MyBase.Channel.GetDriverByNational_IDAsync(code)
        End Function
        
        ''' <summary>
        ''' Returns the short FreighterInfo; GetFreighterBySmartCardNoFull takes the same card
        ''' number but returns FreighterInfoFull.
        ''' </summary>
        Public Function GetFreighterBySmartCardNo(ByVal CardNo As String) As QuateZa.SazmanService.FreighterInfo Implements QuateZa.SazmanService.ITRNService.GetFreighterBySmartCardNo
            Return MyBase.Channel.GetFreighterBySmartCardNo(CardNo)
        End Function
        
        Public Function GetFreighterBySmartCardNoAsync(ByVal CardNo As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.FreighterInfo) Implements QuateZa.SazmanService.ITRNService.GetFreighterBySmartCardNoAsync
            Return MyBase.Channel.GetFreighterBySmartCardNoAsync(CardNo)
        End Function
        
        ''' <summary>
        ''' Takes no arguments, and the Integer is passed through as the service returns it, with no
        ''' mapping to named values on this side.
        ''' </summary>
        Public Function GetCompanyStatus() As Integer Implements QuateZa.SazmanService.ITRNService.GetCompanyStatus
            Return MyBase.Channel.GetCompanyStatus
        End Function
        
        Public Function GetCompanyStatusAsync() As System.Threading.Tasks.Task(Of Integer) Implements QuateZa.SazmanService.ITRNService.GetCompanyStatusAsync
            Return MyBase.Channel.GetCompanyStatusAsync
        End Function
        
        Public Function GetFreighterBySmartCardNoFull(ByVal CardNo As String) As QuateZa.SazmanService.FreighterInfoFull Implements QuateZa.SazmanService.ITRNService.GetFreighterBySmartCardNoFull
            Return MyBase.Channel.GetFreighterBySmartCardNoFull(CardNo)
        End Function
        
        Public Function GetFreighterBySmartCardNoFullAsync(ByVal CardNo As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.FreighterInfoFull) Implements QuateZa.SazmanService.ITRNService.GetFreighterBySmartCardNoFullAsync
            Return MyBase.Channel.GetFreighterBySmartCardNoFullAsync(CardNo)
        End Function
        
        ''' <summary>
        ''' Same key as LoadBillOfLadingByNumber but returns an array, which is whatever the reply
        ''' deserializes to, so check it for Nothing as well as zero length before indexing.
        ''' </summary>
        Public Function LoadAllBillOfLadingByNumber(ByVal serial As String, ByVal number As Long) As QuateZa.SazmanService.BillOfLadingFullInfo() Implements QuateZa.SazmanService.ITRNService.LoadAllBillOfLadingByNumber
            Return MyBase.Channel.LoadAllBillOfLadingByNumber(serial, number)
        End Function
        
        Public Function LoadAllBillOfLadingByNumberAsync(ByVal serial As String, ByVal number As Long) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.BillOfLadingFullInfo()) Implements QuateZa.SazmanService.ITRNService.LoadAllBillOfLadingByNumberAsync
            Return MyBase.Channel.LoadAllBillOfLadingByNumberAsync(serial, number)
        End Function
        
        ''' <summary>
        ''' The Long result is only returned to the caller and is not kept by this client.
        ''' </summary>
        Public Function RegisterReceipt(ByVal receipt As QuateZa.SazmanService.Receipt) As Long Implements QuateZa.SazmanService.ITRNService.RegisterReceipt
            Return MyBase.Channel.RegisterReceipt(receipt)
        End Function
        
        Public Function RegisterReceiptAsync(ByVal receipt As QuateZa.SazmanService.Receipt) As System.Threading.Tasks.Task(Of Long) Implements QuateZa.SazmanService.ITRNService.RegisterReceiptAsync
            Return MyBase.Channel.RegisterReceiptAsync(receipt)
        End Function
        
        ''' <summary>
        ''' The Boolean is the service's reply; a communication failure throws instead of returning
        ''' False.
        ''' </summary>
        Public Function DeleteReceiptByID(ByVal ReceiptID As Long) As Boolean Implements QuateZa.SazmanService.ITRNService.DeleteReceiptByID
            Return MyBase.Channel.DeleteReceiptByID(ReceiptID)
        End Function
        
        Public Function DeleteReceiptByIDAsync(ByVal ReceiptID As Long) As System.Threading.Tasks.Task(Of Boolean) Implements QuateZa.SazmanService.ITRNService.DeleteReceiptByIDAsync
            Return MyBase.Channel.DeleteReceiptByIDAsync(ReceiptID)
        End Function
        
        ''' <summary>
        ''' No date is sent with any of the three InToday lookups, so which day counts is not taken
        ''' from the local clock by this code.
        ''' </summary>
        Public Function GetBillOfLadingByFreighterCardNumberInToday(ByVal CardNumber As String) As QuateZa.SazmanService.BillOfLadingInfo() Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByFreighterCardNumberInToday
            Return MyBase.Channel.GetBillOfLadingByFreighterCardNumberInToday(CardNumber)
        End Function
        
        Public Function GetBillOfLadingByFreighterCardNumberInTodayAsync(ByVal CardNumber As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.BillOfLadingInfo()) Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByFreighterCardNumberInTodayAsync
            Return MyBase.Channel.GetBillOfLadingByFreighterCardNumberInTodayAsync(CardNumber)
        End Function
        
        Public Function GetBillOfLadingByDriverCardNumberInToday(ByVal CardNumber As String) As QuateZa.SazmanService.BillOfLadingInfo() Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByDriverCardNumberInToday
            Return MyBase.Channel.GetBillOfLadingByDriverCardNumberInToday(CardNumber)
        End Function
        
        Public Function GetBillOfLadingByDriverCardNumberInTodayAsync(ByVal CardNumber As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.BillOfLadingInfo()) Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByDriverCardNumberInTodayAsync
            Return MyBase.Channel.GetBillOfLadingByDriverCardNumberInTodayAsync(CardNumber)
        End Function
        
        ''' <summary>
        ''' The name differs from GetBillOfLadingByDriverNationalID only by the InToday suffix, yet
        ''' this one returns an array of BillOfLadingInfo while that one returns a single
        ''' BillOfLadingFullInfo.
        ''' </summary>
        Public Function GetBillOfLadingByDriverNationalIdInToday(ByVal NationalID As String) As QuateZa.SazmanService.BillOfLadingInfo() Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByDriverNationalIdInToday
            Return MyBase.Channel.GetBillOfLadingByDriverNationalIdInToday(NationalID)
        End Function
        
        Public Function GetBillOfLadingByDriverNationalIdInTodayAsync(ByVal NationalID As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.BillOfLadingInfo()) Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByDriverNationalIdInTodayAsync
            Return MyBase.Channel.GetBillOfLadingByDriverNationalIdInTodayAsync(NationalID)
        End Function
        
        Public Function GetBillOfLadingByDriverNationalID(ByVal NationalID As String) As QuateZa.SazmanService.BillOfLadingFullInfo Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByDriverNationalID
            Return MyBase.Channel.GetBillOfLadingByDriverNationalID(NationalID)
        End Function
        
        Public Function GetBillOfLadingByDriverNationalIDAsync(ByVal NationalID As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.BillOfLadingFullInfo) Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByDriverNationalIDAsync
            Return MyBase.Channel.GetBillOfLadingByDriverNationalIDAsync(NationalID)
        End Function
        
        ''' <summary>
        ''' Both plaque parts are strings passed in the order given, so swapping them still compiles
        ''' and sends a different request.
        ''' </summary>
        Public Function GetBillOfLadingByPlaque(ByVal PLAQUE_ID As String, ByVal PLAQUE_SN As String) As QuateZa.SazmanService.BillOfLadingFullInfo Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByPlaque
            Return MyBase.Channel.GetBillOfLadingByPlaque(PLAQUE_ID, PLAQUE_SN)
        End Function
        
        Public Function GetBillOfLadingByPlaqueAsync(ByVal PLAQUE_ID As String, ByVal PLAQUE_SN As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.BillOfLadingFullInfo) Implements QuateZa.SazmanService.ITRNService.GetBillOfLadingByPlaqueAsync
            Return MyBase.Channel.GetBillOfLadingByPlaqueAsync(PLAQUE_ID, PLAQUE_SN)
        End Function
        
        ''' <summary>
        ''' Takes the same serial and number pair as LoadBillOfLadingByNumber, so it can be called
        ''' first to learn whether that lookup has a record.
        ''' </summary>
        Public Function CheckExistBillOfLadingBySerialAndNumber(ByVal serial As String, ByVal number As Long) As Boolean Implements QuateZa.SazmanService.ITRNService.CheckExistBillOfLadingBySerialAndNumber
            Return MyBase.Channel.CheckExistBillOfLadingBySerialAndNumber(serial, number)
        End Function
        
        Public Function CheckExistBillOfLadingBySerialAndNumberAsync(ByVal serial As String, ByVal number As Long) As System.Threading.Tasks.Task(Of Boolean) Implements QuateZa.SazmanService.ITRNService.CheckExistBillOfLadingBySerialAndNumberAsync
            Return MyBase.Channel.CheckExistBillOfLadingBySerialAndNumberAsync(serial, number)
        End Function
        
        ''' <summary>
        ''' The Date comes from the service, not from the local clock, and each call costs a full
        ''' network round trip.
        ''' </summary>
        Public Function GetRmtoCurrentDate() As Date Implements QuateZa.SazmanService.ITRNService.GetRmtoCurrentDate
            Return MyBase.Channel.GetRmtoCurrentDate
        End Function
        
        Public Function GetRmtoCurrentDateAsync() As System.Threading.Tasks.Task(Of Date) Implements QuateZa.SazmanService.ITRNService.GetRmtoCurrentDateAsync
            Return MyBase.Channel.GetRmtoCurrentDateAsync
        End Function
        
        ''' <summary>
        ''' Inquiry_LegalPerson, Inquiry_RealPerson and Inquiry_PostalCode share the
        ''' InquiryResultCnt result type, so a caller holding only the result must track which
        ''' inquiry produced it.
        ''' </summary>
        Public Function Inquiry_LegalPerson(ByVal NationalCode As String) As QuateZa.SazmanService.InquiryResultCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_LegalPerson
            Return MyBase.Channel.Inquiry_LegalPerson(NationalCode)
        End Function
        
        Public Function Inquiry_LegalPersonAsync(ByVal NationalCode As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.InquiryResultCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_LegalPersonAsync
            Return MyBase.Channel.Inquiry_LegalPersonAsync(NationalCode)
        End Function
        
        Public Function Inquiry_RealPerson(ByVal NationalCode As String) As QuateZa.SazmanService.InquiryResultCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_RealPerson
            Return MyBase.Channel.Inquiry_RealPerson(NationalCode)
        End Function
        
        Public Function Inquiry_RealPersonAsync(ByVal NationalCode As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.InquiryResultCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_RealPersonAsync
            Return MyBase.Channel.Inquiry_RealPersonAsync(NationalCode)
        End Function
        
        Public Function Inquiry_PostalCode(ByVal PostalCode As String) As QuateZa.SazmanService.InquiryResultCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_PostalCode
            Return MyBase.Channel.Inquiry_PostalCode(PostalCode)
        End Function
        
        Public Function Inquiry_PostalCodeAsync(ByVal PostalCode As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.InquiryResultCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_PostalCodeAsync
            Return MyBase.Channel.Inquiry_PostalCodeAsync(PostalCode)
        End Function
        
        ''' <summary>
        ''' The InsuranceCompanyEnum value and the number are sent as given; this method has its own
        ''' result type, InquiryInsuranceResultCnt.
        ''' </summary>
        Public Function Inquiry_Insurance(ByVal InsuranceCompany As InsuranceCompanyEnum, ByVal InsuranceNumber As String) As QuateZa.SazmanService.InquiryInsuranceResultCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_Insurance
            Return MyBase.Channel.Inquiry_Insurance(InsuranceCompany, InsuranceNumber)
        End Function
        
        Public Function Inquiry_InsuranceAsync(ByVal InsuranceCompany As InsuranceCompanyEnum, ByVal InsuranceNumber As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.InquiryInsuranceResultCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_InsuranceAsync
            Return MyBase.Channel.Inquiry_InsuranceAsync(InsuranceCompany, InsuranceNumber)
        End Function
        
        ''' <summary>
        ''' Both dates are plain strings, so their format and order are left to the remote
        ''' operation; nothing here parses or compares them.
        ''' </summary>
        Public Function Inquiry_RadTaeid_Barnameh(ByVal FromDate As String, ByVal ToDate As String) As QuateZa.SazmanService.RadTaeidCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_RadTaeid_Barnameh
            Return MyBase.Channel.Inquiry_RadTaeid_Barnameh(FromDate, ToDate)
        End Function
        
        Public Function Inquiry_RadTaeid_BarnamehAsync(ByVal FromDate As String, ByVal ToDate As String) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.RadTaeidCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_RadTaeid_BarnamehAsync
            Return MyBase.Channel.Inquiry_RadTaeid_BarnamehAsync(FromDate, ToDate)
        End Function
        
        ''' <summary>
        ''' DocumentType is a bare Integer with no enum, so no allowed set of values is checked on
        ''' this side.
        ''' </summary>
        Public Function Inquiry_TradeDocInformation(ByVal ReferenceDocumentNumber As String, ByVal DocumentType As Integer) As QuateZa.SazmanService.TradeDocInformationCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_TradeDocInformation
            Return MyBase.Channel.Inquiry_TradeDocInformation(ReferenceDocumentNumber, DocumentType)
        End Function
        
        Public Function Inquiry_TradeDocInformationAsync(ByVal ReferenceDocumentNumber As String, ByVal DocumentType As Integer) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.TradeDocInformationCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_TradeDocInformationAsync
            Return MyBase.Channel.Inquiry_TradeDocInformationAsync(ReferenceDocumentNumber, DocumentType)
        End Function
        
        Public Function Inquiry_CheckWaybillAssign(ByVal TrCode As Long) As QuateZa.SazmanService.CheckWaybillAssignCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_CheckWaybillAssign
            Return MyBase.Channel.Inquiry_CheckWaybillAssign(TrCode)
        End Function
        
        Public Function Inquiry_CheckWaybillAssignAsync(ByVal TrCode As Long) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.CheckWaybillAssignCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_CheckWaybillAssignAsync
            Return MyBase.Channel.Inquiry_CheckWaybillAssignAsync(TrCode)
        End Function
        
        ''' <summary>
        ''' The seven arguments are sent positionally; OriginCode, DestCode and KalaCode are all
        ''' Integer, so swapping two of them compiles silently and asks for a different price.
        ''' BargirCode is a Long, and Weight and CompanyCommission are Double.
        ''' </summary>
        Public Function Inquiry_OrfOstanPrice(ByVal OriginCode As Integer, ByVal DestCode As Integer, ByVal BargirCode As Long, ByVal KalaCode As Integer, ByVal Weight As Double, ByVal CompanyCommission As Double, ByVal IsTrafficLoad As Boolean) As QuateZa.SazmanService.OrfOstanCnt Implements QuateZa.SazmanService.ITRNService.Inquiry_OrfOstanPrice
            Return MyBase.Channel.Inquiry_OrfOstanPrice(OriginCode, DestCode, BargirCode, KalaCode, Weight, CompanyCommission, IsTrafficLoad)
        End Function
        
        Public Function Inquiry_OrfOstanPriceAsync(ByVal OriginCode As Integer, ByVal DestCode As Integer, ByVal BargirCode As Long, ByVal KalaCode As Integer, ByVal Weight As Double, ByVal CompanyCommission As Double, ByVal IsTrafficLoad As Boolean) As System.Threading.Tasks.Task(Of QuateZa.SazmanService.OrfOstanCnt) Implements QuateZa.SazmanService.ITRNService.Inquiry_OrfOstanPriceAsync
            Return MyBase.Channel.Inquiry_OrfOstanPriceAsync(OriginCode, DestCode, BargirCode, KalaCode, Weight, CompanyCommission, IsTrafficLoad)
        End Function
        
        ''' <summary>
        ''' The number here is an Integer while the other serial and number lookups take a Long, and
        ''' it comes before the serial. For example, 3,000,000,000 fits a Long, but CInt on it
        ''' throws OverflowException before any call is made, so values above 2,147,483,647 cannot
        ''' reach this operation.
        ''' </summary>
        Public Function Inquiry_BarnamehTraceCode(ByVal BARNUMBER As Integer, ByVal BARSERIAL As String) As String Implements QuateZa.SazmanService.ITRNService.Inquiry_BarnamehTraceCode
            Return MyBase.Channel.Inquiry_BarnamehTraceCode(BARNUMBER, BARSERIAL)
        End Function
        
        Public Function Inquiry_BarnamehTraceCodeAsync(ByVal BARNUMBER As Integer, ByVal BARSERIAL As String) As System.Threading.Tasks.Task(Of String) Implements QuateZa.SazmanService.ITRNService.Inquiry_BarnamehTraceCodeAsync
            Return MyBase.Channel.Inquiry_BarnamehTraceCodeAsync(BARNUMBER, BARSERIAL)
        End Function
        
        ''' <summary>
        ''' A Sub with no result, so a synchronous call gives no sign of success beyond the absence
        ''' of an exception.
        ''' </summary>
        Public Sub SendOTP(ByVal HAVALEHTRACECODE As String, ByVal OTPOPERATION As Integer) Implements QuateZa.SazmanService.ITRNService.SendOTP
            MyBase.Channel.SendOTP(HAVALEHTRACECODE, OTPOPERATION)
        End Sub
        
        ''' <summary>
        ''' Returns a non-generic Task that completes with no value; await it to observe any
        ''' failure.
        ''' </summary>
        Public Function SendOTPAsync(ByVal HAVALEHTRACECODE As String, ByVal OTPOPERATION As Integer) As System.Threading.Tasks.Task Implements QuateZa.SazmanService.ITRNService.SendOTPAsync
            Return MyBase.Channel.SendOTPAsync(HAVALEHTRACECODE, OTPOPERATION)
        End Function
    End Class
End Namespace
