' Defines the client side of a SOAP web service: two data-contract classes that carry results back
' from the service, and a WCF proxy whose methods forward each call unchanged to its channel. A
' caller builds a TISWebServiceClient from configuration or from an explicit binding and address,
' then calls an operation. The operation returns an EvidenceAcceptModel, an InquiryResult, a plain
' value, or a response type declared elsewhere in the namespace. The result classes keep values in
' private backing fields and raise PropertyChanged only when a setter detects a change. They keep
' unknown service members in ExtensionData. Every operation has a blocking form and a
' Task-returning form, and both use the client's single channel.
Option Strict On
Option Explicit On


Namespace BimeService
    
    ''' <summary>
    ''' Result of AcceptEvidence and AcceptEvidenceAsync. The contract Name and Namespace must match
    ''' what the service emits, or DataContractSerializer will not map the incoming XML onto this
    ''' class and the properties stay at their defaults. The Serializable attribute also allows
    ''' formatter-based serialization, which follows the field attributes below rather than the
    ''' DataMember ones.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EvidenceAcceptModel", [Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web"),  _
     System.SerializableAttribute()>  _
    Public Class EvidenceAcceptModel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps extension data out of formatter-based serialization.
        ''' DataContractSerializer reaches this data through the IExtensibleDataObject property
        ''' instead, so unknown members survive only a data-contract round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a formatter stream that lacks this field still deserialize. In that
        ''' case, and when the service omits the element, ResultCode stays at 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultCodeField As Integer
        
        ''' <summary>
        ''' Stays Nothing when the response carries no message. Callers reading it should allow for
        ''' that.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultMessageField As String
        
        ''' <summary>
        ''' DataContractSerializer fills this with any elements the class does not declare and
        ''' writes them back out when the object is serialized again. Newer service fields are
        ''' therefore kept rather than lost. Browsable(false) hides it from property grids, and its
        ''' setter raises no change notification.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember with no Name uses the property name as the XML element name, so renaming this
        ''' property changes the wire contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultCode() As Integer
            Get
                Return Me.ResultCodeField
            End Get
            Set
                ' Integer.Equals compares values. Assigning 5 and then 5 again raises
                ' PropertyChanged only once, which keeps bound views from refreshing needlessly.
                If (Me.ResultCodeField.Equals(value) <> true) Then
                    Me.ResultCodeField = value
                    Me.RaisePropertyChanged("ResultCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultMessage() As String
            Get
                Return Me.ResultMessageField
            End Get
            Set
                ' ReferenceEquals compares instances, not text. A different string object with the
                ' same characters still raises PropertyChanged, while assigning the same instance,
                ' or Nothing over Nothing, does not.
                If (Object.ReferenceEquals(Me.ResultMessageField, value) <> true) Then
                    Me.ResultMessageField = value
                    Me.RaisePropertyChanged("ResultMessage")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only from the data-member setters, so changes to ExtensionData never notify
        ''' subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived classes can notify too. The name passed must match the property
        ''' name exactly, or binding clients will not refresh the right value. RaiseEvent does
        ''' nothing when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Result shared by SaveOrder, InquiryOrder and SaveDeliveredOrder and their async forms, so
    ''' one piece of handling code can read all of them. It carries a fee, a status, a message and a
    ''' tracking number, with the same change-notification and extension-data behaviour as
    ''' EvidenceAcceptModel.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InquiryResult", [Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web"),  _
     System.SerializableAttribute()>  _
    Public Class InquiryResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Long, so fee values beyond the Integer limit of 2,147,483,647 still fit. It is 0 when
        ''' the service omits it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CalculatedInsuranceFeeField As Long
        
        ''' <summary>
        ''' When the element is absent, this holds the ServiceStatusEnum value 0 whether or not the
        ''' enum names such a member. Callers should not treat a missing status as any particular
        ''' outcome.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultStatusField As ServiceStatusEnum
        
        ''' <summary>
        ''' The element name on the wire is StatusMessge, taken from the property name. The spelling
        ''' must stay exactly as it is to keep matching the service.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusMessgeField As String
        
        ''' <summary>
        ''' Held as Long here, while SaveOrder takes its trackingNumber argument as a String.
        ''' Passing one into the other needs an explicit conversion under Option Strict.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrackingNumberField As Long
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other members, this keeps its default until the response sets it, so 0 cannot
        ''' be told apart from an omitted value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CalculatedInsuranceFee() As Long
            Get
                Return Me.CalculatedInsuranceFeeField
            End Get
            Set
                ' Value comparison on Long. Re-assigning an unchanged fee raises no event.
                If (Me.CalculatedInsuranceFeeField.Equals(value) <> true) Then
                    Me.CalculatedInsuranceFeeField = value
                    Me.RaisePropertyChanged("CalculatedInsuranceFee")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultStatus() As ServiceStatusEnum
            Get
                Return Me.ResultStatusField
            End Get
            Set
                ' Enum Equals compares the underlying values, so an unchanged status raises no
                ' event.
                If (Me.ResultStatusField.Equals(value) <> true) Then
                    Me.ResultStatusField = value
                    Me.RaisePropertyChanged("ResultStatus")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StatusMessge() As String
            Get
                Return Me.StatusMessgeField
            End Get
            Set
                ' Reference comparison, as in ResultMessage. Equal text held in a new string
                ' instance still notifies.
                If (Object.ReferenceEquals(Me.StatusMessgeField, value) <> true) Then
                    Me.StatusMessgeField = value
                    Me.RaisePropertyChanged("StatusMessge")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrackingNumber() As Long
            Get
                Return Me.TrackingNumberField
            End Get
            Set
                ' Only a real change in the tracking number notifies listeners.
                If (Me.TrackingNumberField.Equals(value) <> true) Then
                    Me.TrackingNumberField = value
                    Me.RaisePropertyChanged("TrackingNumber")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' ClientBase creates and owns the channel that every method below uses. An instance should be
    ''' closed or disposed when done. After a communication fault the channel cannot be reused, and
    ''' the client must be aborted and a new one built.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class TISWebServiceClient
        Inherits System.ServiceModel.ClientBase(Of QuateZa.BimeService.ITISWebService)
        Implements QuateZa.BimeService.ITISWebService
        
        ''' <summary>
        ''' Uses the single client endpoint configured for this contract. Construction fails with an
        ''' InvalidOperationException when the configuration has no such endpoint or has more than
        ''' one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configured endpoint with this name, taking its binding and address from
        ''' configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding of the named configured endpoint but replaces its address with this
        ''' one, parsed from the string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but with an already-built EndpointAddress, so no parsing
        ''' takes place here.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Reads no configuration at all. The binding and address fully define how and where calls
        ''' go.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocks until the reply arrives. Service faults surface as FaultException, and transport
        ''' failures as CommunicationException or TimeoutException.
        ''' </summary>
        Public Function GetTransportOrders(ByVal getTransportOrdersRequest As QuateZa.BimeService.GetTransportOrdersRequestModel) As QuateZa.BimeService.GetTransportOrdersResponseModel Implements QuateZa.BimeService.ITISWebService.GetTransportOrders
            Return MyBase.Channel.GetTransportOrders(getTransportOrdersRequest)
        End Function
        
        ''' <summary>
        ''' Returns the channel's Task directly. Exceptions appear only when the task is awaited or
        ''' its result is read.
        ''' </summary>
        Public Function GetTransportOrdersAsync(ByVal getTransportOrdersRequest As QuateZa.BimeService.GetTransportOrdersRequestModel) As System.Threading.Tasks.Task(Of QuateZa.BimeService.GetTransportOrdersResponseModel) Implements QuateZa.BimeService.ITISWebService.GetTransportOrdersAsync
            Return MyBase.Channel.GetTransportOrdersAsync(getTransportOrdersRequest)
        End Function
        
        ''' <summary>
        ''' Takes the same type that GetTransportOrders returns, so a response from that call can be
        ''' passed straight back. The Boolean result is whatever the service sends.
        ''' </summary>
        Public Function ConfirmTransportOrders(ByVal getTransportOrdersResponse As QuateZa.BimeService.GetTransportOrdersResponseModel) As Boolean Implements QuateZa.BimeService.ITISWebService.ConfirmTransportOrders
            Return MyBase.Channel.ConfirmTransportOrders(getTransportOrdersResponse)
        End Function
        
        ''' <summary>
        ''' Async form of ConfirmTransportOrders. Errors surface on await, as with the other
        ''' Task-returning methods.
        ''' </summary>
        Public Function ConfirmTransportOrdersAsync(ByVal getTransportOrdersResponse As QuateZa.BimeService.GetTransportOrdersResponseModel) As System.Threading.Tasks.Task(Of Boolean) Implements QuateZa.BimeService.ITISWebService.ConfirmTransportOrdersAsync
            Return MyBase.Channel.ConfirmTransportOrdersAsync(getTransportOrdersResponse)
        End Function
        
        ''' <summary>
        ''' Credentials are ordinary parameters on every call, and the client keeps no login state
        ''' between calls. The start and end dates are strings forwarded untouched, so their format
        ''' is whatever the service expects.
        ''' </summary>
        Public Function GetEvidence(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String) As QuateZa.BimeService.EvidenceServiceModel Implements QuateZa.BimeService.ITISWebService.GetEvidence
            Return MyBase.Channel.GetEvidence(username, password, evidenceID, contractNumber, startDate, endDate)
        End Function
        
        ''' <summary>
        ''' Task-returning form of GetEvidence, with the same arguments forwarded in the same order.
        ''' </summary>
        Public Function GetEvidenceAsync(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String) As System.Threading.Tasks.Task(Of QuateZa.BimeService.EvidenceServiceModel) Implements QuateZa.BimeService.ITISWebService.GetEvidenceAsync
            Return MyBase.Channel.GetEvidenceAsync(username, password, evidenceID, contractNumber, startDate, endDate)
        End Function
        
        ''' <summary>
        ''' Sends the same identifying arguments as GetEvidence plus an array of items. The array is
        ''' forwarded as given, so an empty array and Nothing reach the serializer unchanged.
        ''' </summary>
        Public Function AcceptEvidence(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String, ByVal evidenceServiceItems() As Global.QuateZa.BimeService.EvidenceServiceItem) As QuateZa.BimeService.EvidenceAcceptModel Implements QuateZa.BimeService.ITISWebService.AcceptEvidence
            Return MyBase.Channel.AcceptEvidence(username, password, evidenceID, contractNumber, startDate, endDate, evidenceServiceItems)
        End Function
        
        ''' <summary>
        ''' Async form of AcceptEvidence. The item array is forwarded the same way.
        ''' </summary>
        Public Function AcceptEvidenceAsync(ByVal username As String, ByVal password As String, ByVal evidenceID As Long, ByVal contractNumber As String, ByVal startDate As String, ByVal endDate As String, ByVal evidenceServiceItems() As Global.QuateZa.BimeService.EvidenceServiceItem) As System.Threading.Tasks.Task(Of QuateZa.BimeService.EvidenceAcceptModel) Implements QuateZa.BimeService.ITISWebService.AcceptEvidenceAsync
            Return MyBase.Channel.AcceptEvidenceAsync(username, password, evidenceID, contractNumber, startDate, endDate, evidenceServiceItems)
        End Function
        
        ''' <summary>
        ''' Forwards 27 positional arguments and returns the service's raw String reply. Many
        ''' neighbouring parameters share the String or Long type, so swapping two still compiles
        ''' but sends wrong data. Named arguments at call sites guard against this.
        ''' </summary>
        Public Function Save(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal TrailerType As String, ByVal packingType As String, ByVal senderName As String, ByVal senderCity As String, ByVal senderAddress As String, ByVal recieverName As String, ByVal recieverCity As String, ByVal recieverAddress As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal freightAmount As Long, ByVal insuranceAmount As Long, ByVal driverName As String, ByVal operatorName As String, ByVal cancelStateCode As Integer, ByVal orderID As Integer) As String Implements QuateZa.BimeService.ITISWebService.Save
            Return MyBase.Channel.Save(username, password, contractNumber, officeCode, billSerial, billNumber, billExportDate, billExportTime, loadName, TrailerType, packingType, senderName, senderCity, senderAddress, recieverName, recieverCity, recieverAddress, trunkPelak, trunkPelakSerial, truckPlakCity, loadPrice, freightAmount, insuranceAmount, driverName, operatorName, cancelStateCode, orderID)
        End Function
        
        ''' <summary>
        ''' Async form of Save. It takes the same 27 arguments in the same order.
        ''' </summary>
        Public Function SaveAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal TrailerType As String, ByVal packingType As String, ByVal senderName As String, ByVal senderCity As String, ByVal senderAddress As String, ByVal recieverName As String, ByVal recieverCity As String, ByVal recieverAddress As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal freightAmount As Long, ByVal insuranceAmount As Long, ByVal driverName As String, ByVal operatorName As String, ByVal cancelStateCode As Integer, ByVal orderID As Integer) As System.Threading.Tasks.Task(Of String) Implements QuateZa.BimeService.ITISWebService.SaveAsync
            Return MyBase.Channel.SaveAsync(username, password, contractNumber, officeCode, billSerial, billNumber, billExportDate, billExportTime, loadName, TrailerType, packingType, senderName, senderCity, senderAddress, recieverName, recieverCity, recieverAddress, trunkPelak, trunkPelakSerial, truckPlakCity, loadPrice, freightAmount, insuranceAmount, driverName, operatorName, cancelStateCode, orderID)
        End Function
        
        ''' <summary>
        ''' Also takes 27 arguments, though not the same set as Save. It adds companyCode,
        ''' trackingNumber, receiveDate, reciveTime, isTerafiki and isflammablem. It drops the
        ''' sender and reciever names and addresses, packingType and freightAmount. It returns an
        ''' InquiryResult instead of a String. isTerafiki and isflammablem are Integer, not Boolean.
        ''' </summary>
        Public Function SaveOrder(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal trailerType As String, ByVal senderCity As String, ByVal recieverCity As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal insuranceAmount As Long, ByVal cancelStateCode As Integer, ByVal trackingNumber As String, ByVal operatorName As String, ByVal receiveDate As String, ByVal reciveTime As String, ByVal driverName As String, ByVal isTerafiki As Integer, ByVal isflammablem As Integer, ByVal orderID As Integer) As QuateZa.BimeService.InquiryResult Implements QuateZa.BimeService.ITISWebService.SaveOrder
            Return MyBase.Channel.SaveOrder(username, password, contractNumber, companyCode, officeCode, billSerial, billNumber, billExportDate, billExportTime, loadName, trailerType, senderCity, recieverCity, trunkPelak, trunkPelakSerial, truckPlakCity, loadPrice, insuranceAmount, cancelStateCode, trackingNumber, operatorName, receiveDate, reciveTime, driverName, isTerafiki, isflammablem, orderID)
        End Function
        
        ''' <summary>
        ''' Async form of SaveOrder. It takes the same argument list, order included.
        ''' </summary>
        Public Function SaveOrderAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumber As Integer, ByVal billExportDate As String, ByVal billExportTime As String, ByVal loadName As String, ByVal trailerType As String, ByVal senderCity As String, ByVal recieverCity As String, ByVal trunkPelak As String, ByVal trunkPelakSerial As String, ByVal truckPlakCity As String, ByVal loadPrice As Long, ByVal insuranceAmount As Long, ByVal cancelStateCode As Integer, ByVal trackingNumber As String, ByVal operatorName As String, ByVal receiveDate As String, ByVal reciveTime As String, ByVal driverName As String, ByVal isTerafiki As Integer, ByVal isflammablem As Integer, ByVal orderID As Integer) As System.Threading.Tasks.Task(Of QuateZa.BimeService.InquiryResult) Implements QuateZa.BimeService.ITISWebService.SaveOrderAsync
            Return MyBase.Channel.SaveOrderAsync(username, password, contractNumber, companyCode, officeCode, billSerial, billNumber, billExportDate, billExportTime, loadName, trailerType, senderCity, recieverCity, trunkPelak, trunkPelakSerial, truckPlakCity, loadPrice, insuranceAmount, cancelStateCode, trackingNumber, operatorName, receiveDate, reciveTime, driverName, isTerafiki, isflammablem, orderID)
        End Function
        
        ''' <summary>
        ''' Needs only nine arguments, a subset of those used by SaveOrder. It returns the same
        ''' InquiryResult type, so one handler can read both results.
        ''' </summary>
        Public Function InquiryOrder(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal loadName As String, ByVal trailerType As String, ByVal loadPrice As Long, ByVal isTerafiki As Integer, ByVal orderID As Integer) As QuateZa.BimeService.InquiryResult Implements QuateZa.BimeService.ITISWebService.InquiryOrder
            Return MyBase.Channel.InquiryOrder(username, password, contractNumber, companyCode, loadName, trailerType, loadPrice, isTerafiki, orderID)
        End Function
        
        ''' <summary>
        ''' Async form of InquiryOrder.
        ''' </summary>
        Public Function InquiryOrderAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal loadName As String, ByVal trailerType As String, ByVal loadPrice As Long, ByVal isTerafiki As Integer, ByVal orderID As Integer) As System.Threading.Tasks.Task(Of QuateZa.BimeService.InquiryResult) Implements QuateZa.BimeService.ITISWebService.InquiryOrderAsync
            Return MyBase.Channel.InquiryOrderAsync(username, password, contractNumber, companyCode, loadName, trailerType, loadPrice, isTerafiki, orderID)
        End Function
        
        ''' <summary>
        ''' The bill range is given as two Integers, billNumberFrom and billNumberTo. This method
        ''' forwards both unchanged, without comparing them.
        ''' </summary>
        Public Function SaveDeliveredOrder(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumberFrom As Integer, ByVal billNumberTo As Integer, ByVal deliverDate As String, ByVal deliveredOrderID As Integer) As QuateZa.BimeService.InquiryResult Implements QuateZa.BimeService.ITISWebService.SaveDeliveredOrder
            Return MyBase.Channel.SaveDeliveredOrder(username, password, contractNumber, companyCode, officeCode, billSerial, billNumberFrom, billNumberTo, deliverDate, deliveredOrderID)
        End Function
        
        ''' <summary>
        ''' Async form of SaveDeliveredOrder. Its Task completes with the same InquiryResult.
        ''' </summary>
        Public Function SaveDeliveredOrderAsync(ByVal username As String, ByVal password As String, ByVal contractNumber As String, ByVal companyCode As Integer, ByVal officeCode As Integer, ByVal billSerial As String, ByVal billNumberFrom As Integer, ByVal billNumberTo As Integer, ByVal deliverDate As String, ByVal deliveredOrderID As Integer) As System.Threading.Tasks.Task(Of QuateZa.BimeService.InquiryResult) Implements QuateZa.BimeService.ITISWebService.SaveDeliveredOrderAsync
            Return MyBase.Channel.SaveDeliveredOrderAsync(username, password, contractNumber, companyCode, officeCode, billSerial, billNumberFrom, billNumberTo, deliverDate, deliveredOrderID)
        End Function
    End Class
    
End Namespace
