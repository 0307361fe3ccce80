' Defines four serializable data-contract classes, Receipt, FreighterInfoFull, Company and
' CompanyBranch, that carry records between this program and a remote service. Each class pairs
' private backing fields with public DataMember properties. The data-contract serializer reads and
' writes through those properties, and each setter stores a value and raises PropertyChanged only
' when it differs from the stored one. Members that arrive on the wire but are not declared here
' are kept in ExtensionData, so a read, modify and write round trip does not drop them. Company
' holds a CompanyBranch through its Branch property, so a company and its branch serialize as one
' object graph.
Option Strict On
Option Explicit On


Namespace SazmanService
    
    ''' <summary>
    ''' The Name argument fixes the contract name written on the wire, so the VB class can be
    ''' renamed without changing what the service sees. The Namespace argument must stay identical
    ''' to the one the service uses for this contract. DebuggerStepThrough makes the debugger step
    ''' over these accessors. Serializable also lets field-based runtime formatters handle the
    ''' class; those formatters read the private fields directly rather than the properties.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Receipt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class Receipt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members the serializer received but this class does not declare, so they can be
        ''' written back out unchanged. NonSerialized keeps it out of field-based formatting; only
        ''' the data-contract path fills it, through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField means that when a field-based formatter reads a stream lacking this field,
        ''' reading still succeeds and the field keeps its default, 0 for a Long.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CostField As Long
        
        ''' <summary>
        ''' Stays Nothing or the type's default until a setter or the serializer assigns it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DepositDateField As PersianDate
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumberField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerialField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TypeField As ReceiptType
        
        ''' <summary>
        ''' Plain get and set with no change check or event, because the serializer assigns it while
        ''' reading and reads it while writing. Assigning a new object discards any unknown members
        ''' collected so far.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember sits on the property, not the field, so deserialization calls this setter. A
        ''' freshly created instance has no subscribers yet, so no event reaches any handler during
        ''' that call.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Cost() As Long
            Get
                Return Me.CostField
            End Get
            Set
                ' Value comparison on a Long. Example: Cost is 500; setting 500 again changes
                ' nothing and raises nothing, while setting 600 stores it and raises one
                ' PropertyChanged with the name "Cost".
                If (Me.CostField.Equals(value) <> True) Then
                    Me.CostField = value
                    ' The string passed must match the property name exactly, because bound
                    ' listeners look the property up by that text; renaming the property without
                    ' changing this string leaves them stale.
                    Me.RaisePropertyChanged("Cost")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DepositDate() As PersianDate
            Get
                Return Me.DepositDateField
            End Get
            Set
                ' Identity check, not content check: assigning a different object that describes
                ' the same date still counts as a change and raises the event. Assigning the same
                ' object again, or Nothing when already Nothing, raises nothing.
                If (Object.ReferenceEquals(Me.DepositDateField, value) <> True) Then
                    Me.DepositDateField = value
                    Me.RaisePropertyChanged("DepositDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Number() As Long
            Get
                Return Me.NumberField
            End Get
            Set
                ' Same value rule as Cost. Number and Cost are independent; the code keeps no link
                ' between them.
                If (Me.NumberField.Equals(value) <> True) Then
                    Me.NumberField = value
                    Me.RaisePropertyChanged("Number")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Serial() As String
            Get
                Return Me.SerialField
            End Get
            Set
                ' Strings are compared by reference here, not by text. Example: Serial holds "A1";
                ' assigning the same instance raises nothing, but a separately built string with
                ' the same two characters is a different object, so it is stored and "Serial" is
                ' raised anyway.
                If (Object.ReferenceEquals(Me.SerialField, value) <> True) Then
                    Me.SerialField = value
                    Me.RaisePropertyChanged("Serial")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Type() As ReceiptType
            Get
                Return Me.TypeField
            End Get
            Set
                ' Uses Equals on the stored value, so assigning a value equal to the current one
                ' raises nothing.
                If (Me.TypeField.Equals(value) <> True) Then
                    Me.TypeField = value
                    Me.RaisePropertyChanged("Type")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB creates a hidden backing field named PropertyChangedEvent for this event;
        ''' RaisePropertyChanged reads that field directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by every setter in this class. It is Protected, so a derived class can raise
        ''' notifications for its own members through it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copies the delegate to a local before testing it, so a handler removed on another
            ' thread between the test and the call cannot leave a Nothing to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Invokes every subscribed handler in turn with this instance as sender. An
                ' exception from a handler propagates back into the setter after the field has
                ' already been updated.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<summary>
    '''Freighter مربوط به کارتکس
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FreighterInfoFull", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class FreighterInfoFull
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' FreighterInfoFull has the same shape as Receipt: this field collects undeclared incoming
        ''' members for FreighterInfoFull and is likewise skipped by field-based formatters.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Absent on the wire or in an older stream, this stays 0, so 0 cannot tell an unsent
        ''' identifier from one sent as 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BARGIR_IDField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CardNumberField As String
        
        ''' <summary>
        ''' Defaults to False when not supplied, which reads the same as an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LOADER_LINK_TYPEField As String
        
        ''' <summary>
        ''' LoadingTypeCode and LoadingTypeTitle are separate members; setting one never updates the
        ''' other, so a caller changing the code must set the title itself if both must agree.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingTypeCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingTypeTitleField As String
        
        ''' <summary>
        ''' Plain Integer with no range check; any value, including 0 or a negative, is accepted and
        ''' stored.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MadeYearField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NOVE_GAVAHINAMEHField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NOVE_NAVGAN_BARIField As Integer
        
        ''' <summary>
        ''' Like the loading type pair, PlaqueCityCode and PlaqueCityName are stored and notified
        ''' independently.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PlaqueCityCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PlaqueCityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PlaqueNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PlaqueSerialNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PlaqueTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TARIKH_ETEBAR_MOAYENE_FANIField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VINCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private YearTypeField As String
        
        ''' <summary>
        ''' Same round-trip role as Receipt.ExtensionData: the serializer fills it on read and
        ''' writes its contents back on write.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BARGIR_ID() As Long
            Get
                Return Me.BARGIR_IDField
            End Get
            Set
                ' Long compared by value; only a real change stores and raises "BARGIR_ID".
                If (Me.BARGIR_IDField.Equals(value) <> True) Then
                    Me.BARGIR_IDField = value
                    Me.RaisePropertyChanged("BARGIR_ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardNumber() As String
            Get
                Return Me.CardNumberField
            End Get
            Set
                ' Reference comparison on a String, so a new string with the same text still
                ' raises "CardNumber".
                If (Object.ReferenceEquals(Me.CardNumberField, value) <> True) Then
                    Me.CardNumberField = value
                    Me.RaisePropertyChanged("CardNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsActive() As Boolean
            Get
                Return Me.IsActiveField
            End Get
            Set
                ' Boolean compared by value. Example: False to True raises "IsActive" once; True
                ' to True raises nothing.
                If (Me.IsActiveField.Equals(value) <> True) Then
                    Me.IsActiveField = value
                    Me.RaisePropertyChanged("IsActive")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LOADER_LINK_TYPE() As String
            Get
                Return Me.LOADER_LINK_TYPEField
            End Get
            Set
                ' As with the other String members, setting Nothing when a string is held counts
                ' as a change and raises the event.
                If (Object.ReferenceEquals(Me.LOADER_LINK_TYPEField, value) <> True) Then
                    Me.LOADER_LINK_TYPEField = value
                    Me.RaisePropertyChanged("LOADER_LINK_TYPE")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LoadingTypeCode() As Integer
            Get
                Return Me.LoadingTypeCodeField
            End Get
            Set
                ' Integer compared by value; changing the code leaves LoadingTypeTitle untouched.
                If (Me.LoadingTypeCodeField.Equals(value) <> True) Then
                    Me.LoadingTypeCodeField = value
                    Me.RaisePropertyChanged("LoadingTypeCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LoadingTypeTitle() As String
            Get
                Return Me.LoadingTypeTitleField
            End Get
            Set
                ' Raises "LoadingTypeTitle" on a new string instance even when its text is
                ' unchanged.
                If (Object.ReferenceEquals(Me.LoadingTypeTitleField, value) <> True) Then
                    Me.LoadingTypeTitleField = value
                    Me.RaisePropertyChanged("LoadingTypeTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MadeYear() As Integer
            Get
                Return Me.MadeYearField
            End Get
            Set
                ' Value comparison: setting the same year twice raises one event at most.
                If (Me.MadeYearField.Equals(value) <> True) Then
                    Me.MadeYearField = value
                    Me.RaisePropertyChanged("MadeYear")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mobile() As String
            Get
                Return Me.MobileField
            End Get
            Set
                ' Reference check; no format or length rule is applied to the stored text.
                If (Object.ReferenceEquals(Me.MobileField, value) <> True) Then
                    Me.MobileField = value
                    Me.RaisePropertyChanged("Mobile")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NOVE_GAVAHINAMEH() As String
            Get
                Return Me.NOVE_GAVAHINAMEHField
            End Get
            Set
                ' Reference comparison; the property name string matches the property exactly, as
                ' listeners require.
                If (Object.ReferenceEquals(Me.NOVE_GAVAHINAMEHField, value) <> True) Then
                    Me.NOVE_GAVAHINAMEHField = value
                    Me.RaisePropertyChanged("NOVE_GAVAHINAMEH")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NOVE_NAVGAN_BARI() As Integer
            Get
                Return Me.NOVE_NAVGAN_BARIField
            End Get
            Set
                ' Integer compared by value, raising "NOVE_NAVGAN_BARI" only on an actual change.
                If (Me.NOVE_NAVGAN_BARIField.Equals(value) <> True) Then
                    Me.NOVE_NAVGAN_BARIField = value
                    Me.RaisePropertyChanged("NOVE_NAVGAN_BARI")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PlaqueCityCode() As Integer
            Get
                Return Me.PlaqueCityCodeField
            End Get
            Set
                ' Changing the code does not touch PlaqueCityName; the two are set independently.
                If (Me.PlaqueCityCodeField.Equals(value) <> True) Then
                    Me.PlaqueCityCodeField = value
                    Me.RaisePropertyChanged("PlaqueCityCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PlaqueCityName() As String
            Get
                Return Me.PlaqueCityNameField
            End Get
            Set
                ' Reference check on the city name string.
                If (Object.ReferenceEquals(Me.PlaqueCityNameField, value) <> True) Then
                    Me.PlaqueCityNameField = value
                    Me.RaisePropertyChanged("PlaqueCityName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PlaqueNumber() As String
            Get
                Return Me.PlaqueNumberField
            End Get
            Set
                ' The plaque number is kept as text, so no numeric conversion happens on set or on
                ' serialization.
                If (Object.ReferenceEquals(Me.PlaqueNumberField, value) <> True) Then
                    Me.PlaqueNumberField = value
                    Me.RaisePropertyChanged("PlaqueNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PlaqueSerialNumber() As String
            Get
                Return Me.PlaqueSerialNumberField
            End Get
            Set
                ' Reference comparison on the serial string.
                If (Object.ReferenceEquals(Me.PlaqueSerialNumberField, value) <> True) Then
                    Me.PlaqueSerialNumberField = value
                    Me.RaisePropertyChanged("PlaqueSerialNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PlaqueType() As String
            Get
                Return Me.PlaqueTypeField
            End Get
            Set
                ' Reference comparison on the plaque type string.
                If (Object.ReferenceEquals(Me.PlaqueTypeField, value) <> True) Then
                    Me.PlaqueTypeField = value
                    Me.RaisePropertyChanged("PlaqueType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TARIKH_ETEBAR_MOAYENE_FANI() As String
            Get
                Return Me.TARIKH_ETEBAR_MOAYENE_FANIField
            End Get
            Set
                ' Held as a String rather than a date type, so the setter does no parsing or
                ' validation of its content.
                If (Object.ReferenceEquals(Me.TARIKH_ETEBAR_MOAYENE_FANIField, value) <> True) Then
                    Me.TARIKH_ETEBAR_MOAYENE_FANIField = value
                    Me.RaisePropertyChanged("TARIKH_ETEBAR_MOAYENE_FANI")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VINCode() As String
            Get
                Return Me.VINCodeField
            End Get
            Set
                ' Stored as given; the setter applies no length or character check.
                If (Object.ReferenceEquals(Me.VINCodeField, value) <> True) Then
                    Me.VINCodeField = value
                    Me.RaisePropertyChanged("VINCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property YearType() As String
            Get
                Return Me.YearTypeField
            End Get
            Set
                ' Reference comparison on the year type string.
                If (Object.ReferenceEquals(Me.YearTypeField, value) <> True) Then
                    Me.YearTypeField = value
                    Me.RaisePropertyChanged("YearType")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same copy-then-invoke pattern as in Receipt, separate per class, since each class
        ''' declares its own event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Sender is this FreighterInfoFull instance, letting one handler serve several
                ' freighter objects.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<summary>
    '''شرکت
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Company", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class Company
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Company holds unknown incoming members here, skipped by field-based formatters like the
        ''' other classes.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' References a CompanyBranch object rather than copying its values, so serializing a
        ''' Company also writes the branch nested inside it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BranchField As CompanyBranch
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LOCATIONField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' Long with default 0 when absent, like the other numeric members.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NationalCodeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SARASARYField As Integer
        
        ''' <summary>
        ''' Round-trip holder for undeclared Company members.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Branch() As CompanyBranch
            Get
                Return Me.BranchField
            End Get
            Set
                ' Identity check on the branch object. Example: setting Branch to the object it
                ' already holds raises nothing, and changing that branch's Name raises
                ' CompanyBranch's own PropertyChanged, not "Branch" on the Company. Only swapping
                ' in a different branch object raises "Branch" here.
                If (Object.ReferenceEquals(Me.BranchField, value) <> True) Then
                    Me.BranchField = value
                    Me.RaisePropertyChanged("Branch")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Code() As Integer
            Get
                Return Me.CodeField
            End Get
            Set
                ' Integer compared by value, so repeated assignment of the same code is silent.
                If (Me.CodeField.Equals(value) <> True) Then
                    Me.CodeField = value
                    Me.RaisePropertyChanged("Code")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LOCATION() As Integer
            Get
                Return Me.LOCATIONField
            End Get
            Set
                ' Value comparison; raises "LOCATION" only on change.
                If (Me.LOCATIONField.Equals(value) <> True) Then
                    Me.LOCATIONField = value
                    Me.RaisePropertyChanged("LOCATION")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' Reference comparison on the company name string.
                If (Object.ReferenceEquals(Me.NameField, value) <> True) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NationalCode() As Long
            Get
                Return Me.NationalCodeField
            End Get
            Set
                ' Long compared by value.
                If (Me.NationalCodeField.Equals(value) <> True) Then
                    Me.NationalCodeField = value
                    Me.RaisePropertyChanged("NationalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SARASARY() As Integer
            Get
                Return Me.SARASARYField
            End Get
            Set
                ' Integer compared by value, raising "SARASARY" only on change.
                If (Me.SARASARYField.Equals(value) <> True) Then
                    Me.SARASARYField = value
                    Me.RaisePropertyChanged("SARASARY")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises Company's own event; listeners on a nested CompanyBranch must subscribe to that
        ''' branch separately.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<summary>
    '''شعب شرکت
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CompanyBranch", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class CompanyBranch
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' CompanyBranch keeps undeclared incoming members here, so a branch nested in a Company
        ''' round-trips them too.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Defaults to 0 when not supplied.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' Round-trip holder for undeclared CompanyBranch members; no event is raised on
        ''' assignment.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ID() As Long
            Get
                Return Me.IDField
            End Get
            Set
                ' Long compared by value; raises "ID" only on an actual change.
                If (Me.IDField.Equals(value) <> True) Then
                    Me.IDField = value
                    Me.RaisePropertyChanged("ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' Reference comparison: a new string with the same text still raises "Name" on
                ' this branch, while its owning Company raises nothing.
                If (Object.ReferenceEquals(Me.NameField, value) <> True) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Notifies only this branch's subscribers; nothing here forwards the change to a Company
        ''' that holds the branch.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Sender is the branch instance, which lets a handler tell apart the branches of
                ' several companies.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
