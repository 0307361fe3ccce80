Option Strict On
Option Explicit On


Namespace SazmanService
    
    ''' <summary>
    ''' DataContractSerializer reads and writes this type under the contract name BillOfLading in
    ''' the given namespace. Both strings must match what the service expects, so renaming either
    ''' one breaks the match even if every member stays the same. SerializableAttribute also allows
    ''' binary serialization, which works on the private fields rather than the properties.
    ''' DebuggerStepThrough makes the debugger step over these accessors, so stopping inside one
    ''' needs an explicit breakpoint.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="BillOfLading", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class BillOfLading
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This field is excluded from binary serialization only. The data contract serializer
        ''' still round-trips it through IExtensibleDataObject, so a copy made by binary
        ''' serialization loses any members the service sent that this class does not declare.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization of a stream without this field succeed instead
        ''' of throwing. The field keeps its default instead. The same holds for every field below:
        ''' a missing value comes back as Nothing, 0 or False, never as an error.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ArrivalApproximateDateField As String
        
        ''' <summary>
        ''' ClientCodeField is a Long, so the serializer expects a whole-number element within Long
        ''' range. Text that is not a whole number, or that overflows that range, makes the whole
        ''' message fail to deserialize. It does not leave just this one field at 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClientCodeField As Long
        
        ''' <summary>
        ''' Strings in this class are stored exactly as given, with no trimming, length check or
        ''' format check. A String left as Nothing is still written, as a nil element, because the
        ''' data members keep the default EmitDefaultValue of True.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ClientVersionField As String
        
        ''' <summary>
        ''' Double cannot hold most decimal fractions exactly: 0.1 + 0.2 evaluates to
        ''' 0.30000000000000004, not 0.3. A recomputed commission can therefore differ from the
        ''' stored one in its last bits, and the setter then treats it as a change, storing it and
        ''' notifying.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyCommissionField As Double
        
        ''' <summary>
        ''' Nothing in this class links this value to CompanyCommission. Each is set on its own, and
        ''' changing one never recomputes the other or raises an event for it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyCommissionPercentField As Double
        
        ''' <summary>
        ''' Held as text, so letters, separators and leading zeros in the container number are
        ''' stored and sent as entered.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContainerNumberField As String
        
        ''' <summary>
        ''' Cost, InsuranceCost and DriverCommission are Long, while the other cost fields are
        ''' Integer or Double. Arithmetic that mixes them widens to Long or Double, and narrowing
        ''' the result back needs an explicit conversion.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CostField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomInfoField As Custom
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DescriptionField As String
        
        ''' <summary>
        ''' An absent element and one that carries 0 both leave this field at 0, so reading code
        ''' cannot tell "not sent" from "sent as zero". OriginCityCode, LanderTypeCode and
        ''' TransitTypecode behave the same way.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DestinationCityCodeField As Integer
        
        ''' <summary>
        ''' DischargeCost, LoadingCost, PayanehCost, WeighbridgeCost and Tax are Integer and hold at
        ''' most 2,147,483,647. Moving a Long amount into one needs CInt under Option Strict, and
        ''' CInt(3000000000L) throws OverflowException.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DischargeCostField As Integer
        
        ''' <summary>
        ''' DriverCommission is a Long while CompanyCommission is a Double. Comparing or adding them
        ''' converts the Long to Double, and a Long above 2^53 may become a nearby value rather than
        ''' the exact one.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DriverCommissionField As Long
        
        ''' <summary>
        ''' Card numbers and national IDs are kept as String, unlike LicenseNumber, so leading zeros
        ''' and any non-digit characters survive a round trip unchanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstDriverCardNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstDriverNationalIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FreighterCardNumberField As String
        
        ''' <summary>
        ''' The expiry date is plain text, not a date type. Nothing here parses it, so sorting or
        ''' comparing two such values compares characters, not calendar dates.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FreighterInsuranceExpireDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FreighterInsuranceNumberField As String
        
        ''' <summary>
        ''' The array is Nothing until it is assigned and stays Nothing when the element is absent
        ''' from the message. Check it before iterating.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodInfoListField() As GoodInfo
        
        ''' <summary>
        ''' Boolean fields start False, and an absent element leaves them False. False may therefore
        ''' mean either "sent as false" or "not sent at all", and reading code cannot tell which.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HasRobariField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HavalehTraceCodeField As String
        
        ''' <summary>
        ''' The data contract serializer writes an enum by member name rather than by its number.
        ''' Renaming a member of InsuranceCompanyEnum therefore changes the text sent for it, even
        ''' when its value stays the same.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceCompanyField As InsuranceCompanyEnum
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceCostField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceNumberField As String
        
        ''' <summary>
        ''' InsuranceTax is a Double while Tax is an Integer. Moving one into the other needs CInt
        ''' under Option Strict, and CInt rounds halves to the even neighbour: CInt(2.5) is 2 and
        ''' CInt(3.5) is 4.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceTaxField As Double
        
        ''' <summary>
        ''' This field uses the same enum as InsuranceCompanyField but is stored, compared and
        ''' notified on its own; setting one never changes the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InternalCargoInsuranceCompanyField As InsuranceCompanyEnum
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InternalCargoInsuranceNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsReturnedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsTrafficLoadField As Boolean
        
        ''' <summary>
        ''' PersianDate is a reference type here, so a fresh instance holding the same date still
        ''' counts as a change when assigned.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IssueDateField As PersianDate
        
        ''' <summary>
        ''' The time is a String held apart from IssueDate. The two setters do not look at each
        ''' other, so nothing keeps them consistent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IssueTimeField As String
        
        ''' <summary>
        ''' KalaDesc and Description are separate fields. Setting one neither copies into nor clears
        ''' the other, and each raises only its own event.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KalaDescField As String
        
        ''' <summary>
        ''' Like GoodInfoListField, this is Nothing until it is assigned or received. A zero-length
        ''' array is written as an empty element, whereas Nothing is written as a nil element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KhordehBarListField() As BillOfLadingKhordehBar
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LanderTypeCodeField As Integer
        
        ''' <summary>
        ''' Text moving into this Long needs CLng or Long.Parse under Option Strict. CLng("12A")
        ''' throws InvalidCastException and Long.Parse("12A") throws FormatException, so the text
        ''' must be checked before conversion.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LicenseNumberField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingCostField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MasterBillofLadingTraceCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumberField As Long
        
        ''' <summary>
        ''' Kept as text, so any leading zeros in the code are preserved exactly as entered.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OTPCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OnTheWayRefuelingDataField As OnTheWayRefueling
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginCityCodeField As Integer
        
        ''' <summary>
        ''' Every date of birth in this class (owner, payer and payer company CEO) is a String, so
        ''' no calendar or format check happens when one is set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OwnerDateOfBirthField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OwnerNationalCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OwnerPhoneNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayanehCostField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayerCompanyCEODateOfBirthField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayerCompanyCEONationalCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayerCompanyCEOPhoneNumberField As String
        
        ''' <summary>
        ''' The payer fields and the payer company fields are independent. Nothing in this class
        ''' requires one group to be filled or the other to be empty.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayerCompanyNationalCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayerDateOfBirthField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayerNationalCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PayerPhoneNumberField As String
        
        ''' <summary>
        ''' A new instance has Nothing here until the setter or the serializer fills it. Code that
        ''' reads a member through Receiver must therefore check for Nothing first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverField As Person
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RobariField As Boolean
        
        ''' <summary>
        ''' The all-capital spelling carries onto the wire, since the element name is the property
        ''' name. XML matching is case-sensitive, so SHIPPINGREQUESTID and ShippingRequestId would
        ''' be two different elements.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SHIPPINGREQUESTIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecondDriverNationalIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderField As Person
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderAddressField As String
        
        ''' <summary>
        ''' Serial is text while Number is a Long. The two are stored and notified separately, and
        ''' neither setter reads the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomarehHavalehAnbarNaftField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SignatureField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxField As Integer
        
        ''' <summary>
        ''' TotalCost is stored as given. No code here sums Cost, Tax or the other amounts into it,
        ''' so it changes only when assigned. It can differ from those parts if they change
        ''' afterwards.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TotalCostField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TransitTypecodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WeighbridgeCostField As Integer
        
        ''' <summary>
        ''' Stored as text, like FirstDriverCardNumberField, so leading zeros and non-digit
        ''' characters are kept.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private secondDriverCardNumberField As String
        
        ''' <summary>
        ''' Holds members the service sent that this class does not declare, so they are written
        ''' back unchanged when the same object is sent again. It is hidden from property grids, and
        ''' its setter raises no change notification.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' The serializer reads this when writing the object, so that it can emit again the
                ' unknown members it stored on the way in.
                Return Me.extensionDataField
            End Get
            Set
                ' The serializer calls this setter during deserialization when the message carries
                ' members this class lacks. Assigning Nothing discards them, and the next send
                ' omits them.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember has no Name here, so the wire element is the property name itself. With no
        ''' Order, the serializer writes members in ordinal alphabetical order. Reordering
        ''' properties in this file leaves the message unchanged, but renaming a property changes
        ''' its element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ArrivalApproximateDate() As String
            Get
                ' The getter returns the stored String unchanged. The approximate date stays in
                ' whatever text form it was received or set, with no parsing.
                Return Me.ArrivalApproximateDateField
            End Get
            Set
                ' ReferenceEquals compares instances, not text. Assigning a different String with
                ' the same characters still stores it and raises PropertyChanged. Assigning the
                ' same instance, or Nothing over Nothing, does nothing. Every reference-typed
                ' property below follows this rule.
                If (Object.ReferenceEquals(Me.ArrivalApproximateDateField, value) <> true) Then
                    Me.ArrivalApproximateDateField = value
                    ' The field is stored before the event fires, so handlers that read the
                    ' property see the new value. The name passed must match the property name
                    ' exactly; a misspelt name still raises the event, but bound controls will not
                    ' refresh.
                    Me.RaisePropertyChanged("ArrivalApproximateDate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal order puts ClientCode before ClientVersion and CompanyCommission, because
        ''' "ClientC" is less than "ClientV", and "Cl" is less than "Co".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClientCode() As Long
            Get
                Return Me.ClientCodeField
            End Get
            Set
                ' Value types compare by value, so assigning the number already held raises no
                ' notification.
                If (Me.ClientCodeField.Equals(value) <> true) Then
                    Me.ClientCodeField = value
                    ' The serializer calls these setters during deserialization on a newly created
                    ' object with no handler attached. RaisePropertyChanged then finds no delegate
                    ' and does nothing, so loading a message raises no events.
                    Me.RaisePropertyChanged("ClientCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClientVersion() As String
            Get
                Return Me.ClientVersionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ClientVersionField, value) <> true) Then
                    Me.ClientVersionField = value
                    Me.RaisePropertyChanged("ClientVersion")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyCommission() As Double
            Get
                Return Me.CompanyCommissionField
            End Get
            Set
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning NaN
                ' twice, or flipping the sign of zero, therefore raises no notification.
                If (Me.CompanyCommissionField.Equals(value) <> true) Then
                    Me.CompanyCommissionField = value
                    ' A handler that assigns this same property re-enters this setter before the
                    ' outer call returns. With an equal value the check stops it; with a different
                    ' value it stores that value and raises the event again.
                    Me.RaisePropertyChanged("CompanyCommission")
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
                    Me.RaisePropertyChanged("CompanyCommissionPercent")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContainerNumber() As String
            Get
                Return Me.ContainerNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ContainerNumberField, value) <> true) Then
                    Me.ContainerNumberField = value
                    Me.RaisePropertyChanged("ContainerNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Cost() As Long
            Get
                Return Me.CostField
            End Get
            Set
                If (Me.CostField.Equals(value) <> true) Then
                    Me.CostField = value
                    ' Changes are not batched. Assigning several properties raises one event per
                    ' assignment, each right after its own field is stored. A handler that reads
                    ' another property may therefore still see that property's old value.
                    Me.RaisePropertyChanged("Cost")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Only assigning another instance notifies. Changing a member inside the Custom object
        ''' already held raises nothing through this property.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CustomInfo() As Custom
            Get
                Return Me.CustomInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CustomInfoField, value) <> true) Then
                    Me.CustomInfoField = value
                    Me.RaisePropertyChanged("CustomInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Description() As String
            Get
                Return Me.DescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DescriptionField, value) <> true) Then
                    Me.DescriptionField = value
                    Me.RaisePropertyChanged("Description")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DestinationCityCode() As Integer
            Get
                Return Me.DestinationCityCodeField
            End Get
            Set
                If (Me.DestinationCityCodeField.Equals(value) <> true) Then
                    ' Any Integer is accepted, including 0 and negative numbers. The setter checks
                    ' only whether the value differs from the stored one.
                    Me.DestinationCityCodeField = value
                    Me.RaisePropertyChanged("DestinationCityCode")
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
                    ' Negative amounts are stored like any other value. No setter in this class
                    ' checks a range, only whether the value changed.
                    Me.DischargeCostField = value
                    Me.RaisePropertyChanged("DischargeCost")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DriverCommission() As Long
            Get
                Return Me.DriverCommissionField
            End Get
            Set
                If (Me.DriverCommissionField.Equals(value) <> true) Then
                    Me.DriverCommissionField = value
                    Me.RaisePropertyChanged("DriverCommission")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstDriverCardNumber() As String
            Get
                Return Me.FirstDriverCardNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirstDriverCardNumberField, value) <> true) Then
                    Me.FirstDriverCardNumberField = value
                    Me.RaisePropertyChanged("FirstDriverCardNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstDriverNationalId() As String
            Get
                Return Me.FirstDriverNationalIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirstDriverNationalIdField, value) <> true) Then
                    ' An explicit Nothing over a set ID clears it and notifies. The next send then
                    ' writes a nil element for this member.
                    Me.FirstDriverNationalIdField = value
                    Me.RaisePropertyChanged("FirstDriverNationalId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FreighterCardNumber() As String
            Get
                Return Me.FreighterCardNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FreighterCardNumberField, value) <> true) Then
                    Me.FreighterCardNumberField = value
                    Me.RaisePropertyChanged("FreighterCardNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FreighterInsuranceExpireDate() As String
            Get
                Return Me.FreighterInsuranceExpireDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FreighterInsuranceExpireDateField, value) <> true) Then
                    Me.FreighterInsuranceExpireDateField = value
                    Me.RaisePropertyChanged("FreighterInsuranceExpireDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FreighterInsuranceNumber() As String
            Get
                Return Me.FreighterInsuranceNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FreighterInsuranceNumberField, value) <> true) Then
                    Me.FreighterInsuranceNumberField = value
                    Me.RaisePropertyChanged("FreighterInsuranceNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Only assigning a different array raises PropertyChanged. Writing to an element of the
        ''' existing array, such as GoodInfoList(0) = item, raises nothing, so bound views stay
        ''' stale until a new array is assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodInfoList() As GoodInfo()
            Get
                ' Returns the stored array itself, not a copy. A caller that writes into it
                ' changes this object's data directly, with no notification.
                Return Me.GoodInfoListField
            End Get
            Set
                ' An array holding the same items as the current one is still a different
                ' reference, so assigning it stores it and notifies.
                If (Object.ReferenceEquals(Me.GoodInfoListField, value) <> true) Then
                    Me.GoodInfoListField = value
                    Me.RaisePropertyChanged("GoodInfoList")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HasRobari() As Boolean
            Get
                Return Me.HasRobariField
            End Get
            Set
                If (Me.HasRobariField.Equals(value) <> true) Then
                    Me.HasRobariField = value
                    Me.RaisePropertyChanged("HasRobari")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HavalehTraceCode() As String
            Get
                Return Me.HavalehTraceCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.HavalehTraceCodeField, value) <> true) Then
                    Me.HavalehTraceCodeField = value
                    Me.RaisePropertyChanged("HavalehTraceCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InsuranceCompany() As InsuranceCompanyEnum
            Get
                Return Me.InsuranceCompanyField
            End Get
            Set
                ' Enum values are compared by their underlying number. A number that names no
                ' member of InsuranceCompanyEnum is stored here without complaint, but the
                ' serializer rejects such a value when the message is written.
                If (Me.InsuranceCompanyField.Equals(value) <> true) Then
                    Me.InsuranceCompanyField = value
                    Me.RaisePropertyChanged("InsuranceCompany")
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
                    ' InsuranceCost is a Long, so adding an Integer such as LoadingCost widens to
                    ' Long: 5000000000L + 200 gives 5000000200L. That result fits here but cannot
                    ' go into an Integer field.
                    Me.InsuranceCostField = value
                    Me.RaisePropertyChanged("InsuranceCost")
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
                    Me.RaisePropertyChanged("InsuranceNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InsuranceTax() As Double
            Get
                Return Me.InsuranceTaxField
            End Get
            Set
                If (Me.InsuranceTaxField.Equals(value) <> true) Then
                    Me.InsuranceTaxField = value
                    Me.RaisePropertyChanged("InsuranceTax")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InternalCargoInsuranceCompany() As InsuranceCompanyEnum
            Get
                Return Me.InternalCargoInsuranceCompanyField
            End Get
            Set
                ' This is independent of InsuranceCompany; both start at the enum's zero value. If
                ' the enum has no member for zero, an instance that never sets them cannot be
                ' serialized.
                If (Me.InternalCargoInsuranceCompanyField.Equals(value) <> true) Then
                    Me.InternalCargoInsuranceCompanyField = value
                    Me.RaisePropertyChanged("InternalCargoInsuranceCompany")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InternalCargoInsuranceNumber() As String
            Get
                Return Me.InternalCargoInsuranceNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InternalCargoInsuranceNumberField, value) <> true) Then
                    Me.InternalCargoInsuranceNumberField = value
                    Me.RaisePropertyChanged("InternalCargoInsuranceNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsReturned() As Boolean
            Get
                Return Me.IsReturnedField
            End Get
            Set
                If (Me.IsReturnedField.Equals(value) <> true) Then
                    ' IsReturned and IsTrafficLoad are independent flags; setting one leaves the
                    ' other unchanged.
                    Me.IsReturnedField = value
                    Me.RaisePropertyChanged("IsReturned")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsTrafficLoad() As Boolean
            Get
                Return Me.IsTrafficLoadField
            End Get
            Set
                If (Me.IsTrafficLoadField.Equals(value) <> true) Then
                    Me.IsTrafficLoadField = value
                    Me.RaisePropertyChanged("IsTrafficLoad")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal order places IsReturned and IsTrafficLoad before IssueDate, because uppercase R
        ''' and T sort before lowercase s.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IssueDate() As PersianDate
            Get
                ' Returns the stored PersianDate reference. If that type has settable members,
                ' edits made through this reference bypass the setter and raise no event here.
                Return Me.IssueDateField
            End Get
            Set
                ' A new PersianDate with the same date is a different reference, so the setter
                ' stores it and raises the event.
                If (Object.ReferenceEquals(Me.IssueDateField, value) <> true) Then
                    Me.IssueDateField = value
                    Me.RaisePropertyChanged("IssueDate")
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
                    Me.RaisePropertyChanged("IssueTime")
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
                    Me.RaisePropertyChanged("KalaDesc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KhordehBarList() As BillOfLadingKhordehBar()
            Get
                ' The getter may return Nothing, as with GoodInfoList. A For Each over the result
                ' throws NullReferenceException in that case.
                Return Me.KhordehBarListField
            End Get
            Set
                ' As with GoodInfoList, editing elements of the existing array raises no
                ' notification. Assign a new array to signal a change.
                If (Object.ReferenceEquals(Me.KhordehBarListField, value) <> true) Then
                    Me.KhordehBarListField = value
                    Me.RaisePropertyChanged("KhordehBarList")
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
                    Me.RaisePropertyChanged("LanderTypeCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LicenseNumber() As Long
            Get
                Return Me.LicenseNumberField
            End Get
            Set
                ' The licence number is stored as a number, so text that starts with 0 loses those
                ' leading digits when parsed into it. Number and ShomarehHavalehAnbarNaft behave
                ' the same way.
                If (Me.LicenseNumberField.Equals(value) <> true) Then
                    Me.LicenseNumberField = value
                    Me.RaisePropertyChanged("LicenseNumber")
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
                    Me.RaisePropertyChanged("LoadingCost")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The lowercase "of" inside this name is part of the element name. Any change to its case
        ''' produces a different element on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MasterBillofLadingTraceCode() As String
            Get
                Return Me.MasterBillofLadingTraceCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MasterBillofLadingTraceCodeField, value) <> true) Then
                    Me.MasterBillofLadingTraceCodeField = value
                    Me.RaisePropertyChanged("MasterBillofLadingTraceCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Number() As Long
            Get
                Return Me.NumberField
            End Get
            Set
                If (Me.NumberField.Equals(value) <> true) Then
                    ' The setter checks only for a different value. Two instances can hold the
                    ' same Number, and nothing here detects that.
                    Me.NumberField = value
                    Me.RaisePropertyChanged("Number")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal order compares character codes, and uppercase letters sort before lowercase.
        ''' OTPCode is therefore written before OnTheWayRefuelingData, since 'T' comes before 'n'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OTPCode() As String
            Get
                Return Me.OTPCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OTPCodeField, value) <> true) Then
                    Me.OTPCodeField = value
                    Me.RaisePropertyChanged("OTPCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OnTheWayRefuelingData() As OnTheWayRefueling
            Get
                Return Me.OnTheWayRefuelingDataField
            End Get
            Set
                ' Assigning another OnTheWayRefueling instance notifies. Changing members of the
                ' one already held raises nothing through this property.
                If (Object.ReferenceEquals(Me.OnTheWayRefuelingDataField, value) <> true) Then
                    Me.OnTheWayRefuelingDataField = value
                    Me.RaisePropertyChanged("OnTheWayRefuelingData")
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
                    ' OriginCityCode may equal DestinationCityCode; neither setter reads the
                    ' other.
                    Me.OriginCityCodeField = value
                    Me.RaisePropertyChanged("OriginCityCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OwnerDateOfBirth() As String
            Get
                Return Me.OwnerDateOfBirthField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OwnerDateOfBirthField, value) <> true) Then
                    Me.OwnerDateOfBirthField = value
                    Me.RaisePropertyChanged("OwnerDateOfBirth")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OwnerNationalCode() As String
            Get
                Return Me.OwnerNationalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OwnerNationalCodeField, value) <> true) Then
                    Me.OwnerNationalCodeField = value
                    Me.RaisePropertyChanged("OwnerNationalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OwnerPhoneNumber() As String
            Get
                Return Me.OwnerPhoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OwnerPhoneNumberField, value) <> true) Then
                    Me.OwnerPhoneNumberField = value
                    Me.RaisePropertyChanged("OwnerPhoneNumber")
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
                    ' An Integer amount of 2,147,483,647 fits, but adding 1 to it in Integer
                    ' arithmetic throws OverflowException, because Visual Basic checks integer
                    ' overflow by default.
                    Me.PayanehCostField = value
                    Me.RaisePropertyChanged("PayanehCost")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayerCompanyCEODateOfBirth() As String
            Get
                Return Me.PayerCompanyCEODateOfBirthField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PayerCompanyCEODateOfBirthField, value) <> true) Then
                    Me.PayerCompanyCEODateOfBirthField = value
                    Me.RaisePropertyChanged("PayerCompanyCEODateOfBirth")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayerCompanyCEONationalCode() As String
            Get
                Return Me.PayerCompanyCEONationalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PayerCompanyCEONationalCodeField, value) <> true) Then
                    Me.PayerCompanyCEONationalCodeField = value
                    Me.RaisePropertyChanged("PayerCompanyCEONationalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayerCompanyCEOPhoneNumber() As String
            Get
                Return Me.PayerCompanyCEOPhoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PayerCompanyCEOPhoneNumberField, value) <> true) Then
                    Me.PayerCompanyCEOPhoneNumberField = value
                    Me.RaisePropertyChanged("PayerCompanyCEOPhoneNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayerCompanyNationalCode() As String
            Get
                Return Me.PayerCompanyNationalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PayerCompanyNationalCodeField, value) <> true) Then
                    Me.PayerCompanyNationalCodeField = value
                    Me.RaisePropertyChanged("PayerCompanyNationalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayerDateOfBirth() As String
            Get
                Return Me.PayerDateOfBirthField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PayerDateOfBirthField, value) <> true) Then
                    Me.PayerDateOfBirthField = value
                    Me.RaisePropertyChanged("PayerDateOfBirth")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayerNationalCode() As String
            Get
                Return Me.PayerNationalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PayerNationalCodeField, value) <> true) Then
                    Me.PayerNationalCodeField = value
                    Me.RaisePropertyChanged("PayerNationalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PayerPhoneNumber() As String
            Get
                Return Me.PayerPhoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PayerPhoneNumberField, value) <> true) Then
                    Me.PayerPhoneNumberField = value
                    Me.RaisePropertyChanged("PayerPhoneNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The Person is held by reference. Assigning one instance to both Sender and Receiver
        ''' means an edit made through one is visible through the other, and neither property raises
        ''' an event for that edit.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Receiver() As Person
            Get
                Return Me.ReceiverField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReceiverField, value) <> true) Then
                    ' Assigning Nothing clears the receiver and notifies if one was set.
                    ' ReceiverAddress is a separate field and is left untouched.
                    Me.ReceiverField = value
                    Me.RaisePropertyChanged("Receiver")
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
                    Me.RaisePropertyChanged("ReceiverAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Robari() As Boolean
            Get
                Return Me.RobariField
            End Get
            Set
                ' Robari and HasRobari are separate fields; setting one leaves the other
                ' unchanged.
                If (Me.RobariField.Equals(value) <> true) Then
                    Me.RobariField = value
                    Me.RaisePropertyChanged("Robari")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' 'H' sorts before 'e' ordinally, so SHIPPINGREQUESTID is written before
        ''' SecondDriverNationalId, Sender, SenderAddress and Serial.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SHIPPINGREQUESTID() As String
            Get
                Return Me.SHIPPINGREQUESTIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SHIPPINGREQUESTIDField, value) <> true) Then
                    Me.SHIPPINGREQUESTIDField = value
                    Me.RaisePropertyChanged("SHIPPINGREQUESTID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' SecondDriverNationalId starts uppercase while secondDriverCardNumber starts lowercase.
        ''' Each is placed by its own first letter, so on the wire the two second-driver members are
        ''' not next to each other.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SecondDriverNationalId() As String
            Get
                Return Me.SecondDriverNationalIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SecondDriverNationalIdField, value) <> true) Then
                    Me.SecondDriverNationalIdField = value
                    Me.RaisePropertyChanged("SecondDriverNationalId")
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
                    ' Sender and SenderAddress are set separately. Replacing the Person leaves
                    ' SenderAddress as it was.
                    Me.SenderField = value
                    Me.RaisePropertyChanged("Sender")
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
                    Me.RaisePropertyChanged("SenderAddress")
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
        Public Property ShomarehHavalehAnbarNaft() As Long
            Get
                Return Me.ShomarehHavalehAnbarNaftField
            End Get
            Set
                If (Me.ShomarehHavalehAnbarNaftField.Equals(value) <> true) Then
                    Me.ShomarehHavalehAnbarNaftField = value
                    Me.RaisePropertyChanged("ShomarehHavalehAnbarNaft")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Signature() As String
            Get
                Return Me.SignatureField
            End Get
            Set
                ' The signature is held as an opaque string. Nothing here computes it from the
                ' other fields or checks it against them, so changing any other property leaves it
                ' as it was.
                If (Object.ReferenceEquals(Me.SignatureField, value) <> true) Then
                    Me.SignatureField = value
                    Me.RaisePropertyChanged("Signature")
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
                    ' An expression such as Tax + Cost mixes Integer and Long and yields a Long:
                    ' 90 + 1000L gives 1090L. Assigning that back to Tax needs CInt.
                    Me.TaxField = value
                    Me.RaisePropertyChanged("Tax")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TotalCost() As Double
            Get
                ' An expression that mixes all three kinds, such as Cost + Tax + InsuranceTax,
                ' yields a Double: 1000L + 90 + 12.5 gives 1102.5. That result can be assigned to
                ' TotalCost without a cast.
                Return Me.TotalCostField
            End Get
            Set
                ' Long and Integer amounts widen into Double without a cast. Above
                ' 9,007,199,254,740,992 (2^53), though, a Double can no longer represent every
                ' whole number, so very large totals may be off by a few units.
                If (Me.TotalCostField.Equals(value) <> true) Then
                    Me.TotalCostField = value
                    Me.RaisePropertyChanged("TotalCost")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TransitTypecode() As Integer
            Get
                Return Me.TransitTypecodeField
            End Get
            Set
                ' The name ends in a lowercase "code", unlike DestinationCityCode or
                ' LanderTypeCode. The element name keeps that spelling, and the string passed to
                ' RaisePropertyChanged repeats it exactly.
                If (Me.TransitTypecodeField.Equals(value) <> true) Then
                    Me.TransitTypecodeField = value
                    Me.RaisePropertyChanged("TransitTypecode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' WeighbridgeCost is the last member with an uppercase initial, yet secondDriverCardNumber
        ''' is written after it, because a lowercase s sorts after every uppercase letter ordinally.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property WeighbridgeCost() As Integer
            Get
                Return Me.WeighbridgeCostField
            End Get
            Set
                If (Me.WeighbridgeCostField.Equals(value) <> true) Then
                    Me.WeighbridgeCostField = value
                    Me.RaisePropertyChanged("WeighbridgeCost")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The lowercase first letter is part of the wire name, and XML element names are
        ''' case-sensitive. Changing the case would change the element the service receives.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property secondDriverCardNumber() As String
            Get
                Return Me.secondDriverCardNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.secondDriverCardNumberField, value) <> true) Then
                    ' The name passed keeps the lowercase s so it matches the property exactly.
                    ' With a capital S, the event would still fire, but bound controls would not
                    ' refresh.
                    Me.secondDriverCardNumberField = value
                    Me.RaisePropertyChanged("secondDriverCardNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously inside the setter on the caller's thread. An exception thrown
        ''' by a handler therefore propagates out of the property assignment, after the new value
        ''' has already been stored.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so derived types can raise the event for their own members. By
        ''' INotifyPropertyChanged convention, passing Nothing or an empty name signals that every
        ''' property changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field Visual Basic creates for the
            ' event. Copying it into a local before the Nothing check means a handler removed on
            ' another thread between the check and the call cannot leave a Nothing to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Not binds more loosely than Is in Visual Basic, so the parentheses around the
            ' variable do not apply Not to it alone. The test reads as Not (propertyChanged Is
            ' Nothing).
            If (Not (propertyChanged) Is Nothing) Then
                ' Invoking the delegate calls each handler in its invocation list in the order
                ' they were added, passing this object as sender. If one handler throws, the later
                ' ones do not run. A new PropertyChangedEventArgs is built on every call that
                ' reaches this line.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
