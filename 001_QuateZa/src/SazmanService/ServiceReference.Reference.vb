' Defines five data-contract classes that the DataContractSerializer maps to and from XML service
' messages through their DataMember properties. Every class follows the same pattern: a private
' backing field per member, and a property whose setter stores a new value only when it differs
' from the old one and then calls RaisePropertyChanged. Each class also has an ExtensionData slot
' that keeps any incoming elements the class does not declare. InquiryInsuranceResultCnt nests an
' array of InquiryInsuranceEndorsmentResultCnt, and RadTaeidCnt nests an array of RadTaeidDataCnt,
' so those item types are serialized inside their parent. No class validates, parses or converts
' its values; each member holds exactly what the serializer or a caller assigned.
Option Strict On
Option Explicit On


Namespace SazmanService
    
    ''' <summary>
    ''' The Name and Namespace in DataContractAttribute fix the XML element name and namespace
    ''' regardless of the VB class name, so the class can be renamed freely, but changing either
    ''' string stops it matching the service's contract. The namespace is split with &amp; only to
    ''' wrap the source line; the joined text is one value. DebuggerStepThrough makes the debugger
    ''' step over these members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="BillOfLadingInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.C"& _ 
        "ontracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class BillOfLadingInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the unknown elements captured by the DataContractSerializer. NonSerialized keeps
        ''' this field out of SerializableAttribute-based formatters, so a binary copy of the object
        ''' drops these extra elements, while a data-contract round trip keeps them.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets SerializableAttribute-based formatters read a stream that lacks this
        ''' field without throwing, leaving the default value, which is Nothing for the strings and
        ''' 0 for Number.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DestinationCityField As String
        
        ''' <summary>
        ''' Number is a Long, so it is 0 when the element is absent from the message; from this
        ''' value alone, a reader can't tell a sent 0 from a missing element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NumberField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginCityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerialField As String
        
        ''' <summary>
        ''' Implements IExtensibleDataObject: during deserialization the DataContractSerializer
        ''' stores here any elements that match no DataMember, and writes them back when this object
        ''' is serialized again, so extra data survives a read-modify-write round trip. Unlike the
        ''' data members, this setter raises no PropertyChanged event.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataMember is given no Name or Order, so the element name is the property name and
        ''' members are written in ordinal order of those names, which here matches the declaration
        ''' order. Renaming a property therefore changes its XML element, and it no longer matches
        ''' the service.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Company() As String
            Get
                Return Me.CompanyField
            End Get
            Set
                ' Strings are compared by reference, not by content. Setting Company to the same
                ' instance, or Nothing over Nothing, does nothing. Assigning an equal string held
                ' in a different instance still stores it and raises PropertyChanged.
                If (Object.ReferenceEquals(Me.CompanyField, value) <> true) Then
                    Me.CompanyField = value
                    ' The argument here becomes the PropertyName of the event arguments that
                    ' listeners receive. The event is raised after the field is stored, so a
                    ' handler that reads Company sees the new value.
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148232))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DestinationCity() As String
            Get
                Return Me.DestinationCityField
            End Get
            Set
                ' This is the same reference-based change test as Company. The event fires only on
                ' this path, never from the getter.
                If (Object.ReferenceEquals(Me.DestinationCityField, value) <> true) Then
                    Me.DestinationCityField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148541))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Number() As Long
            Get
                Return Me.NumberField
            End Get
            Set
                ' Long values are compared by value with Equals. Setting 42 when the field already
                ' holds 42 raises nothing, while changing 42 to 43 stores the new value and raises
                ' the event once.
                If (Me.NumberField.Equals(value) <> true) Then
                    Me.NumberField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(53777))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OriginCity() As String
            Get
                Return Me.OriginCityField
            End Get
            Set
                ' As with the other string members, nothing is trimmed or checked; any text,
                ' including an empty string, is stored as given.
                If (Object.ReferenceEquals(Me.OriginCityField, value) <> true) Then
                    Me.OriginCityField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148572))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Serial() As String
            Get
                Return Me.SerialField
            End Get
            Set
                ' Serial is a String, kept separate from the Long Number, so any leading zeros or
                ' non-digit characters in it are preserved.
                If (Object.ReferenceEquals(Me.SerialField, value) <> true) Then
                    Me.SerialField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(45587))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This event is required by INotifyPropertyChanged, and its handlers run synchronously on
        ''' the thread that runs the setter. An instance freshly built by the serializer has no
        ''' subscribers, so the setter calls made while it is filled raise events that nobody
        ''' receives.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Builds a new PropertyChangedEventArgs on each call and raises the event with this object
        ''' as sender; it is Protected so a derived class can signal changes too. An exception
        ''' thrown by a handler propagates back through the calling setter after the field has
        ''' already been updated.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This class holds a flag, three separate description strings and name and address text.
    ''' Nothing in it ties IsSuccessful to which description is filled, so a caller must check each
    ''' member on its own.
    ''' </summary>
    <System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InquiryResultCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.C"& _ 
        "ontracts.Data.Response"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
    Public Class InquiryResultCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ErrorDescField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private FullAddressField As String
        
        ''' <summary>
        ''' Defaults to False, so a message that omits IsSuccessful reads the same as one that sends
        ''' False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private IsSuccessfulField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private LastNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SuccessfulDescField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private WarningDescField As String
        
        ''' <summary>
        ''' This is the same round-trip store as in BillOfLadingInfo, kept per instance of this
        ''' response type.
        ''' </summary>
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ErrorDesc, SuccessfulDesc and WarningDesc are independent members, and any mix of them
        ''' may be Nothing after deserialization if the service leaves them out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property ErrorDesc() As String
            Get
                Return Me.ErrorDescField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorDescField, value) <> true) Then
                    Me.ErrorDescField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148593))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property FullAddress() As String
            Get
                Return Me.FullAddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FullAddressField, value) <> true) Then
                    Me.FullAddressField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148612))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property IsSuccessful() As Boolean
            Get
                Return Me.IsSuccessfulField
            End Get
            Set
                ' Boolean compared by value: starting from False, setting True twice raises one
                ' event, for the first assignment only.
                If (Me.IsSuccessfulField.Equals(value) <> true) Then
                    Me.IsSuccessfulField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148635))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                ' Name and LastName are stored separately, and no combined value is kept, so a
                ' caller that needs both must join them itself.
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(146683))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    ' Like every setter here, this raises exactly one event per real change and
                    ' none for a repeated value.
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(46583))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property SuccessfulDesc() As String
            Get
                Return Me.SuccessfulDescField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SuccessfulDescField, value) <> true) Then
                    Me.SuccessfulDescField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148660))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property WarningDesc() As String
            Get
                Return Me.WarningDescField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WarningDescField, value) <> true) Then
                    Me.WarningDescField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148689))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class declares its own PropertyChanged, so a handler attached to an
        ''' InquiryResultCnt hears only that instance's setters.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This is the largest contract here, with thirteen data members including a nested array of
    ''' endorsement items. IsuDte, MIsuDte, SttDte and EndDte, like the other text members, are
    ''' plain String, so any comparison or arithmetic on them needs the caller to parse them.
    ''' </summary>
    <System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InquiryInsuranceResultCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN."& _ 
        "Service.Contracts.Data.Response"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class InquiryInsuranceResultCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CmpNamField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EndDteField As String
        
        ''' <summary>
        ''' Holds the endorsement items. It is Nothing when the element is absent and an empty array
        ''' when the element is present with no items, so callers should test for both before
        ''' indexing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EndorsmentsField() As InquiryInsuranceEndorsmentResultCnt
        
        ''' <summary>
        ''' An Integer defaulting to 0; an omitted ErrorCode also yields 0, so the value alone
        ''' cannot show whether the element was sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorDescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FldNamField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsuDteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MIsuDteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NamField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NtlCodField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PlcyDocField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SttDteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnqCodField As String
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The XML member order follows ordinal sorting of the names: CmpNam, EndDte, Endorsments,
        ''' ErrorCode, ErrorDescription, FldNam, IsuDte, MIsuDte, Nam, NtlCod, PlcyDoc, SttDte,
        ''' UnqCod. This is also the declaration order here, because EndD sorts before Endo and
        ''' ErrorC before ErrorD.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CmpNam() As String
            Get
                Return Me.CmpNamField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CmpNamField, value) <> true) Then
                    Me.CmpNamField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148712))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EndDte() As String
            Get
                Return Me.EndDteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EndDteField, value) <> true) Then
                    Me.EndDteField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148725))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Endorsments() As InquiryInsuranceEndorsmentResultCnt()
            Get
                Return Me.EndorsmentsField
            End Get
            Set
                ' The array is compared by reference. Changing an item inside the existing array,
                ' as in Endorsments(0) = x, raises no PropertyChanged. Only assigning a different
                ' array, or Nothing, stores it and raises once.
                If (Object.ReferenceEquals(Me.EndorsmentsField, value) <> true) Then
                    Me.EndorsmentsField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148738))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Integer value comparison: setting 0 over 0 is silent, while changing 0 to 5
                ' stores and raises.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(147876))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorDescription() As String
            Get
                Return Me.ErrorDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ErrorDescriptionField, value) <> true) Then
                    Me.ErrorDescriptionField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(147895))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FldNam() As String
            Get
                Return Me.FldNamField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FldNamField, value) <> true) Then
                    Me.FldNamField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148761))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsuDte() As String
            Get
                Return Me.IsuDteField
            End Get
            Set
                ' IsuDte and MIsuDte are distinct members with their own fields and events, so
                ' setting one never changes the other.
                If (Object.ReferenceEquals(Me.IsuDteField, value) <> true) Then
                    Me.IsuDteField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148774))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MIsuDte() As String
            Get
                Return Me.MIsuDteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MIsuDteField, value) <> true) Then
                    Me.MIsuDteField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148787))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nam() As String
            Get
                Return Me.NamField
            End Get
            Set
                ' Nam here and Name in InquiryResultCnt are different element names, so the two
                ' classes' members are not interchangeable on the wire.
                If (Object.ReferenceEquals(Me.NamField, value) <> true) Then
                    Me.NamField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148802))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NtlCod() As String
            Get
                Return Me.NtlCodField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NtlCodField, value) <> true) Then
                    Me.NtlCodField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148809))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PlcyDoc() As String
            Get
                Return Me.PlcyDocField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PlcyDocField, value) <> true) Then
                    Me.PlcyDocField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148822))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SttDte() As String
            Get
                Return Me.SttDteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SttDteField, value) <> true) Then
                    Me.SttDteField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148837))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UnqCod() As String
            Get
                Return Me.UnqCodField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UnqCodField, value) <> true) Then
                    Me.UnqCodField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148850))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every data-member setter of this class, but not by changes made inside an
        ''' endorsement item.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This is the item type of InquiryInsuranceResultCnt.Endorsments. Each array item is read and
    ''' written under this contract's Name and Namespace, so they must match the service's
    ''' definition for items to deserialize. Each item carries its own ExtensionData, so unknown
    ''' fields are kept per item.
    ''' </summary>
    <System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InquiryInsuranceEndorsmentResultCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.S"& _ 
        "ervice.Contracts.Data.Response"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class InquiryInsuranceEndorsmentResultCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' IssueDate is text, not a DateTime, and nothing here parses it. A value in an unexpected
        ''' format passes through unchanged, and any error only surfaces where a caller converts it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IssueDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TextField As String
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IssueDate() As String
            Get
                Return Me.IssueDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IssueDateField, value) <> true) Then
                    Me.IssueDateField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(144665))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Text() As String
            Get
                Return Me.TextField
            End Get
            Set
                ' Each item raises its own PropertyChanged. A parent InquiryInsuranceResultCnt is
                ' not notified when an item's Text or IssueDate changes, because its setter only
                ' reacts to a new array reference.
                If (Object.ReferenceEquals(Me.TextField, value) <> true) Then
                    Me.TextField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148863))
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Shares its namespace with BillOfLadingInfo rather than the Response namespace used by the
    ''' inquiry classes. It pairs a count and error fields with an array of RadTaeidDataCnt items.
    ''' </summary>
    <System.Serializable(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="RadTaeidCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.C"& _ 
        "ontracts.Data"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class RadTaeidCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Count is stored independently of data. Nothing in this class keeps it equal to
        ''' data.Length, so Count = 3 with a two-item array is accepted as is.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountField As Integer
        
        ''' <summary>
        ''' An Integer default of 0, the same value an omitted Error_Code produces.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Error_CodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Error_MessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private dataField() As RadTaeidDataCnt
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal ordering puts the uppercase names Count, Error_Code and Error_Message before the
        ''' lowercase data, so data is the last element written. Renaming it to Data would change
        ''' both its element name and its sorted position: it would come second, since D sorts
        ''' before E.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Count() As Integer
            Get
                Return Me.CountField
            End Get
            Set
                ' Count 0 to 0 is silent; 0 to 2 stores and raises.
                If (Me.CountField.Equals(value) <> true) Then
                    Me.CountField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(51517))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Error_Code() As Integer
            Get
                Return Me.Error_CodeField
            End Get
            Set
                If (Me.Error_CodeField.Equals(value) <> true) Then
                    Me.Error_CodeField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148872))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Error_Message() As String
            Get
                Return Me.Error_MessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.Error_MessageField, value) <> true) Then
                    Me.Error_MessageField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(148893))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property data() As RadTaeidDataCnt()
            Get
                Return Me.dataField
            End Get
            Set
                ' This uses the same reference-based test as Endorsments: editing items in the
                ' current array is silent, while assigning a new array raises PropertyChanged.
                If (Object.ReferenceEquals(Me.dataField, value) <> true) Then
                    Me.dataField = value
                    Me.RaisePropertyChanged(A.c970082fd5c093765d69a963e9ab0db38.c6760bcf407f2bcbc35747f33d26a1722(16859))
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises the event synchronously with this instance as sender, in the same way as the
        ''' other classes. A handler attached to one RadTaeidCnt instance hears only that instance's
        ''' setters.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
