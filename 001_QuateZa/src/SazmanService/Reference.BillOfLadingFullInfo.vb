' Defines two data-contract types, ResponseItem and BillOfLadingFullInfo, that carry values
' between a service and its callers. Each keeps every value in a private backing field marked
' OptionalField and exposes it through a DataMember property, so DataContractSerializer reads and
' writes through the property accessors rather than the fields. Every DataMember setter compares
' the incoming value with the stored one, assigns only when they differ, and then calls
' RaisePropertyChanged, which fires INotifyPropertyChanged with a name looked up from
' Protection.StringTable. Elements in incoming data that match no member are kept in ExtensionData
' through IExtensibleDataObject, so they can be written back out unchanged.
Namespace SazmanService
    
    ''' <summary>
    ''' The DataContract Namespace and Name, not the VB class or namespace name, are what identify
    ''' this type in serialized data, so a peer matches it only when both strings agree exactly.
    ''' DebuggerStepThrough makes the debugger step over these accessors. Serializable also allows
    ''' field-based formatters to handle the type, but DataContractSerializer gives the DataContract
    ''' attribute precedence when both are present.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Response", Name:="ResponseItem"),  _
     System.SerializableAttribute()>  _
    Public Class ResponseItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps field-based formatters from writing this field. It is filled only
        ''' through ExtensionData, by the data-contract serializer when it reads elements it cannot
        ''' map to a member.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a field-based formatter accept a stream that has no value for this
        ''' field, leaving it at its default (Nothing here) instead of failing. For data-contract
        ''' serialization, the DataMember attribute on the property is what counts.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorrectPersonInfoField As Person
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InitialPersonInfoField As Person
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostalCodeInquiryResponseField As PostalCodeInquiryResponseType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RelatedAddressToPostalCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponseMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponseTypeField As ResponseType
        
        ''' <summary>
        ''' Browsable(false) hides this member from property grids. During reading, the serializer
        ''' stores any unrecognised elements here and writes them back on output, so a round trip
        ''' through this contract does not drop members it does not know. Unlike the DataMember
        ''' properties, this setter raises no change event.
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
        ''' DataMember with no Name uses the property name as the element name, so renaming the
        ''' property changes the serialized form. The serializer calls this setter while reading, so
        ''' a handler attached beforehand would be notified for each member read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CorrectPersonInfo() As Person
            Get
                Return Me.CorrectPersonInfoField
            End Get
            Set
                ' Comparison is by reference. Assigning the same Person instance again is skipped
                ' with no event, and Nothing over Nothing raises nothing. A different instance
                ' with identical contents still counts as a change and raises one event.
                If (Object.ReferenceEquals(Me.CorrectPersonInfoField, value) <> true) Then
                    Me.CorrectPersonInfoField = value
                    ' The name sent to listeners is fetched from Protection.StringTable by a
                    ' numeric key rather than written as text here. Renaming the property
                    ' therefore leaves the reported name as whatever the table returns for that
                    ' key. Each setter passes its own key.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148002))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InitialPersonInfo() As Person
            Get
                Return Me.InitialPersonInfoField
            End Get
            Set
                ' InitialPersonInfo and CorrectPersonInfo are held independently, so setting one
                ' never touches or copies into the other. The same instance may be assigned to
                ' both, and nothing here prevents it.
                If (Object.ReferenceEquals(Me.InitialPersonInfoField, value) <> true) Then
                    Me.InitialPersonInfoField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148037))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PostalCodeInquiryResponse() As PostalCodeInquiryResponseType
            Get
                Return Me.PostalCodeInquiryResponseField
            End Get
            Set
                ' This member is compared with Equals on the stored value rather than by
                ' reference, so assigning a value equal to the one already held raises no event.
                If (Me.PostalCodeInquiryResponseField.Equals(value) <> true) Then
                    Me.PostalCodeInquiryResponseField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148072))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RelatedAddressToPostalCode() As String
            Get
                Return Me.RelatedAddressToPostalCodeField
            End Get
            Set
                ' For strings, reference comparison means a string built at run time with the same
                ' characters as the stored one still counts as a change and raises the event.
                ' Re-assigning the very same string object does not.
                If (Object.ReferenceEquals(Me.RelatedAddressToPostalCodeField, value) <> true) Then
                    Me.RelatedAddressToPostalCodeField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148123))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResponseMessage() As String
            Get
                Return Me.ResponseMessageField
            End Get
            Set
                ' This follows the same string rule. Any switch between Nothing and a string, in
                ' either direction, is a change and raises one event.
                If (Object.ReferenceEquals(Me.ResponseMessageField, value) <> true) Then
                    Me.ResponseMessageField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148176))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ResponseType() As ResponseType
            Get
                Return Me.ResponseTypeField
            End Get
            Set
                ' This uses Equals, as the numeric members do, so setting the value already held
                ' leaves the field alone and raises nothing.
                If (Me.ResponseTypeField.Equals(value) <> true) Then
                    Me.ResponseTypeField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148207))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously inside the setter, after the backing field already holds the
        ''' new value, so a handler reading the property sees the new value. An exception thrown by
        ''' a handler propagates out of the setter after the assignment has happened.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is Protected, so only this class and derived classes can raise the event. VB
        ''' RaiseEvent does nothing when no handler is attached, which lets the setters call it
        ''' without checking.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is always this instance. The name is whatever string the calling setter
            ' passed, unchanged.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The contract Name is the constant concatenation "BillOfLading" &amp; "FullInfo". Its
    ''' namespace lacks the Response suffix used by ResponseItem, so the two contracts sit in
    ''' different XML namespaces, and a peer must use each one exactly.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="BillOfLading"& _ 
        "FullInfo"),  _
     System.SerializableAttribute()>  _
    Public Class BillOfLadingFullInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This plays the same role as the field of that name in ResponseItem: field-based
        ''' formatting skips it, and only the serializer fills it through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Every field in this class is OptionalField, so a field-based stream that lacks any of
        ''' them leaves that field at its type default: Nothing for the strings, the GoodInfoList
        ''' array and the Person, Company, Custom and DriverInfo objects; 0 for the numeric ones;
        ''' False for RobariField.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ChangeStatusDateField As PersianDate
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyField As Company
        
        ''' <summary>
        ''' The two commission members and TotalCost are Double. Cost, InsuranceCost, Number and
        ''' ShomarehHavalehAnbarNaft are Long. The remaining cost and code members are Integer, so a
        ''' larger value must be converted before it is stored, and VB conversion of an out-of-range
        ''' value, for example CInt(3000000000L), throws OverflowException.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyCommissionField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyCommissionPercentField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CostField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomInfoField As Custom
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DestinationCityCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DestinationCityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DischargeCostField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DriverCommissionField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstDriverField As DriverInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FreighterFullInfoField As FreighterInfo
        
        ''' <summary>
        ''' The field keeps the array reference the caller supplied, with no copy made here, so the
        ''' caller and this object share the same array and its elements.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodInfoListField() As GoodFullInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceCompanyField As InsuranceCompanyEnum
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceCostField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IssuDateField As PersianDate
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IssueTimeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KalaDescField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LanderTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LanderTypeCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingCostField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MasterBillofLadingTraceCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumberField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginCityCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginCityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayanehCostField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverField As Person
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RobariField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderField As Person
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomarehHavalehAnbarNaftField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusField As BillOfLadingStatus
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalCostField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TraceCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransitTypeTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransitTypecodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WeighbridgeCostField As Integer
        
        ''' <summary>
        ''' This member alone starts with a lowercase letter. Because DataMember takes the property
        ''' name, the element is named exactly secondDriver, and data-contract element names are
        ''' case-sensitive, so capitalising the property would stop it matching data that uses this
        ''' name.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private secondDriverField As DriverInfo
        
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
        Public Property ChangeStatusDate() As PersianDate
            Get
                Return Me.ChangeStatusDateField
            End Get
            Set
                ' Compared by reference, so only assigning a different PersianDate object counts
                ' as a change. Any edit made inside the object already held raises no event from
                ' this class.
                If (Object.ReferenceEquals(Me.ChangeStatusDateField, value) <> true) Then
                    Me.ChangeStatusDateField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(24153))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Company() As Company
            Get
                Return Me.CompanyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CompanyField, value) <> true) Then
                    Me.CompanyField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148232))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyCommission() As Double
            Get
                Return Me.CompanyCommissionField
            End Get
            Set
                ' Double.Equals decides the change. For example, 12.5 over 12.5 raises nothing.
                ' Double.NaN over NaN also raises nothing, because Equals treats NaN as equal to
                ' itself, unlike the = operator. 0.0 over -0.0 raises nothing, because they
                ' compare equal.
                If (Me.CompanyCommissionField.Equals(value) <> true) Then
                    Me.CompanyCommissionField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(143912))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyCommissionPercent() As Double
            Get
                Return Me.CompanyCommissionPercentField
            End Get
            Set
                If (Me.CompanyCommissionPercentField.Equals(value) <> true) Then
                    Me.CompanyCommissionPercentField = value
                    ' The percentage and CompanyCommission are stored independently. Nothing here
                    ' derives one from the other or from Cost, so a caller changing one must set
                    ' the other itself if they are meant to agree.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(143947))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Cost() As Long
            Get
                Return Me.CostField
            End Get
            Set
                ' Long.Equals: for example, 5 over 5 raises no event, while 5 over 6 stores 6 and
                ' raises one. The class computes no member from the others, so setting Cost,
                ' LoadingCost, Tax or any other cost leaves TotalCost as it was.
                If (Me.CostField.Equals(value) <> true) Then
                    Me.CostField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(143996))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CustomInfo() As Custom
            Get
                Return Me.CustomInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CustomInfoField, value) <> true) Then
                    Me.CustomInfoField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144005))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
                ' Like every string member here, Description is stored as given, with no trimming,
                ' length check or Nothing check.
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(24023))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DestinationCityCode() As Integer
            Get
                Return Me.DestinationCityCodeField
            End Get
            Set
                ' DestinationCityCode and DestinationCityName are separate members. Nothing here
                ' keeps the code and name consistent, so changing one leaves the other stale
                ' unless the caller sets both.
                If (Me.DestinationCityCodeField.Equals(value) <> true) Then
                    Me.DestinationCityCodeField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144026))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DestinationCityName() As String
            Get
                Return Me.DestinationCityNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DestinationCityNameField, value) <> true) Then
                    Me.DestinationCityNameField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148247))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DischargeCost() As Integer
            Get
                Return Me.DischargeCostField
            End Get
            Set
                If (Me.DischargeCostField.Equals(value) <> true) Then
                    Me.DischargeCostField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(26336))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DriverCommission() As Integer
            Get
                Return Me.DriverCommissionField
            End Get
            Set
                If (Me.DriverCommissionField.Equals(value) <> true) Then
                    Me.DriverCommissionField = value
                    ' DriverCommission is an Integer, while CompanyCommission is a Double, so
                    ' fractional values can be carried only by the latter. A Double assigned here
                    ' must be converted first, and VB rounds such conversions to the nearest even
                    ' integer, for example CInt(2.5) gives 2.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144065))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstDriver() As DriverInfo
            Get
                Return Me.FirstDriverField
            End Get
            Set
                ' FirstDriver and secondDriver are independent DriverInfo references. The same
                ' instance may be assigned to both, and changes made inside a DriverInfo raise
                ' nothing on this object.
                If (Object.ReferenceEquals(Me.FirstDriverField, value) <> true) Then
                    Me.FirstDriverField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148286))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FreighterFullInfo() As FreighterInfo
            Get
                Return Me.FreighterFullInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FreighterFullInfoField, value) <> true) Then
                    Me.FreighterFullInfoField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148309))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodInfoList() As GoodFullInfo()
            Get
                Return Me.GoodInfoListField
            End Get
            Set
                ' Replacing an element, as in GoodInfoList(0) = item, raises no event because the
                ' array reference is unchanged. Assigning a new array, even one holding the same
                ' elements, raises exactly one.
                If (Object.ReferenceEquals(Me.GoodInfoListField, value) <> true) Then
                    Me.GoodInfoListField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144329))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InsuranceCompany() As InsuranceCompanyEnum
            Get
                Return Me.InsuranceCompanyField
            End Get
            Set
                If (Me.InsuranceCompanyField.Equals(value) <> true) Then
                    Me.InsuranceCompanyField = value
                    ' InsuranceCompany, InsuranceCost and InsuranceNumber are stored separately.
                    ' Setting one neither requires nor updates the others, and no value range is
                    ' checked here.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144406))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InsuranceCost() As Long
            Get
                Return Me.InsuranceCostField
            End Get
            Set
                If (Me.InsuranceCostField.Equals(value) <> true) Then
                    Me.InsuranceCostField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144439))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InsuranceNumber() As String
            Get
                Return Me.InsuranceNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InsuranceNumberField, value) <> true) Then
                    Me.InsuranceNumberField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144466))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IssuDate() As PersianDate
            Get
                Return Me.IssuDateField
            End Get
            Set
                ' IssuDate and IssueTime are kept apart: the date is a PersianDate object and the
                ' time is a free string. They are never combined or validated against each other
                ' here.
                If (Object.ReferenceEquals(Me.IssuDateField, value) <> true) Then
                    Me.IssuDateField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148344))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IssueTime() As String
            Get
                Return Me.IssueTimeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IssueTimeField, value) <> true) Then
                    Me.IssueTimeField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144684))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KalaDesc() As String
            Get
                Return Me.KalaDescField
            End Get
            Set
                If (Object.ReferenceEquals(Me.KalaDescField, value) <> true) Then
                    Me.KalaDescField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144703))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LanderTitle() As String
            Get
                Return Me.LanderTitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LanderTitleField, value) <> true) Then
                    Me.LanderTitleField = value
                    ' LanderTitle and LanderTypeCode are independent, like the city code and name
                    ' pairs. Each setter notifies only for its own member.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148361))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LanderTypeCode() As Integer
            Get
                Return Me.LanderTypeCodeField
            End Get
            Set
                If (Me.LanderTypeCodeField.Equals(value) <> true) Then
                    Me.LanderTypeCodeField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144749))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LoadingCost() As Integer
            Get
                Return Me.LoadingCostField
            End Get
            Set
                If (Me.LoadingCostField.Equals(value) <> true) Then
                    Me.LoadingCostField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144805))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MasterBillofLadingTraceCode() As String
            Get
                Return Me.MasterBillofLadingTraceCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MasterBillofLadingTraceCodeField, value) <> true) Then
                    Me.MasterBillofLadingTraceCodeField = value
                    ' MasterBillofLadingTraceCode and TraceCode are unrelated strings as far as
                    ' this class goes. No link or format between them is enforced.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(25987))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Number() As Long
            Get
                Return Me.NumberField
            End Get
            Set
                ' When absent from the input, Number stays 0, and an explicit 0 looks the same.
                ' Assigning 0 over a default 0 raises nothing.
                If (Me.NumberField.Equals(value) <> true) Then
                    Me.NumberField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(53777))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OriginCityCode() As Integer
            Get
                Return Me.OriginCityCodeField
            End Get
            Set
                If (Me.OriginCityCodeField.Equals(value) <> true) Then
                    Me.OriginCityCodeField = value
                    ' OriginCityCode mirrors DestinationCityCode: an Integer kept apart from its
                    ' name. Origin and destination may hold equal values, because no check
                    ' compares them.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(144886))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OriginCityName() As String
            Get
                Return Me.OriginCityNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OriginCityNameField, value) <> true) Then
                    Me.OriginCityNameField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148384))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayanehCost() As Integer
            Get
                Return Me.PayanehCostField
            End Get
            Set
                If (Me.PayanehCostField.Equals(value) <> true) Then
                    Me.PayanehCostField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(145016))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Receiver() As Person
            Get
                Return Me.ReceiverField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReceiverField, value) <> true) Then
                    Me.ReceiverField = value
                    ' Sender and Receiver are each compared by reference. Edits made inside the
                    ' Person they hold do not pass through these setters and raise nothing here.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(145350))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiverAddress() As String
            Get
                Return Me.ReceiverAddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReceiverAddressField, value) <> true) Then
                    Me.ReceiverAddressField = value
                    ' ReceiverAddress and SenderAddress are plain strings held separately from the
                    ' Receiver and Sender objects. Replacing the Person does not clear or change
                    ' the address.
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(145367))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Robari() As Boolean
            Get
                Return Me.RobariField
            End Get
            Set
                ' Boolean.Equals: False over False raises nothing, and False over True raises one
                ' event. A missing value in a field-based stream leaves False, which cannot be
                ' told apart from an explicit False.
                If (Me.RobariField.Equals(value) <> true) Then
                    Me.RobariField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(25863))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Sender() As Person
            Get
                Return Me.SenderField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SenderField, value) <> true) Then
                    Me.SenderField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(4657))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SenderAddress() As String
            Get
                Return Me.SenderAddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SenderAddressField, value) <> true) Then
                    Me.SenderAddressField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(101945))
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
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(45587))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomarehHavalehAnbarNaft() As Long
            Get
                Return Me.ShomarehHavalehAnbarNaftField
            End Get
            Set
                If (Me.ShomarehHavalehAnbarNaftField.Equals(value) <> true) Then
                    Me.ShomarehHavalehAnbarNaftField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(145478))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Status() As BillOfLadingStatus
            Get
                Return Me.StatusField
            End Get
            Set
                ' Status uses Equals, so re-setting the same status raises nothing. No transition
                ' between statuses is checked, and ChangeStatusDate is not touched when Status
                ' changes, so a caller that wants both current must set both.
                If (Me.StatusField.Equals(value) <> true) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(22368))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Tax() As Integer
            Get
                Return Me.TaxField
            End Get
            Set
                If (Me.TaxField.Equals(value) <> true) Then
                    Me.TaxField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(24094))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TotalCost() As Double
            Get
                Return Me.TotalCostField
            End Get
            Set
                ' TotalCost follows the same Double.Equals rule as the commissions. It is a stored
                ' value, not a sum: after, say, Cost = 100 and Tax = 9, TotalCost keeps whatever
                ' was last assigned to it.
                If (Me.TotalCostField.Equals(value) <> true) Then
                    Me.TotalCostField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(145546))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TraceCode() As String
            Get
                Return Me.TraceCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TraceCodeField, value) <> true) Then
                    Me.TraceCodeField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(22538))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransitTypeTitle() As String
            Get
                Return Me.TransitTypeTitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TransitTypeTitleField, value) <> true) Then
                    Me.TransitTypeTitleField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148413))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransitTypecode() As Integer
            Get
                Return Me.TransitTypecodeField
            End Get
            Set
                ' The lowercase c in TransitTypecode is part of the element name the serializer
                ' uses, so it must stay as written to match existing data.
                If (Me.TransitTypecodeField.Equals(value) <> true) Then
                    Me.TransitTypecodeField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(145565))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property WeighbridgeCost() As Integer
            Get
                Return Me.WeighbridgeCostField
            End Get
            Set
                If (Me.WeighbridgeCostField.Equals(value) <> true) Then
                    Me.WeighbridgeCostField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(145596))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property secondDriver() As DriverInfo
            Get
                Return Me.secondDriverField
            End Get
            Set
                ' The event is raised only when a different DriverInfo object is assigned.
                ' Assigning Nothing over a held driver counts as a change.
                If (Object.ReferenceEquals(Me.secondDriverField, value) <> true) Then
                    Me.secondDriverField = value
                    Me.RaisePropertyChanged(Protection.StringTable.GetString(148446))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This event belongs to this class alone. Handlers attached here are not told about
        ''' changes to a ResponseItem, or about changes inside objects this class only holds by
        ''' reference.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The string passed to the event arguments is the one the setter looked up, so
            ' listeners that filter by property name depend on what Protection.StringTable returns
            ' for each key.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
