' Holds two serializable data contracts, RadTaeidDataCnt and RadTaeidGoodCnt, that carry a record
' and its list of goods between this client and a service endpoint. RadTaeidDataCnt has scalar
' fields plus a Goods array of RadTaeidGoodCnt, so one record can nest any number of goods
' entries. Each data member is a property backed by a private field. Its setter stores a new value
' and raises PropertyChanged only when the value differs from the stored one, so bound views
' refresh on real changes. Both classes keep unrecognized incoming members in ExtensionData, so
' those members survive a read-then-write round trip.
Option Strict On
Option Explicit On


Namespace SazmanService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RadTaeidDataCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Da"& _ 
        "ta"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ValidaitonFaultItem)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ValidaitonFaultItem())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ServiceInternalFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InquiryInsuranceEndorsmentResultCnt())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(PersonInquiryFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Object())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(TradeDocInformationSealsCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InquiryInsuranceEndorsmentResultCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ValidationFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(AccessControlFault)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Person)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RealPerson)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(LegalPerson)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLadingKhordehBar())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLadingKhordehBar)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(OnTheWayRefueling)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(DriverInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLadingFullInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Company)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(TradeDocInformationSealsCnt())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(FreighterInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(GoodFullInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(GoodFullInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(TradeDocInformationContainerCnt())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(GoodInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(GoodInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(TradeDocInformationGoodsCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(TradeDocInformationGoodsCnt())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(TradeDocInformationContainerCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Custom)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(PersianDate)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(PersianMonth)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLading)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InquiryResponse)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(PersonInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(PersonType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(CheckWaybillAssignCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(OrfOstanCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InsuranceCompanyEnum)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InquiryResultCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InquiryInsuranceResultCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(CompanyBranch)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ResponseItem)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(PostalCodeInquiryResponseType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ResponseType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(TradeDocInformationCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Receipt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(ReceiptType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLadingInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLadingStatus)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(FreighterInfoFull)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLadingFullInfo())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RadTaeidGoodCnt())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RadTaeidGoodCnt)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RadTaeidDataCnt())),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BillOfLadingInfo)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RadTaeidCnt))>  _
    Partial Public Class RadTaeidDataCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing store for ExtensionData. NonSerialized keeps it out of formatter-based
        ''' serialization, while the data contract serializer reads and writes it through the
        ''' IExtensibleDataObject property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Typed as an array of Object, so each element's concrete type must be resolvable when it
        ''' is read or written. The long KnownType list on the class serves that purpose, and an
        ''' element whose type is not in the list is rejected by the serializer.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Alter_Status_TimeField() As Object
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept payloads that lack this field.
        ''' The field then keeps its default, 0 for an Integer.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BarNumberField As Integer
        
        ''' <summary>
        ''' Like BarNumberField, this is an Integer that stays 0 when absent, so a received 0 cannot
        ''' be told apart from a missing value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BarnameIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CarrierField As String
        
        ''' <summary>
        ''' Stored as a String, unlike the Integer BarnameID, so an absent value reads as Nothing
        ''' rather than 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Carrier_IDField As String
        
        ''' <summary>
        ''' Times and dates in this class are plain strings, so no format is checked on assignment
        ''' and whatever text arrives is stored as is.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Confirm_TimeField As String
        
        ''' <summary>
        ''' Defaults to False, so callers see an absent value and an explicit False the same way.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ConfirmedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Driver_First_NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Driver_Last_NameField As String
        
        ''' <summary>
        ''' Postal codes are kept as strings, so leading zeros survive. Nothing here checks their
        ''' length or digits.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private From_PostCodeField As String
        
        ''' <summary>
        ''' Holds the nested goods entries. It is Nothing when the message carried no Goods element,
        ''' which is not the same as an empty array.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodsField() As RadTaeidGoodCnt
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IssueDateField As String
        
        ''' <summary>
        ''' Identifiers are strings, so each keeps exactly the text received, including any leading
        ''' zeros or spaces.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private National_IDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Receiver_National_IDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Sender_National_IDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private To_PostCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TraceCodeField As String
        
        ''' <summary>
        ''' Another string identifier, which is Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Warehouse_IDField As String
        
        '''<summary>
        '''Gets or sets the extension data for this object. This property provides access to additional data that was returned from the endpoint but is not reflected in the client data contract.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' A plain assignment with no change check and no PropertyChanged notification,
                ' unlike every data member setter below.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no arguments, DataMember uses the property name as the element name and marks it
        ''' not required. A missing element therefore leaves the backing field at its default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Alter_Status_Time() As Object()
            Get
                Return Me.Alter_Status_TimeField
            End Get
            Set
                ' Compares by reference. Replacing the array with a new one that holds the same
                ' elements still raises the event, while changing elements inside the current
                ' array raises nothing.
                If (Object.ReferenceEquals(Me.Alter_Status_TimeField, value) <> true) Then
                    Me.Alter_Status_TimeField = value
                    ' The string passed must match the property name exactly, because listeners
                    ' such as data binding use it to decide which property to read again.
                    Me.RaisePropertyChanged("Alter_Status_Time")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BarNumber() As Integer
            Get
                Return Me.BarNumberField
            End Get
            Set
                ' Integers are compared by value. Setting 5 when the field already holds 5 does
                ' nothing, while going from 0 to 5 stores 5 and raises BarNumber.
                If (Me.BarNumberField.Equals(value) <> true) Then
                    Me.BarNumberField = value
                    Me.RaisePropertyChanged("BarNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BarnameID() As Integer
            Get
                Return Me.BarnameIDField
            End Get
            Set
                ' Same value check as BarNumber, so repeated assignments of one ID cause a single
                ' notification at most.
                If (Me.BarnameIDField.Equals(value) <> true) Then
                    Me.BarnameIDField = value
                    Me.RaisePropertyChanged("BarnameID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Carrier() As String
            Get
                Return Me.CarrierField
            End Get
            Set
                ' Strings are compared by reference, not content. Assigning a different String
                ' instance with the same text still stores it and raises Carrier, while assigning
                ' Nothing over Nothing does not.
                If (Object.ReferenceEquals(Me.CarrierField, value) <> true) Then
                    Me.CarrierField = value
                    Me.RaisePropertyChanged("Carrier")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Carrier_ID() As String
            Get
                Return Me.Carrier_IDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.Carrier_IDField, value) <> true) Then
                    Me.Carrier_IDField = value
                    Me.RaisePropertyChanged("Carrier_ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Confirm_Time() As String
            Get
                Return Me.Confirm_TimeField
            End Get
            Set
                ' No parsing happens here, so any text, including an empty string, is accepted and
                ' stored.
                If (Object.ReferenceEquals(Me.Confirm_TimeField, value) <> true) Then
                    Me.Confirm_TimeField = value
                    Me.RaisePropertyChanged("Confirm_Time")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Confirmed() As Boolean
            Get
                Return Me.ConfirmedField
            End Get
            Set
                ' A Boolean compared by value, so setting True twice raises the event only the
                ' first time.
                If (Me.ConfirmedField.Equals(value) <> true) Then
                    Me.ConfirmedField = value
                    Me.RaisePropertyChanged("Confirmed")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Driver_First_Name() As String
            Get
                Return Me.Driver_First_NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.Driver_First_NameField, value) <> true) Then
                    Me.Driver_First_NameField = value
                    Me.RaisePropertyChanged("Driver_First_Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Driver_Last_Name() As String
            Get
                Return Me.Driver_Last_NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.Driver_Last_NameField, value) <> true) Then
                    Me.Driver_Last_NameField = value
                    Me.RaisePropertyChanged("Driver_Last_Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property From_PostCode() As String
            Get
                Return Me.From_PostCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.From_PostCodeField, value) <> true) Then
                    Me.From_PostCodeField = value
                    Me.RaisePropertyChanged("From_PostCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Goods() As RadTaeidGoodCnt()
            Get
                Return Me.GoodsField
            End Get
            Set
                ' Only the array reference is watched. Adding or swapping items inside Goods after
                ' assignment sends no notification, so callers must assign a new array to signal a
                ' change.
                If (Object.ReferenceEquals(Me.GoodsField, value) <> true) Then
                    Me.GoodsField = value
                    Me.RaisePropertyChanged("Goods")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IssueDate() As String
            Get
                Return Me.IssueDateField
            End Get
            Set
                ' The issue date is text like Confirm_Time, with no date type or format enforced.
                If (Object.ReferenceEquals(Me.IssueDateField, value) <> true) Then
                    Me.IssueDateField = value
                    Me.RaisePropertyChanged("IssueDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property National_ID() As String
            Get
                Return Me.National_IDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.National_IDField, value) <> true) Then
                    Me.National_IDField = value
                    Me.RaisePropertyChanged("National_ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Receiver_National_ID() As String
            Get
                Return Me.Receiver_National_IDField
            End Get
            Set
                ' The receiver and sender IDs use separate fields, so setting one never touches or
                ' notifies the other.
                If (Object.ReferenceEquals(Me.Receiver_National_IDField, value) <> true) Then
                    Me.Receiver_National_IDField = value
                    Me.RaisePropertyChanged("Receiver_National_ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Sender_National_ID() As String
            Get
                Return Me.Sender_National_IDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.Sender_National_IDField, value) <> true) Then
                    Me.Sender_National_IDField = value
                    Me.RaisePropertyChanged("Sender_National_ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Serial() As String
            Get
                Return Me.SerialField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SerialField, value) <> true) Then
                    Me.SerialField = value
                    Me.RaisePropertyChanged("Serial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property To_PostCode() As String
            Get
                Return Me.To_PostCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.To_PostCodeField, value) <> true) Then
                    Me.To_PostCodeField = value
                    Me.RaisePropertyChanged("To_PostCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TraceCode() As String
            Get
                Return Me.TraceCodeField
            End Get
            Set
                ' Follows the same reference check as the other string setters.
                If (Object.ReferenceEquals(Me.TraceCodeField, value) <> true) Then
                    Me.TraceCodeField = value
                    Me.RaisePropertyChanged("TraceCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Warehouse_ID() As String
            Get
                Return Me.Warehouse_IDField
            End Get
            Set
                ' This is the last data member, and its setter follows the same store-then-notify
                ' order, so handlers always read the new value.
                If (Object.ReferenceEquals(Me.Warehouse_IDField, value) <> true) Then
                    Me.Warehouse_IDField = value
                    Me.RaisePropertyChanged("Warehouse_ID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic creates a hidden PropertyChangedEvent delegate field for this event, and
        ''' RaisePropertyChanged reads that field directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so code in other parts of this partial class or in subclasses can raise
        ''' notifications for their own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the delegate to a local first, so a handler removed on another thread between
            ' the null test and the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and the call is skipped, so setters work
            ' without any listener attached.
            If (Not (propertyChanged) Is Nothing) Then
                ' Passes Me as sender and a new args object per call. Handlers run synchronously
                ' on the setter's thread before the setter returns.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RadTaeidGoodCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Da"& _ 
        "ta"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RadTaeidGoodCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in RadTaeidDataCnt: it holds unknown members for each goods entry on its
        ''' own, and formatter-based serialization skips it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Integer ID that stays 0 when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Good_IDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Good_NameField As String
        
        ''' <summary>
        ''' Integer weight, 0 when absent. This class records no unit and no range check, so
        ''' negative values are stored as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WeightField As Integer
        
        '''<summary>
        '''Gets or sets the extension data for this object. This property provides access to additional data that was returned from the endpoint but is not reflected in the client data contract.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Replaces the stored extension data without a change check or notification.
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Good_ID() As Integer
            Get
                Return Me.Good_IDField
            End Get
            Set
                ' Value comparison, so reassigning the same ID raises nothing.
                If (Me.Good_IDField.Equals(value) <> true) Then
                    Me.Good_IDField = value
                    Me.RaisePropertyChanged("Good_ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Good_Name() As String
            Get
                Return Me.Good_NameField
            End Get
            Set
                ' Reference comparison, so an equal name held in another String instance still
                ' counts as a change and raises Good_Name.
                If (Object.ReferenceEquals(Me.Good_NameField, value) <> true) Then
                    Me.Good_NameField = value
                    Me.RaisePropertyChanged("Good_Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Weight() As Integer
            Get
                Return Me.WeightField
            End Get
            Set
                ' Going from 0 to 1200 stores 1200 and raises Weight, while setting 1200 again
                ' does nothing.
                If (Me.WeightField.Equals(value) <> true) Then
                    Me.WeightField = value
                    Me.RaisePropertyChanged("Weight")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each goods entry has its own event, so a listener on the parent record is not told when
        ''' a nested entry's property changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same local copy as in RadTaeidDataCnt, for the same reason.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Notifies with this goods entry as the sender, not the record that holds it in
                ' its Goods array.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
