' Defines the request and response payloads for a service call that fetches transport orders. The
' request carries credentials, a contract number, a start/end date range and a just-unsent flag.
' The response echoes those fields and adds an evidence ID and number, a result code and message,
' and an array of TransportOrderItemModel items. Every property setter stores the new value only
' when it differs from the current one, then raises PropertyChanged so bound views refresh.
' ExtensionData keeps any elements the data-contract serializer did not recognise, so they survive
' a read-modify-send round trip. Dates stay as strings throughout, and nothing here parses or
' validates them.
Option Strict On
Option Explicit On


Namespace BimeService
    
    ''' <summary>
    ''' Request payload. The DataContract name and namespace must match the service contract
    ''' exactly, or the serializer will not map incoming or outgoing elements to this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GetTransportOrdersRequestModel", [Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web"),  _
     System.SerializableAttribute()>  _
    Public Class GetTransportOrdersRequestModel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from binary serialization under SerializableAttribute. Only the data-contract
        ''' path fills it, through the ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept a stream that lacks this member,
        ''' leaving it Nothing instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContractNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EndDateField As String
        
        ''' <summary>
        ''' A Boolean defaults to False, so a request whose flag was never set still sends False
        ''' rather than omitting the member.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private JustUnsentField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StartDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsernameField As String
        
        ''' <summary>
        ''' Hidden from property grids and designers. Unlike the data properties, its setter assigns
        ''' directly and raises no PropertyChanged.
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
        ''' With no Name given, DataMember uses the property name as the wire element name, so
        ''' renaming the property changes the contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContractNumber() As String
            Get
                Return Me.ContractNumberField
            End Get
            Set
                ' The comparison is by reference, not by content. Assigning a different string
                ' instance holding the same text as the field still counts as a change and raises
                ' the event, while assigning Nothing over Nothing does not.
                If (Object.ReferenceEquals(Me.ContractNumberField, value) <> true) Then
                    Me.ContractNumberField = value
                    Me.RaisePropertyChanged("ContractNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EndDate() As String
            Get
                Return Me.EndDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EndDateField, value) <> true) Then
                    Me.EndDateField = value
                    Me.RaisePropertyChanged("EndDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property JustUnsent() As Boolean
            Get
                Return Me.JustUnsentField
            End Get
            Set
                ' Value types compare with Equals, so setting True twice raises PropertyChanged
                ' only once.
                If (Me.JustUnsentField.Equals(value) <> true) Then
                    Me.JustUnsentField = value
                    Me.RaisePropertyChanged("JustUnsent")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Held as a plain string and sent as a data member along with the rest of the request.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The date is kept as free text; this class enforces no format or ordering against
        ''' EndDate.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StartDate() As String
            Get
                Return Me.StartDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StartDateField, value) <> true) Then
                    Me.StartDateField = value
                    Me.RaisePropertyChanged("StartDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Username() As String
            Get
                Return Me.UsernameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UsernameField, value) <> true) Then
                    Me.UsernameField = value
                    Me.RaisePropertyChanged("Username")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB's RaiseEvent does nothing when no handler is attached, so setters work without
        ''' subscribers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that derived types can notify as well. Property setters pass their own name
        ''' as a literal, and the literal must match the property name exactly for bindings to
        ''' react.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Response payload. It reuses the request's contract namespace and repeats the request fields
    ''' next to the result fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GetTransportOrdersResponseModel", [Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web"),  _
     System.SerializableAttribute()>  _
    Public Class GetTransportOrdersResponseModel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContractNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EndDateField As String
        
        ''' <summary>
        ''' If the element is absent, deserialization leaves the Integer default of 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EvidenceIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EvidenceNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' An absent result code and an explicit 0 both read as 0 here, so the two cases cannot be
        ''' told apart from this property alone.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StartDateField As String
        
        ''' <summary>
        ''' An array of item models. It stays Nothing when the response contains no such element, so
        ''' callers should check it before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransportOrderItemsField() As TransportOrderItemModel
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UsernameField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContractNumber() As String
            Get
                Return Me.ContractNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ContractNumberField, value) <> true) Then
                    Me.ContractNumberField = value
                    Me.RaisePropertyChanged("ContractNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EndDate() As String
            Get
                Return Me.EndDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EndDateField, value) <> true) Then
                    Me.EndDateField = value
                    Me.RaisePropertyChanged("EndDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EvidenceID() As Integer
            Get
                Return Me.EvidenceIDField
            End Get
            Set
                ' Equals on Integer compares values: assigning 5 over 5 raises nothing, assigning
                ' 6 over 5 raises once.
                If (Me.EvidenceIDField.Equals(value) <> true) Then
                    Me.EvidenceIDField = value
                    Me.RaisePropertyChanged("EvidenceID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EvidenceNumber() As String
            Get
                Return Me.EvidenceNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EvidenceNumberField, value) <> true) Then
                    Me.EvidenceNumberField = value
                    Me.RaisePropertyChanged("EvidenceNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultCode() As Integer
            Get
                Return Me.ResultCodeField
            End Get
            Set
                ' The same value-based check as EvidenceID. Repeated identical codes do not
                ' trigger change notification.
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
                If (Object.ReferenceEquals(Me.ResultMessageField, value) <> true) Then
                    Me.ResultMessageField = value
                    Me.RaisePropertyChanged("ResultMessage")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property StartDate() As String
            Get
                Return Me.StartDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StartDateField, value) <> true) Then
                    Me.StartDateField = value
                    Me.RaisePropertyChanged("StartDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransportOrderItems() As TransportOrderItemModel()
            Get
                Return Me.TransportOrderItemsField
            End Get
            Set
                ' The check is by array reference. Changing elements inside the current array
                ' raises no PropertyChanged; only assigning a different array instance does.
                If (Object.ReferenceEquals(Me.TransportOrderItemsField, value) <> true) Then
                    Me.TransportOrderItemsField = value
                    Me.RaisePropertyChanged("TransportOrderItems")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Username() As String
            Get
                Return Me.UsernameField
            End Get
            Set
                ' Reference comparison applies here as in the request's Username setter.
                If (Object.ReferenceEquals(Me.UsernameField, value) <> true) Then
                    Me.UsernameField = value
                    Me.RaisePropertyChanged("Username")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
