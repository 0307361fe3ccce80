' Describes, for WCF, a remote service of 28 request-reply operations covering bills of lading,
' drivers, freighters, receipts, several inquiries and an OTP request. Each operation appears
' twice: once as a blocking method and once as a Task-returning method. A channel built over this
' interface turns each call into a SOAP message tagged with the operation's Action. It then waits
' for the message tagged with its ReplyAction and deserializes the reply body into the declared
' return type. Errors the service reports come back as typed faults, which callers catch as
' FaultException(Of T) for the detail types listed on each blocking member.
Namespace SazmanService
    
    ''' <summary>
    ''' ConfigurationName is the exact string a client endpoint's contract setting must name. If the
    ''' configuration spells it differently, building a channel from configuration fails because no
    ''' endpoint matches this contract. The contract namespace is left at its default, so every
    ''' Action and ReplyAction below is built on that default and must match what the service
    ''' publishes, character for character.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="SazmanService.ITRNService")>  _
    Public Interface ITRNService
        
        ''' <summary>
        ''' Sends one BillOfLading data contract and receives an InquiryResponse. It is the only
        ''' operation with five fault types: besides ServiceInternalFault, ValidationFault,
        ''' AccessControlFault and the plain string fault, it can also fault with
        ''' PersonInquiryFault. Split literals such as "Fau" &amp; "ltContract" are joined into one
        ''' constant, so the line break does not change the namespace. A fault whose detail type,
        ''' name or namespace matches none of these arrives only as an untyped FaultException. The
        ''' parameter name becomes the request element name, so renaming BillOfLading changes the
        ''' wire format.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/InsertBillOfLading", ReplyAction:="http://tempuri.org/ITRNService/InsertBillOfLadingResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/InsertBillOfLadingServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(PersonInquiryFault), Action:="http://tempuri.org/ITRNService/InsertBillOfLadingPersonInquiryFaultFault", Name:="PersonInquiryFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/InsertBillOfLadingStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/InsertBillOfLadingAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract"&  _ 
            ""),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/InsertBillOfLadingValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract")>  _
        Function InsertBillOfLading(ByVal BillOfLading As BillOfLading) As InquiryResponse
        
        ''' <summary>
        ''' Repeats the Action and ReplyAction of InsertBillOfLading. Matching strings are how WCF
        ''' joins a Task-returning method and its blocking twin into a single operation, so the two
        ''' must stay identical. It declares no faults of its own; the faults listed on the blocking
        ''' member are thrown when the returned Task is awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/InsertBillOfLading", ReplyAction:="http://tempuri.org/ITRNService/InsertBillOfLadingResponse")>  _
        Function InsertBillOfLadingAsync(ByVal BillOfLading As BillOfLading) As System.Threading.Tasks.Task(Of InquiryResponse)
        
        ''' <summary>
        ''' Identifies the form by the same serial String and Long number pair used by
        ''' LoadBillOfLadingByNumber and CheckExistBillOfLadingBySerialAndNumber. It also sends a
        ''' free-text DamageDescription and an OTPCode. A Boolean reply and a fault are separate
        ''' outcomes: any of the four declared faults is raised as an exception, so False can only
        ''' come from a normal reply. SendOTP is the only other member that mentions OTP, but this
        ''' contract does not tie the two calls together.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamaged", ReplyAction:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamagedResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamagedValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamagedServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamagedStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamagedAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function RegisterBillOfLadingFormAsDamaged(ByVal serial As String, ByVal number As Long, ByVal DamageDescription As String, ByVal OTPCode As String) As Boolean
        
        ''' <summary>
        ''' Async twin of RegisterBillOfLadingFormAsDamaged. It must keep the same four parameters,
        ''' in the same order and with the same names, because both methods describe one request
        ''' message. The Task(Of Boolean) completes with the same value the blocking call would
        ''' return.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamaged", ReplyAction:="http://tempuri.org/ITRNService/RegisterBillOfLadingFormAsDamagedResponse")>  _
        Function RegisterBillOfLadingFormAsDamagedAsync(ByVal serial As String, ByVal number As Long, ByVal DamageDescription As String, ByVal OTPCode As String) As System.Threading.Tasks.Task(Of Boolean)
        
        ''' <summary>
        ''' Returns a single BillOfLadingFullInfo for a serial/number pair.
        ''' LoadAllBillOfLadingByNumber takes the same two inputs but returns an array, so this
        ''' shape leaves room for only one record. Number is a Long, so a value such as
        ''' 3,000,000,000 can be sent here even though it exceeds Integer's maximum of
        ''' 2,147,483,647.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumber", ReplyAction:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumberResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumberValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumberServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumberStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumberAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function LoadBillOfLadingByNumber(ByVal serial As String, ByVal number As Long) As BillOfLadingFullInfo
        
        ''' <summary>
        ''' Async twin of LoadBillOfLadingByNumber, sharing its Action/ReplyAction pair. Awaiting it
        ''' yields the BillOfLadingFullInfo or throws one of the faults declared on the blocking
        ''' member.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumber", ReplyAction:="http://tempuri.org/ITRNService/LoadBillOfLadingByNumberResponse")>  _
        Function LoadBillOfLadingByNumberAsync(ByVal serial As String, ByVal number As Long) As System.Threading.Tasks.Task(Of BillOfLadingFullInfo)
        
        ''' <summary>
        ''' The lookup key is a card number sent as a String, so leading zeros and any non-digit
        ''' characters travel unchanged. The reply is a DriverInfo. GetDriverByNational_ID has an
        ''' identically named code parameter and the same return type, and only the Action tells the
        ''' service which kind of code it received. Calling the wrong method with a well-formed code
        ''' is therefore not caught at compile time.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetDriverBySmartCardNo", ReplyAction:="http://tempuri.org/ITRNService/GetDriverBySmartCardNoResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetDriverBySmartCardNoValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetDriverBySmartCardNoServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetDriverBySmartCardNoStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetDriverBySmartCardNoAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetDriverBySmartCardNo(ByVal code As String) As DriverInfo
        
        ''' <summary>
        ''' Async twin of GetDriverBySmartCardNo. The parameter must stay named "code" so its
        ''' request element matches the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetDriverBySmartCardNo", ReplyAction:="http://tempuri.org/ITRNService/GetDriverBySmartCardNoResponse")>  _
        Function GetDriverBySmartCardNoAsync(ByVal code As String) As System.Threading.Tasks.Task(Of DriverInfo)
        
        ''' <summary>
        ''' Same shape as GetDriverBySmartCardNo: a String code goes in and a DriverInfo comes out,
        ''' under a separate Action. The parameter name "code" is the request element name and must
        ''' not be renamed, even though it carries a different kind of identifier than in the
        ''' smart-card lookup.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetDriverByNational_ID", ReplyAction:="http://tempuri.org/ITRNService/GetDriverByNational_IDResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetDriverByNational_IDValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetDriverByNational_IDServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetDriverByNational_IDStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetDriverByNational_IDAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetDriverByNational_ID(ByVal code As String) As DriverInfo
        
        ''' <summary>
        ''' Async twin of GetDriverByNational_ID, sharing its Action and ReplyAction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetDriverByNational_ID", ReplyAction:="http://tempuri.org/ITRNService/GetDriverByNational_IDResponse")>  _
        Function GetDriverByNational_IDAsync(ByVal code As String) As System.Threading.Tasks.Task(Of DriverInfo)
        
        ''' <summary>
        ''' Takes a card number as a String and returns FreighterInfo. It lists the usual four fault
        ''' types in a different order; order has no effect on how faults are matched, only the
        ''' detail type, name and namespace do. GetFreighterBySmartCardNoFull takes the same CardNo
        ''' and returns the separate FreighterInfoFull type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNo", ReplyAction:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetFreighterBySmartCardNo(ByVal CardNo As String) As FreighterInfo
        
        ''' <summary>
        ''' Async twin of GetFreighterBySmartCardNo. Its single CardNo parameter must keep the same
        ''' name as in the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNo", ReplyAction:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoResponse")>  _
        Function GetFreighterBySmartCardNoAsync(ByVal CardNo As String) As System.Threading.Tasks.Task(Of FreighterInfo)
        
        ''' <summary>
        ''' Takes no arguments, so the Integer it returns cannot depend on anything in the request
        ''' body. This contract does not define what the values mean. Because Integer is a value
        ''' type the result is never Nothing, and an error can only show up as one of the declared
        ''' faults, not as a missing value.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetCompanyStatus", ReplyAction:="http://tempuri.org/ITRNService/GetCompanyStatusResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetCompanyStatusValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetCompanyStatusServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetCompanyStatusStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetCompanyStatusAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetCompanyStatus() As Integer
        
        ''' <summary>
        ''' Async twin of GetCompanyStatus. It returns Task(Of Integer) with no parameters, matching
        ''' the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetCompanyStatus", ReplyAction:="http://tempuri.org/ITRNService/GetCompanyStatusResponse")>  _
        Function GetCompanyStatusAsync() As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' Uses the same CardNo input as GetFreighterBySmartCardNo under its own Action and returns
        ''' FreighterInfoFull. The Action strings differ only by the "Full" suffix, and choosing the
        ''' method is the only way to pick which reply type comes back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFull", ReplyAction:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFullResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFullServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFullStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFullValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFullAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetFreighterBySmartCardNoFull(ByVal CardNo As String) As FreighterInfoFull
        
        ''' <summary>
        ''' Async twin of GetFreighterBySmartCardNoFull, sharing its Action and ReplyAction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFull", ReplyAction:="http://tempuri.org/ITRNService/GetFreighterBySmartCardNoFullResponse")>  _
        Function GetFreighterBySmartCardNoFullAsync(ByVal CardNo As String) As System.Threading.Tasks.Task(Of FreighterInfoFull)
        
        ''' <summary>
        ''' Returns an array of BillOfLadingFullInfo for one serial/number pair. The contract does
        ''' not say whether no match gives an empty array, Nothing or a fault, so callers should
        ''' check for Nothing and zero length before indexing. The order of elements is not
        ''' specified here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumber", ReplyAction:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumberResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumberValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumberServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumberStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumberAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function LoadAllBillOfLadingByNumber(ByVal serial As String, ByVal number As Long) As BillOfLadingFullInfo()
        
        ''' <summary>
        ''' Async twin of LoadAllBillOfLadingByNumber. Awaiting it yields the array, with the same
        ''' Nothing-or-empty caution as the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumber", ReplyAction:="http://tempuri.org/ITRNService/LoadAllBillOfLadingByNumberResponse")>  _
        Function LoadAllBillOfLadingByNumberAsync(ByVal serial As String, ByVal number As Long) As System.Threading.Tasks.Task(Of BillOfLadingFullInfo())
        
        ''' <summary>
        ''' Sends one Receipt and returns a Long, the same type DeleteReceiptByID takes as
        ''' ReceiptID. The parameter is lowercase "receipt", unlike most parameters in this
        ''' contract. Because the request element is named after it, the exact casing must be kept
        ''' for the service to read the body.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/RegisterReceipt", ReplyAction:="http://tempuri.org/ITRNService/RegisterReceiptResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/RegisterReceiptValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/RegisterReceiptServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/RegisterReceiptStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/RegisterReceiptAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function RegisterReceipt(ByVal receipt As Receipt) As Long
        
        ''' <summary>
        ''' Async twin of RegisterReceipt. Task(Of Long) carries the same Long the blocking call
        ''' returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/RegisterReceipt", ReplyAction:="http://tempuri.org/ITRNService/RegisterReceiptResponse")>  _
        Function RegisterReceiptAsync(ByVal receipt As Receipt) As System.Threading.Tasks.Task(Of Long)
        
        ''' <summary>
        ''' Takes a Long id and returns a Boolean. A normal reply with False and a fault are
        ''' distinct outcomes: the second surfaces as an exception. The reply shape allows only
        ''' True, False or one of the four declared faults. The contract does not define what a
        ''' repeated delete of the same id returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/DeleteReceiptByID", ReplyAction:="http://tempuri.org/ITRNService/DeleteReceiptByIDResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/DeleteReceiptByIDValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/DeleteReceiptByIDServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/DeleteReceiptByIDStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/DeleteReceiptByIDAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function DeleteReceiptByID(ByVal ReceiptID As Long) As Boolean
        
        ''' <summary>
        ''' Async twin of DeleteReceiptByID, sharing its Action and ReplyAction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/DeleteReceiptByID", ReplyAction:="http://tempuri.org/ITRNService/DeleteReceiptByIDResponse")>  _
        Function DeleteReceiptByIDAsync(ByVal ReceiptID As Long) As System.Threading.Tasks.Task(Of Boolean)
        
        ''' <summary>
        ''' Takes a freighter card number as a String and returns an array of BillOfLadingInfo, a
        ''' different type from BillOfLadingFullInfo. No date is sent, so which day counts is fixed
        ''' on the service side. GetRmtoCurrentDate is the member that returns a Date produced by
        ''' the service, which can be compared against the local clock.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInToday", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInTodayResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInTodayServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInTodayValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInTodayStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInTodayAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetBillOfLadingByFreighterCardNumberInToday(ByVal CardNumber As String) As BillOfLadingInfo()
        
        ''' <summary>
        ''' Async twin of GetBillOfLadingByFreighterCardNumberInToday. It returns Task(Of
        ''' BillOfLadingInfo()).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInToday", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByFreighterCardNumberInTodayResponse")>  _
        Function GetBillOfLadingByFreighterCardNumberInTodayAsync(ByVal CardNumber As String) As System.Threading.Tasks.Task(Of BillOfLadingInfo())
        
        ''' <summary>
        ''' Same shape as the freighter variant, with a String CardNumber in and BillOfLadingInfo()
        ''' out, but under a separate Action. Because the parameter name and types are identical,
        ''' passing a freighter card here, or a driver card there, still compiles and is sent
        ''' without complaint.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInToday", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInTodayResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInTodayServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInTodayStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInTodayValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInTodayAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetBillOfLadingByDriverCardNumberInToday(ByVal CardNumber As String) As BillOfLadingInfo()
        
        ''' <summary>
        ''' Async twin of GetBillOfLadingByDriverCardNumberInToday, sharing its Action and
        ''' ReplyAction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInToday", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverCardNumberInTodayResponse")>  _
        Function GetBillOfLadingByDriverCardNumberInTodayAsync(ByVal CardNumber As String) As System.Threading.Tasks.Task(Of BillOfLadingInfo())
        
        ''' <summary>
        ''' Takes a NationalID String and returns an array of BillOfLadingInfo, with the day chosen
        ''' by the service. The method name spells "NationalId" while the parameter is "NationalID".
        ''' The method name drives the Action and the parameter drives the request element, so each
        ''' spelling must be kept as it is.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInToday", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInTodayResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInTodayServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInTodayStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInTodayValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInTodayAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetBillOfLadingByDriverNationalIdInToday(ByVal NationalID As String) As BillOfLadingInfo()
        
        ''' <summary>
        ''' Async twin of GetBillOfLadingByDriverNationalIdInToday. It returns Task(Of
        ''' BillOfLadingInfo()).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInToday", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIdInTodayResponse")>  _
        Function GetBillOfLadingByDriverNationalIdInTodayAsync(ByVal NationalID As String) As System.Threading.Tasks.Task(Of BillOfLadingInfo())
        
        ''' <summary>
        ''' Takes a NationalID String and returns a single BillOfLadingFullInfo with no day
        ''' restriction in the signature. Its Action differs from
        ''' GetBillOfLadingByDriverNationalIdInToday by the "InToday" suffix and by the casing of
        ''' "ID". Action matching is case-sensitive, so the two strings must not be normalised.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalID", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIDResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIDValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIDServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIDStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIDAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetBillOfLadingByDriverNationalID(ByVal NationalID As String) As BillOfLadingFullInfo
        
        ''' <summary>
        ''' Async twin of GetBillOfLadingByDriverNationalID. It yields one BillOfLadingFullInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalID", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByDriverNationalIDResponse")>  _
        Function GetBillOfLadingByDriverNationalIDAsync(ByVal NationalID As String) As System.Threading.Tasks.Task(Of BillOfLadingFullInfo)
        
        ''' <summary>
        ''' The key is two Strings, PLAQUE_ID and PLAQUE_SN, sent in that order. Their upper-case
        ''' names are the request element names and must keep that casing. The reply is one
        ''' BillOfLadingFullInfo, the same type returned by the serial/number and national-ID
        ''' lookups.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaque", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaqueResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaqueValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaqueServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaqueStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaqueAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetBillOfLadingByPlaque(ByVal PLAQUE_ID As String, ByVal PLAQUE_SN As String) As BillOfLadingFullInfo
        
        ''' <summary>
        ''' Async twin of GetBillOfLadingByPlaque. It takes the same two String parts in the same
        ''' order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaque", ReplyAction:="http://tempuri.org/ITRNService/GetBillOfLadingByPlaqueResponse")>  _
        Function GetBillOfLadingByPlaqueAsync(ByVal PLAQUE_ID As String, ByVal PLAQUE_SN As String) As System.Threading.Tasks.Task(Of BillOfLadingFullInfo)
        
        ''' <summary>
        ''' Uses the same serial String and Long number as LoadBillOfLadingByNumber but returns only
        ''' a Boolean. This lets a caller test for a record without receiving a
        ''' BillOfLadingFullInfo. Errors still arrive as faults, not as False.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumber", ReplyAction:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumberResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumberValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumberServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumberStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumberAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function CheckExistBillOfLadingBySerialAndNumber(ByVal serial As String, ByVal number As Long) As Boolean
        
        ''' <summary>
        ''' Async twin of CheckExistBillOfLadingBySerialAndNumber, with Task(Of Boolean) as its
        ''' result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumber", ReplyAction:="http://tempuri.org/ITRNService/CheckExistBillOfLadingBySerialAndNumberResponse")>  _
        Function CheckExistBillOfLadingBySerialAndNumberAsync(ByVal serial As String, ByVal number As Long) As System.Threading.Tasks.Task(Of Boolean)
        
        ''' <summary>
        ''' Takes no arguments and returns a Date produced by the service, not the caller's clock.
        ''' The DateTimeKind of the received value depends on how the service serialized it: a UTC
        ''' or offset value and an unspecified one are not interchangeable. Check the Kind before
        ''' comparing the result with DateTime.Now.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetRmtoCurrentDate", ReplyAction:="http://tempuri.org/ITRNService/GetRmtoCurrentDateResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/GetRmtoCurrentDateValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/GetRmtoCurrentDateServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/GetRmtoCurrentDateStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/GetRmtoCurrentDateAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function GetRmtoCurrentDate() As Date
        
        ''' <summary>
        ''' Async twin of GetRmtoCurrentDate. It returns Task(Of Date).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/GetRmtoCurrentDate", ReplyAction:="http://tempuri.org/ITRNService/GetRmtoCurrentDateResponse")>  _
        Function GetRmtoCurrentDateAsync() As System.Threading.Tasks.Task(Of Date)
        
        ''' <summary>
        ''' Takes a NationalCode String and returns InquiryResultCnt. Inquiry_RealPerson and
        ''' Inquiry_PostalCode return the same type, so code that reads the result can be shared,
        ''' but which lookup ran is known only from the method called.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_LegalPerson", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_LegalPersonResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_LegalPersonServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_LegalPersonStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_LegalPersonValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_LegalPersonAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_LegalPerson(ByVal NationalCode As String) As InquiryResultCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_LegalPerson, sharing its Action and ReplyAction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_LegalPerson", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_LegalPersonResponse")>  _
        Function Inquiry_LegalPersonAsync(ByVal NationalCode As String) As System.Threading.Tasks.Task(Of InquiryResultCnt)
        
        ''' <summary>
        ''' Same signature as Inquiry_LegalPerson, a NationalCode String in and InquiryResultCnt
        ''' out, under a separate Action. The shared parameter name means the request bodies look
        ''' alike, and only the Action tells the service which inquiry is meant.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_RealPerson", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_RealPersonResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_RealPersonValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_RealPersonServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_RealPersonStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_RealPersonAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_RealPerson(ByVal NationalCode As String) As InquiryResultCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_RealPerson. It returns Task(Of InquiryResultCnt).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_RealPerson", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_RealPersonResponse")>  _
        Function Inquiry_RealPersonAsync(ByVal NationalCode As String) As System.Threading.Tasks.Task(Of InquiryResultCnt)
        
        ''' <summary>
        ''' Takes a PostalCode String and returns InquiryResultCnt. Because the code is a String,
        ''' formatting such as leading zeros or separators is sent exactly as supplied, with no
        ''' client-side normalisation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_PostalCode", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_PostalCodeResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_PostalCodeValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_PostalCodeServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_PostalCodeStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_PostalCodeAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_PostalCode(ByVal PostalCode As String) As InquiryResultCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_PostalCode, sharing its Action and ReplyAction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_PostalCode", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_PostalCodeResponse")>  _
        Function Inquiry_PostalCodeAsync(ByVal PostalCode As String) As System.Threading.Tasks.Task(Of InquiryResultCnt)
        
        ''' <summary>
        ''' Sends an InsuranceCompanyEnum value and an InsuranceNumber String, and returns
        ''' InquiryInsuranceResultCnt. The data contract serializer writes enum values by member
        ''' name. A value cast into the enum that matches no defined member, such as CType(999,
        ''' InsuranceCompanyEnum) when 999 is not declared, fails to serialize before the request is
        ''' sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_Insurance", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_InsuranceResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_InsuranceValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_InsuranceServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_InsuranceStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_InsuranceAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_Insurance(ByVal InsuranceCompany As InsuranceCompanyEnum, ByVal InsuranceNumber As String) As InquiryInsuranceResultCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_Insurance. The enum serialization rule applies before the Task
        ''' starts its send.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_Insurance", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_InsuranceResponse")>  _
        Function Inquiry_InsuranceAsync(ByVal InsuranceCompany As InsuranceCompanyEnum, ByVal InsuranceNumber As String) As System.Threading.Tasks.Task(Of InquiryInsuranceResultCnt)
        
        ''' <summary>
        ''' Sends FromDate and ToDate as Strings, so nothing on the client checks their format or
        ''' that FromDate comes before ToDate. Any rejection of the range can only come back from
        ''' the service as one of the declared faults. The reply is a single RadTaeidCnt.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_Barnameh", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_BarnamehResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_BarnamehServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_BarnamehStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_BarnamehValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_BarnamehAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_RadTaeid_Barnameh(ByVal FromDate As String, ByVal ToDate As String) As RadTaeidCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_RadTaeid_Barnameh. The two date Strings go in the same order as in
        ''' the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_Barnameh", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_RadTaeid_BarnamehResponse")>  _
        Function Inquiry_RadTaeid_BarnamehAsync(ByVal FromDate As String, ByVal ToDate As String) As System.Threading.Tasks.Task(Of RadTaeidCnt)
        
        ''' <summary>
        ''' Sends a ReferenceDocumentNumber String and a DocumentType Integer, and returns
        ''' TradeDocInformationCnt. This contract defines no named values for DocumentType, so any
        ''' Integer compiles and is sent. Choosing a value the service understands rests entirely
        ''' with the caller.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformation", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformationResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformationServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformationStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformationValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformationAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_TradeDocInformation(ByVal ReferenceDocumentNumber As String, ByVal DocumentType As Integer) As TradeDocInformationCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_TradeDocInformation, sharing its Action and ReplyAction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformation", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_TradeDocInformationResponse")>  _
        Function Inquiry_TradeDocInformationAsync(ByVal ReferenceDocumentNumber As String, ByVal DocumentType As Integer) As System.Threading.Tasks.Task(Of TradeDocInformationCnt)
        
        ''' <summary>
        ''' Takes a single Long TrCode and returns CheckWaybillAssignCnt. Long is used rather than
        ''' Integer, so codes above 2,147,483,647 can be sent unchanged.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssign", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssignResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssignValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssignServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssignStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssignAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_CheckWaybillAssign(ByVal TrCode As Long) As CheckWaybillAssignCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_CheckWaybillAssign. It returns Task(Of CheckWaybillAssignCnt).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssign", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_CheckWaybillAssignResponse")>  _
        Function Inquiry_CheckWaybillAssignAsync(ByVal TrCode As Long) As System.Threading.Tasks.Task(Of CheckWaybillAssignCnt)
        
        ''' <summary>
        ''' Sends seven values in a fixed order: OriginCode, DestCode, BargirCode, KalaCode, Weight,
        ''' CompanyCommission and IsTrafficLoad. BargirCode is the only Long among the codes. Weight
        ''' and CompanyCommission are Doubles with no unit stated, so 0.1 is sent as its nearest
        ''' binary value. Positional callers must keep the order because several adjacent parameters
        ''' share a type: swapping OriginCode and DestCode compiles and sends the reversed route.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPrice", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPriceResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPriceValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPriceServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPriceStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPriceAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_OrfOstanPrice(ByVal OriginCode As Integer, ByVal DestCode As Integer, ByVal BargirCode As Long, ByVal KalaCode As Integer, ByVal Weight As Double, ByVal CompanyCommission As Double, ByVal IsTrafficLoad As Boolean) As OrfOstanCnt
        
        ''' <summary>
        ''' Async twin of Inquiry_OrfOstanPrice. It must keep the same seven parameters, types and
        ''' order as the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPrice", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_OrfOstanPriceResponse")>  _
        Function Inquiry_OrfOstanPriceAsync(ByVal OriginCode As Integer, ByVal DestCode As Integer, ByVal BargirCode As Long, ByVal KalaCode As Integer, ByVal Weight As Double, ByVal CompanyCommission As Double, ByVal IsTrafficLoad As Boolean) As System.Threading.Tasks.Task(Of OrfOstanCnt)
        
        ''' <summary>
        ''' BARNUMBER is an Integer here, whereas the serial/number operations above use Long. A
        ''' number of 3,000,000,000 fits those but would throw OverflowException when converted with
        ''' CInt for this call. The order is also reversed, number before serial, so positional
        ''' callers must not copy argument order from the other methods. The result is a plain
        ''' String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCode", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCodeResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCodeValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCodeServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(String), Action:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCodeStringFault", Name:="string", [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCodeAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Function Inquiry_BarnamehTraceCode(ByVal BARNUMBER As Integer, ByVal BARSERIAL As String) As String
        
        ''' <summary>
        ''' Async twin of Inquiry_BarnamehTraceCode. It returns Task(Of String) and keeps the
        ''' number-then-serial order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCode", ReplyAction:="http://tempuri.org/ITRNService/Inquiry_BarnamehTraceCodeResponse")>  _
        Function Inquiry_BarnamehTraceCodeAsync(ByVal BARNUMBER As Integer, ByVal BARSERIAL As String) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' Although it is a Sub, this operation is request-reply, not one-way: it has a ReplyAction
        ''' and fault contracts, and WCF does not allow faults on one-way operations. The caller
        ''' therefore blocks until the service answers and can receive faults. In place of the
        ''' string fault, it declares a fault of type Object named "Void" in the System namespace,
        ''' which callers catch as FaultException(Of Object).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/SendOTP", ReplyAction:="http://tempuri.org/ITRNService/SendOTPResponse"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ServiceInternalFault), Action:="http://tempuri.org/ITRNService/SendOTPServiceInternalFaultFault", Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(Object), Action:="http://tempuri.org/ITRNService/SendOTPVoidFault", Name:="Void", [Namespace]:="http://schemas.datacontract.org/2004/07/System"),  _
         System.ServiceModel.FaultContractAttribute(GetType(ValidationFault), Action:="http://tempuri.org/ITRNService/SendOTPValidationFaultFault", Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fau"& _ 
            "ltContract"),  _
         System.ServiceModel.FaultContractAttribute(GetType(AccessControlFault), Action:="http://tempuri.org/ITRNService/SendOTPAccessControlFaultFault", Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract")>  _
        Sub SendOTP(ByVal HAVALEHTRACECODE As String, ByVal OTPOPERATION As Integer)
        
        ''' <summary>
        ''' Async twin of SendOTP. It returns a plain Task with no result, so successful completion
        ''' means only that the service replied without a fault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITRNService/SendOTP", ReplyAction:="http://tempuri.org/ITRNService/SendOTPResponse")>  _
        Function SendOTPAsync(ByVal HAVALEHTRACECODE As String, ByVal OTPOPERATION As Integer) As System.Threading.Tasks.Task
        
    End Interface
    
End Namespace
