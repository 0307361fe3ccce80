' Defines three data contracts exchanged with an evidence service. EvidenceServiceModel carries a
' contract number, a start and end date, a result code and message, and an array of
' EvidenceServiceItem rows. Each row holds a bill serial and number range, export dates, bill
' counts and summed amounts. TransportOrderItemModel repeats those row fields and adds contract,
' delivery, evidence, tracking and transport-order identifiers, plus its own result code and
' message. DataContractSerializer fills the objects through their DataMember property setters,
' which raise PropertyChanged only when the stored value changes, and unrecognised incoming
' elements are kept in ExtensionData so they survive a round trip.
Namespace BimeService
    
    ''' <summary>
    ''' The contract Name and Namespace must stay exactly as the service publishes them, because
    ''' DataContractSerializer matches incoming XML by them. DebuggerStepThrough makes the debugger
    ''' step over these accessors. Serializable allows field-based formatters, which read and write
    ''' the private fields rather than the properties; that is why those fields carry OptionalField
    ''' and NonSerialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TransportOrderItemModel", [Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web"),  _
     System.SerializableAttribute()>  _
    Public Class TransportOrderItemModel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing store for ExtensionData. NonSerialized keeps it out of field-based
        ''' serialization, so unknown elements are carried only when DataContractSerializer
        ''' round-trips the object through the IExtensibleDataObject property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a field-based formatter read a stream that lacks this field, leaving
        ''' it at 0 instead of failing. A data-contract message that omits the BillNumberFrom
        ''' element likewise leaves it at 0, because the DataMember is not marked required.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BillNumberFromField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BillNumberToField As Integer
        
        ''' <summary>
        ''' String fields stay Nothing when their element is absent, so readers of BillSerial and
        ''' the other strings must allow for Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BillSerialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContractNumberField As String
        
        ''' <summary>
        ''' Dates in this contract are kept as plain strings; no parsing or format check happens
        ''' here, so the text is exactly what the service sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DeliverDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EvidenceIDField As Long
        
        ''' <summary>
        ''' Nothing when the element is missing or nil, and a zero-length array when the element is
        ''' present with no entries, so callers should test for Nothing before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GlobalTransportOrderIDsField() As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemNumberField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MaxExportDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MinExportDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumBillCanceledField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumBillExportedField As Integer
        
        ''' <summary>
        ''' The class stores the code without interpreting it; any meaning comes from the service,
        ''' and the value is 0 if the element was not sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultMessageField As String
        
        ''' <summary>
        ''' Monetary totals are 64-bit Long values passed through unchanged; nothing here adds or
        ''' checks them against each other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumFreightField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumLoadPriceField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumMainInsuranceFeeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumMunicipalAmountField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumTaxAmountField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrackingCodeField As Long
        
        ''' <summary>
        ''' Browsable(False) hides this member from property grids and designers. Unlike the data
        ''' members, its setter has no change check and raises no event, because it exists only for
        ''' the serializer.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = Value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name or Order given, the XML element name is the property name and members are
        ''' written in alphabetical order, which matches the field declarations. Renaming a property
        ''' therefore changes what goes on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BillNumberFrom() As Integer
            Get
                Return Me.BillNumberFromField
            End Get
            Set
                ' Value-type setters compare with Equals, so assigning the current value is a
                ' no-op. For example, if BillNumberFrom is 5, assigning 5 raises nothing, while
                ' assigning 6 stores 6 and raises PropertyChanged with "BillNumberFrom".
                If (Me.BillNumberFromField.Equals(value) <> true) Then
                    Me.BillNumberFromField = value
                    ' The literal must match the property name exactly, because binding listeners
                    ' look the property up by this string; renaming the property means updating
                    ' the string too.
                    Me.RaisePropertyChanged("BillNumberFrom")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BillNumberTo() As Integer
            Get
                Return Me.BillNumberToField
            End Get
            Set
                If (Me.BillNumberToField.Equals(value) <> true) Then
                    Me.BillNumberToField = value
                    Me.RaisePropertyChanged("BillNumberTo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BillSerial() As String
            Get
                Return Me.BillSerialField
            End Get
            Set
                ' String setters compare references, not text. A different String instance holding
                ' the same characters counts as a change and raises the event, while assigning
                ' Nothing when the field is already Nothing does nothing.
                If (Object.ReferenceEquals(Me.BillSerialField, value) <> true) Then
                    Me.BillSerialField = value
                    Me.RaisePropertyChanged("BillSerial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContractNumber() As String
            Get
                Return Me.ContractNumberField
            End Get
            Set
                ' ContractNumber appears on both TransportOrderItemModel and EvidenceServiceModel
                ' with the same element name, but the two objects are independent and nothing here
                ' copies one into the other.
                If (Object.ReferenceEquals(Me.ContractNumberField, value) <> true) Then
                    Me.ContractNumberField = value
                    Me.RaisePropertyChanged("ContractNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DeliverDate() As String
            Get
                Return Me.DeliverDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DeliverDateField, value) <> true) Then
                    Me.DeliverDateField = value
                    Me.RaisePropertyChanged("DeliverDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EvidenceID() As Long
            Get
                Return Me.EvidenceIDField
            End Get
            Set
                ' EvidenceID is a Long that is only stored, so 0 means either that the service
                ' sent 0 or that the element was missing; the class cannot tell which.
                If (Me.EvidenceIDField.Equals(value) <> true) Then
                    Me.EvidenceIDField = value
                    Me.RaisePropertyChanged("EvidenceID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GlobalTransportOrderIDs() As Long()
            Get
                Return Me.GlobalTransportOrderIDsField
            End Get
            Set
                ' Because the check is on the array reference, changing elements inside the
                ' existing array raises no event. Assign a new array to get a notification.
                If (Object.ReferenceEquals(Me.GlobalTransportOrderIDsField, value) <> true) Then
                    Me.GlobalTransportOrderIDsField = value
                    Me.RaisePropertyChanged("GlobalTransportOrderIDs")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ItemNumber() As Integer
            Get
                Return Me.ItemNumberField
            End Get
            Set
                ' ItemNumber is an Integer copied as received; nothing enforces uniqueness or
                ' ordering across items.
                If (Me.ItemNumberField.Equals(value) <> true) Then
                    Me.ItemNumberField = value
                    Me.RaisePropertyChanged("ItemNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MaxExportDate() As String
            Get
                Return Me.MaxExportDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MaxExportDateField, value) <> true) Then
                    Me.MaxExportDateField = value
                    Me.RaisePropertyChanged("MaxExportDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MinExportDate() As String
            Get
                Return Me.MinExportDateField
            End Get
            Set
                ' MinExportDate and MaxExportDate are independent strings; no check here keeps the
                ' minimum at or before the maximum.
                If (Object.ReferenceEquals(Me.MinExportDateField, value) <> true) Then
                    Me.MinExportDateField = value
                    Me.RaisePropertyChanged("MinExportDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumBillCanceled() As Integer
            Get
                Return Me.NumBillCanceledField
            End Get
            Set
                ' NumBillCanceled and NumBillExported are separate counts; nothing ties them to
                ' the BillNumberFrom..BillNumberTo range.
                If (Me.NumBillCanceledField.Equals(value) <> true) Then
                    Me.NumBillCanceledField = value
                    Me.RaisePropertyChanged("NumBillCanceled")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumBillExported() As Integer
            Get
                Return Me.NumBillExportedField
            End Get
            Set
                If (Me.NumBillExportedField.Equals(value) <> true) Then
                    Me.NumBillExportedField = value
                    Me.RaisePropertyChanged("NumBillExported")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultCode() As Integer
            Get
                Return Me.ResultCodeField
            End Get
            Set
                ' ResultCode and ResultMessage travel alongside the data fields, so a caller has
                ' to read them to know whether the rest of the object was filled by the service.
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
        Public Property SumFreight() As Long
            Get
                Return Me.SumFreightField
            End Get
            Set
                If (Me.SumFreightField.Equals(value) <> true) Then
                    Me.SumFreightField = value
                    Me.RaisePropertyChanged("SumFreight")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumLoadPrice() As Long
            Get
                Return Me.SumLoadPriceField
            End Get
            Set
                If (Me.SumLoadPriceField.Equals(value) <> true) Then
                    Me.SumLoadPriceField = value
                    Me.RaisePropertyChanged("SumLoadPrice")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumMainInsuranceFee() As Long
            Get
                Return Me.SumMainInsuranceFeeField
            End Get
            Set
                ' Each of the Sum properties follows the same value-type pattern: an equal value
                ' is ignored, and a different one is stored and announced.
                If (Me.SumMainInsuranceFeeField.Equals(value) <> true) Then
                    Me.SumMainInsuranceFeeField = value
                    Me.RaisePropertyChanged("SumMainInsuranceFee")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumMunicipalAmount() As Long
            Get
                Return Me.SumMunicipalAmountField
            End Get
            Set
                If (Me.SumMunicipalAmountField.Equals(value) <> true) Then
                    Me.SumMunicipalAmountField = value
                    Me.RaisePropertyChanged("SumMunicipalAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumTaxAmount() As Long
            Get
                Return Me.SumTaxAmountField
            End Get
            Set
                If (Me.SumTaxAmountField.Equals(value) <> true) Then
                    Me.SumTaxAmountField = value
                    Me.RaisePropertyChanged("SumTaxAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrackingCode() As Long
            Get
                Return Me.TrackingCodeField
            End Get
            Set
                ' TrackingCode is a Long identifier, not a string, so any leading zeros in an
                ' external form of the code cannot be represented here.
                If (Me.TrackingCodeField.Equals(value) <> true) Then
                    Me.TrackingCodeField = value
                    Me.RaisePropertyChanged("TrackingCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on whichever thread calls the setter; no marshalling to a UI
        ''' thread happens here. While the serializer is filling a fresh object, no handlers are
        ''' attached yet, so the setters simply store values.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived classes can announce changes. VB's RaiseEvent does nothing when
        ''' there are no subscribers, so no null check is needed before raising.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope returned for a contract and date range: a result code and message plus a list of
    ''' per-row summaries. The same attribute rules as above apply, and the Name and Namespace must
    ''' match the service's schema.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EvidenceServiceModel", [Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web"),  _
     System.SerializableAttribute()>  _
    Public Class EvidenceServiceModel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same extension-data arrangement as in TransportOrderItemModel: excluded from field-based
        ''' serialization and used only by the data-contract serializer.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContractNumberField As String
        
        ''' <summary>
        ''' EndDate and StartDate are stored as strings with no parsing, and the class does not
        ''' compare them, so an inverted range is accepted as is.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EndDateField As String
        
        ''' <summary>
        ''' Each array element is read as an EvidenceServiceItem contract in the same XML namespace.
        ''' The array is Nothing when the element is missing, so test it before looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EvidenceServiceItemsField() As EvidenceServiceItem
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StartDateField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = Value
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
        Public Property EvidenceServiceItems() As EvidenceServiceItem()
            Get
                Return Me.EvidenceServiceItemsField
            End Get
            Set
                ' Identity comparison again: replacing the array raises EvidenceServiceItems, but
                ' adding or changing rows inside the same array does not.
                If (Object.ReferenceEquals(Me.EvidenceServiceItemsField, value) <> true) Then
                    Me.EvidenceServiceItemsField = value
                    Me.RaisePropertyChanged("EvidenceServiceItems")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResultCode() As Integer
            Get
                Return Me.ResultCodeField
            End Get
            Set
                ' A changed ResultCode raises its own notification, independent of ResultMessage;
                ' a listener that needs both must handle two events.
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
                ' StartDate follows the string pattern: a new String instance with the same text
                ' is treated as a change.
                If (Object.ReferenceEquals(Me.StartDateField, value) <> true) Then
                    Me.StartDateField = value
                    Me.RaisePropertyChanged("StartDate")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Row type held in EvidenceServiceModel.EvidenceServiceItems. It has the bill and amount
    ''' fields of TransportOrderItemModel but no identifiers, result code or message, so a row's
    ''' outcome is known only from the enclosing model.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EvidenceServiceItem", [Namespace]:="http://schemas.datacontract.org/2004/07/TransportInsurance.Server.Web"),  _
     System.SerializableAttribute()>  _
    Public Class EvidenceServiceItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds unknown row-level elements so that re-serializing a row keeps them; field-based
        ''' formatters drop it because it is NonSerialized.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Same OptionalField rule: a missing field or element leaves BillNumberFrom at 0, which
        ''' cannot be told apart from a real 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BillNumberFromField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BillNumberToField As Integer
        
        ''' <summary>
        ''' BillSerial stays Nothing when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BillSerialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemNumberField As Integer
        
        ''' <summary>
        ''' Export dates arrive as strings and are never converted here; any date logic belongs to
        ''' the caller.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MaxExportDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MinExportDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumBillCanceledField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumBillExportedField As Integer
        
        ''' <summary>
        ''' Row amounts are Long values as sent; the enclosing model does not total them, so any
        ''' aggregate must be computed by the caller.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumFreightField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumLoadPriceField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumMainInsuranceFeeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumMunicipalAmountField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SumTaxAmountField As Long
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = Value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BillNumberFrom() As Integer
            Get
                Return Me.BillNumberFromField
            End Get
            Set
                ' An unchanged value raises nothing. For example, assigning 10 when BillNumberFrom
                ' already holds 10 leaves the field alone and fires no event.
                If (Me.BillNumberFromField.Equals(value) <> true) Then
                    Me.BillNumberFromField = value
                    Me.RaisePropertyChanged("BillNumberFrom")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BillNumberTo() As Integer
            Get
                Return Me.BillNumberToField
            End Get
            Set
                If (Me.BillNumberToField.Equals(value) <> true) Then
                    Me.BillNumberToField = value
                    Me.RaisePropertyChanged("BillNumberTo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BillSerial() As String
            Get
                Return Me.BillSerialField
            End Get
            Set
                ' Reference comparison means a deserialized copy of the same text still raises
                ' BillSerial, because it is a different String instance.
                If (Object.ReferenceEquals(Me.BillSerialField, value) <> true) Then
                    Me.BillSerialField = value
                    Me.RaisePropertyChanged("BillSerial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ItemNumber() As Integer
            Get
                Return Me.ItemNumberField
            End Get
            Set
                If (Me.ItemNumberField.Equals(value) <> true) Then
                    Me.ItemNumberField = value
                    Me.RaisePropertyChanged("ItemNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MaxExportDate() As String
            Get
                Return Me.MaxExportDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MaxExportDateField, value) <> true) Then
                    Me.MaxExportDateField = value
                    Me.RaisePropertyChanged("MaxExportDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MinExportDate() As String
            Get
                Return Me.MinExportDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MinExportDateField, value) <> true) Then
                    Me.MinExportDateField = value
                    Me.RaisePropertyChanged("MinExportDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumBillCanceled() As Integer
            Get
                Return Me.NumBillCanceledField
            End Get
            Set
                ' Counts are Integer; the setter performs no range check, so negative values are
                ' stored as given.
                If (Me.NumBillCanceledField.Equals(value) <> true) Then
                    Me.NumBillCanceledField = value
                    Me.RaisePropertyChanged("NumBillCanceled")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NumBillExported() As Integer
            Get
                Return Me.NumBillExportedField
            End Get
            Set
                If (Me.NumBillExportedField.Equals(value) <> true) Then
                    Me.NumBillExportedField = value
                    Me.RaisePropertyChanged("NumBillExported")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumFreight() As Long
            Get
                Return Me.SumFreightField
            End Get
            Set
                ' Value-type pattern: Long.Equals decides whether to store and notify.
                If (Me.SumFreightField.Equals(value) <> true) Then
                    Me.SumFreightField = value
                    Me.RaisePropertyChanged("SumFreight")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumLoadPrice() As Long
            Get
                Return Me.SumLoadPriceField
            End Get
            Set
                If (Me.SumLoadPriceField.Equals(value) <> true) Then
                    Me.SumLoadPriceField = value
                    Me.RaisePropertyChanged("SumLoadPrice")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumMainInsuranceFee() As Long
            Get
                Return Me.SumMainInsuranceFeeField
            End Get
            Set
                If (Me.SumMainInsuranceFeeField.Equals(value) <> true) Then
                    Me.SumMainInsuranceFeeField = value
                    Me.RaisePropertyChanged("SumMainInsuranceFee")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumMunicipalAmount() As Long
            Get
                Return Me.SumMunicipalAmountField
            End Get
            Set
                ' SumMunicipalAmount and SumTaxAmount are kept separately; the row offers no
                ' combined total.
                If (Me.SumMunicipalAmountField.Equals(value) <> true) Then
                    Me.SumMunicipalAmountField = value
                    Me.RaisePropertyChanged("SumMunicipalAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SumTaxAmount() As Long
            Get
                Return Me.SumTaxAmountField
            End Get
            Set
                If (Me.SumTaxAmountField.Equals(value) <> true) Then
                    Me.SumTaxAmountField = value
                    Me.RaisePropertyChanged("SumTaxAmount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners subscribe here per row. Replacing a row in the enclosing array notifies only
        ''' through EvidenceServiceModel, not through this event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every DataMember setter in this row funnels through this method, so it is the one place
        ''' where change notifications for the row are raised.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
