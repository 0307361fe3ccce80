' Declares the client-side WCF contract for a SOAP service whose operation actions carry no
' interface prefix. Operations come as pairs of a blocking member and a Task-returning member that
' share one Action. The blocking members carry XmlSerializerFormat, so their messages are built
' with XmlSerializer instead of DataContractSerializer, and SupportFaults lets SOAP faults from
' the service surface as FaultException. Every call carries UserID and Password, and several
' operations take a traceCode string as their key.
Option Strict On
Option Explicit On

Imports System
Imports System.Xml.Serialization

Namespace HavaleSazman
    
    ''' <summary>
    ''' The endpoint element in the application configuration must name this ConfigurationName as
    ''' its contract. Renaming the interface alone does not change that key.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="HavaleSazman.WSCompanySoap")>  _
    Public Interface WSCompanySoap
        
        ''' <summary>
        ''' ReplyAction "*" means the contract fixes no action for the reply. InsertIntroduce sends
        ''' an RcwIntroduceInfoCnt under the parameter name h, and that name is also its element
        ''' name on the wire, then returns a String.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/InsertIntroduce", ReplyAction:="*")>  _
        Function InsertIntroduce(ByVal UserID As String, ByVal Password As String, ByVal h As RcwIntroduceInfoCnt) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/InsertIntroduce", ReplyAction:="*")>  _
        Function InsertIntroduceAsync(ByVal UserID As String, ByVal Password As String, ByVal h As RcwIntroduceInfoCnt) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' CancelIntroduce is a Sub but is not marked IsOneWay, so it is still request-reply. The
        ''' call blocks until the service answers or faults, and its async form returns a plain Task
        ''' that completes at that point.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelIntroduce", ReplyAction:="*")>  _
        Sub CancelIntroduce(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelIntroduce", ReplyAction:="*")>  _
        Function CancelIntroduceAsync(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task
        
        ''' <summary>
        ''' GetBijakInfo and GetBijakInfo2 take identical arguments but return arrays of different
        ''' element types, BijakInfoCnt and BijakInfoCnt2. Depending on the reply, the caller can
        ''' receive an empty array or Nothing, so both cases need handling.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetBijakInfo", ReplyAction:="*")>  _
        Function GetBijakInfo(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As BijakInfoCnt()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetBijakInfo", ReplyAction:="*")>  _
        Function GetBijakInfoAsync(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task(Of BijakInfoCnt())
        
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetBijakInfo2", ReplyAction:="*")>  _
        Function GetBijakInfo2(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As BijakInfoCnt2()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetBijakInfo2", ReplyAction:="*")>  _
        Function GetBijakInfo2Async(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task(Of BijakInfoCnt2())
        
        ''' <summary>
        ''' Returns a bare Integer, and no enum in this contract names its possible values.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCurrentState", ReplyAction:="*")>  _
        Function GetCurrentState(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCurrentState", ReplyAction:="*")>  _
        Function GetCurrentStateAsync(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' postCode is a String and goes over the wire as text exactly as given, while cityCode is
        ''' an Integer.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetSourcePlaceName", ReplyAction:="*")>  _
        Function GetSourcePlaceName(ByVal UserID As String, ByVal Password As String, ByVal postCode As String, ByVal cityCode As Integer) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetSourcePlaceName", ReplyAction:="*")>  _
        Function GetSourcePlaceNameAsync(ByVal UserID As String, ByVal Password As String, ByVal postCode As String, ByVal cityCode As Integer) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' Three SendPassword operations cover a driver by smart card number, a driver by national
        ''' ID, and a freighter by smart card number, and each reports only a Boolean. The
        ''' identifiers are Strings, so leading zeros survive.
        ''' </summary>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendPasswordForDriverBySmartCardNo", ReplyAction:="*")>  _
        Function SendPasswordForDriverBySmartCardNo(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendPasswordForDriverBySmartCardNo", ReplyAction:="*")>  _
        Function SendPasswordForDriverBySmartCardNoAsync(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As System.Threading.Tasks.Task(Of Boolean)
        
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendPasswordForDriverByNationalID", ReplyAction:="*")>  _
        Function SendPasswordForDriverByNationalID(ByVal UserID As String, ByVal Password As String, ByVal NationalID As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendPasswordForDriverByNationalID", ReplyAction:="*")>  _
        Function SendPasswordForDriverByNationalIDAsync(ByVal UserID As String, ByVal Password As String, ByVal NationalID As String) As System.Threading.Tasks.Task(Of Boolean)
        
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendPasswordForFreighterBySmartCardNo", ReplyAction:="*")>  _
        Function SendPasswordForFreighterBySmartCardNo(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendPasswordForFreighterBySmartCardNo", ReplyAction:="*")>  _
        Function SendPasswordForFreighterBySmartCardNoAsync(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As System.Threading.Tasks.Task(Of Boolean)
    End Interface
    
End Namespace
