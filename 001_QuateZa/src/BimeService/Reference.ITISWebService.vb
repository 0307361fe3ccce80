' Declares the client-side WCF contract for a remote SOAP service, along with the status enum that
' service reports. The service's data contracts sit in a TransportInsurance.Server.Web schema
' namespace. Every operation appears twice, once blocking and once returning a Task, and each pair
' carries identical Action and ReplyAction URIs, so WCF maps both to one wire operation and a
' caller may use either. Apart from the two transport-order operations, which pass model objects,
' credentials travel as plain username and password parameters on every call. The contract has no
' separate login operation.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports System

Namespace BimeService
    
    ''' <summary>
    ''' ConfigurationName is the key that an endpoint element in the application configuration must
    ''' name as its contract. Renaming the interface leaves this key unchanged, but editing the key
    ''' means the config must change with it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="BimeService.ITISWebService")>  _
    Public Interface ITISWebService
        
        ''' <summary>
        ''' The operation has one parameter, so its name getTransportOrdersRequest becomes the
        ''' element name inside the request body. Renaming it changes the message the service
        ''' receives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/GetTransportOrders", ReplyAction:="http://tempuri.org/ITISWebService/GetTransportOrdersResponse")>  _
        Function GetTransportOrders(ByVal getTransportOrdersRequest As GetTransportOrdersRequestModel) As GetTransportOrdersResponseModel
        
        ''' <summary>
        ''' Because the Action matches GetTransportOrders, WCF treats the two as one operation.
        ''' Their parameter lists and result types must stay in step.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/GetTransportOrders", ReplyAction:="http://tempuri.org/ITISWebService/GetTransportOrdersResponse")>  _
        Function GetTransportOrdersAsync(ByVal getTransportOrdersRequest As GetTransportOrdersRequestModel) As System.Threading.Tasks.Task(Of GetTransportOrdersResponseModel)
        
        ''' <summary>
        ''' Takes a GetTransportOrdersResponseModel, the same type GetTransportOrders returns, so a
        ''' caller can send back the object it received. The Boolean reply is the only outcome the
        ''' contract reports.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/ConfirmTransportOrders", ReplyAction:="http://tempuri.org/ITISWebService/ConfirmTransportOrdersResponse")>  _
        Function ConfirmTransportOrders(ByVal getTransportOrdersResponse As GetTransportOrdersResponseModel) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/ConfirmTransportOrders", ReplyAction:="http://tempuri.org/ITISWebService/ConfirmTransportOrdersResponse")>  _
        Function ConfirmTransportOrdersAsync(ByVal getTransportOrdersResponse As GetTransportOrdersResponseModel) As System.Threading.Tasks.Task(Of Boolean)
        
        ''' <summary>
        ''' The dates are Strings, so the contract fixes no date format and the caller must produce
        ''' whatever text the service parses. evidenceID is a Long, while contractNumber stays a
        ''' String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/GetEvidence", ReplyAction:="http://tempuri.org/ITISWebService/GetEvidenceResponse")>  _
        Function GetEvidence(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String) As EvidenceServiceModel
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/GetEvidence", ReplyAction:="http://tempuri.org/ITISWebService/GetEvidenceResponse")>  _
        Function GetEvidenceAsync(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String) As System.Threading.Tasks.Task(Of EvidenceServiceModel)
        
        ''' <summary>
        ''' Repeats the six key parameters of GetEvidence and adds an array of EvidenceServiceItem.
        ''' It returns an EvidenceAcceptModel rather than the EvidenceServiceModel that GetEvidence
        ''' returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/AcceptEvidence", ReplyAction:="http://tempuri.org/ITISWebService/AcceptEvidenceResponse")>  _
        Function AcceptEvidence(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String, ByVal evidenceServiceItems() As EvidenceServiceItem) As EvidenceAcceptModel
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/AcceptEvidence", ReplyAction:="http://tempuri.org/ITISWebService/AcceptEvidenceResponse")>  _
        Function AcceptEvidenceAsync(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String, ByVal evidenceServiceItems() As EvidenceServiceItem) As System.Threading.Tasks.Task(Of EvidenceAcceptModel)
        
        ''' <summary>
        ''' Save takes 27 scalar parameters in a fixed order and returns a bare String. Each
        ''' parameter name becomes a case-sensitive XML element name, so spellings such as
        ''' recieverName, trunkPelak and the capitalised TrailerType must be kept exactly, or those
        ''' values will not line up with what the service expects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/Save", ReplyAction:="http://tempuri.org/ITISWebService/SaveResponse")>  _
        Function Save(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal TrailerType As String, ByVal packingType As String, ByVal senderName As String, ByVal senderCity As String, ByVal senderAddress As String, ByVal recieverName As String, ByVal recieverCity As String, ByVal recieverAddress As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal freightAmount As Long, ByVal insuranceAmount As Long, ByVal driverName As String, ByVal operatorName As String, ByVal cancelStateCode As Integer, ByVal orderID As Integer) As String
        
        ''' <summary>
        ''' loadPrice, freightAmount and insuranceAmount are Long, so these amounts travel as whole
        ''' numbers with no fractional part.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/Save", ReplyAction:="http://tempuri.org/ITISWebService/SaveResponse")>  _
        Function SaveAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal TrailerType As String, ByVal packingType As String, ByVal senderName As String, ByVal senderCity As String, ByVal senderAddress As String, ByVal recieverName As String, ByVal recieverCity As String, ByVal recieverAddress As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal freightAmount As Long, ByVal insuranceAmount As Long, ByVal driverName As String, ByVal operatorName As String, ByVal cancelStateCode As Integer, ByVal orderID As Integer) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' SaveOrder overlaps Save but differs in its fields. It adds companyCode, trackingNumber,
        ''' receiveDate, reciveTime and the Integer flags isTerafiki and isflammablem, and it drops
        ''' the sender and receiver names and addresses, packingType and freightAmount. Its
        ''' trailerType is lower-case here and it returns InquiryResult, so results from Save and
        ''' SaveOrder are read differently.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/SaveOrder", ReplyAction:="http://tempuri.org/ITISWebService/SaveOrderResponse")>  _
        Function SaveOrder(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal trailerType As String, ByVal senderCity As String, ByVal recieverCity As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal insuranceAmount As Long, ByVal cancelStateCode As Integer, ByVal trackingNumber As String, ByVal operatorName As String, ByVal receiveDate As String, ByVal reciveTime As String, ByVal driverName As String, ByVal isTerafiki As Integer, ByVal isflammablem As Integer, ByVal orderID As Integer) As InquiryResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/SaveOrder", ReplyAction:="http://tempuri.org/ITISWebService/SaveOrderResponse")>  _
        Function SaveOrderAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal trailerType As String, ByVal senderCity As String, ByVal recieverCity As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal insuranceAmount As Long, ByVal cancelStateCode As Integer, ByVal trackingNumber As String, ByVal operatorName As String, ByVal receiveDate As String, ByVal reciveTime As String, ByVal driverName As String, ByVal isTerafiki As Integer, ByVal isflammablem As Integer, ByVal orderID As Integer) As System.Threading.Tasks.Task(Of InquiryResult)
        
        ''' <summary>
        ''' Sends a subset of the SaveOrder fields and returns the same InquiryResult type, so one
        ''' handler can read both results. isTerafiki is an Integer, so the contract does not limit
        ''' it to two values.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/InquiryOrder", ReplyAction:="http://tempuri.org/ITISWebService/InquiryOrderResponse")>  _
        Function InquiryOrder(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal loadName As String, ByVal trailerType As String, ByVal loadPrice As Long, ByVal isTerafiki As Integer, ByVal orderID As Integer) As InquiryResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/InquiryOrder", ReplyAction:="http://tempuri.org/ITISWebService/InquiryOrderResponse")>  _
        Function InquiryOrderAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal loadName As String, ByVal trailerType As String, ByVal loadPrice As Long, ByVal isTerafiki As Integer, ByVal orderID As Integer) As System.Threading.Tasks.Task(Of InquiryResult)
        
        ''' <summary>
        ''' Identifies bills by billSerial plus a billNumberFrom and billNumberTo pair, so one call
        ''' covers a span of bill numbers under a single serial. deliveredOrderID is a separate key
        ''' from the orderID used by the other save operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/SaveDeliveredOrder", ReplyAction:="http://tempuri.org/ITISWebService/SaveDeliveredOrderResponse")>  _
        Function SaveDeliveredOrder(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumberFrom As Integer, ByVal billNumberTo As Integer, ByVal deliverDate As String, ByVal deliveredOrderID As Integer) As InquiryResult
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITISWebService/SaveDeliveredOrder", ReplyAction:="http://tempuri.org/ITISWebService/SaveDeliveredOrderResponse")>  _
        Function SaveDeliveredOrderAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumberFrom As Integer, ByVal billNumberTo As Integer, ByVal deliverDate As String, ByVal deliveredOrderID As Integer) As System.Threading.Tasks.Task(Of InquiryResult)
    End Interface
    
    '''<remarks/>
    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web", Name:="ServiceStatus"& _ 
        "Enum")>  _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Enum ServiceStatusEnum
        
        ''' <summary>
        ''' The DataContract Name is built by concatenating two literals, which gives the wire name
        ''' ServiceStatusEnum. No member has the value 0, so a default-initialised variable of this
        ''' type holds an undefined value that DataContractSerializer refuses to serialize.
        ''' EnumMember without a Value serializes each member by its name, so renaming a member
        ''' changes the wire text, while the numbers matter only in code.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Success = 1
        
        ''' <summary>
        ''' The failure codes run consecutively from 501 to 506 and stay apart from Success = 1.
        ''' Comparing a status against Success therefore catches every failure member.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        InvalidUser = 501
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        InvalidContract = 502
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        AccessDenied = 503
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SaveOrderFailed = 504
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        OrderAlreadyCanceled = 505
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        UnSpecifiedError = 506
    End Enum
    
End Namespace
