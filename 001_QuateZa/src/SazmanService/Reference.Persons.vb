' Defines the data-contract classes that carry seal details, person records and an inquiry reply
' between this program and a service through the DataContractSerializer. InquiryResponse is the
' top-level reply. It holds two PersonInfo records, two driver slots, freighter data, an array of
' goods, and trace and warning strings. Every class keeps values in private backing fields and
' exposes them through DataMember properties. Their setters raise PropertyChanged only when the
' value actually changes, and members the serializer does not recognize are kept in ExtensionData
' so they survive a re-send. RealPerson and LegalPerson extend Person and reuse its notification
' members.
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace SazmanService
    
    ''' <summary>
    ''' The serializer matches on the DataContract Name and Namespace strings, not on the class
    ''' name. Renaming the class is harmless, but editing either string stops this type from
    ''' matching the service's data. DebuggerStepThrough makes the debugger step over these
    ''' accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="TradeDocInformationSealsCnt"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class TradeDocInformationSealsCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Receives incoming elements that match no DataMember so they are written back out
        ''' unchanged when the object is serialized again. NonSerialized keeps this field out of the
        ''' field-based formatters that the Serializable attribute enables.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets field-based deserialization succeed when a stream lacks this field,
        ''' in which case it stays Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MarksField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SealingPartyField As String
        
        ''' <summary>
        ''' The setter stores the value without comparing it and raises no PropertyChanged, so
        ''' listeners are never told when the serializer fills or replaces this bookkeeping object.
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
        Public Property Marks() As String
            Get
                Return Me.MarksField
            End Get
            Set
                ' Comparison is by reference, not by text. Assigning the same String object does
                ' nothing, but a different instance holding identical characters still replaces
                ' the field and raises PropertyChanged. Going from Nothing to Nothing raises
                ' nothing, while going from Nothing to an empty string does raise it.
                If (Object.ReferenceEquals(Me.MarksField, value) <> true) Then
                    Me.MarksField = value
                    ' The string must match the property name exactly, because bound listeners
                    ' find the changed property by this name.
                    Me.RaisePropertyChanged("Marks")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SealingParty() As String
            Get
                Return Me.SealingPartyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SealingPartyField, value) <> true) Then
                    Me.SealingPartyField = value
                    Me.RaisePropertyChanged("SealingParty")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' In Visual Basic, RaiseEvent with no subscribers does nothing, so the setters need no
        ''' null check. The serializer fills DataMember properties through these setters, so a
        ''' handler attached before deserialization sees one event per member that arrives.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that derived types can raise notifications for their own members. The name
        ''' is passed on unchecked, with Me as the sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Serializes Person's members plus LastName under its own contract name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="RealPerson"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class RealPerson
        Inherits Person
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                ' The RaisePropertyChanged called here is inherited from Person, so this
                ' notification reaches subscribers of Person's PropertyChanged.
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds no members of its own. Its separate contract name is the only thing that sets it apart
    ''' from Person when an instance is written or read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="LegalPerson"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class LegalPerson
        Inherits Person
    End Class
    
    ''' <summary>
    ''' Uses the Data.Response contract namespace rather than the Data namespace of the classes
    ''' above, and PersonInfo shares it. None of the DataMember attributes set an Order, so the
    ''' serializer writes these members alphabetically by name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Response", Name:="InquiryResponse"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class InquiryResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorrectReceiverInfoField As PersonInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CorrectSenderInfoField As PersonInfo
        
        ''' <summary>
        ''' This field backs FirsDriverInfo, and that property name is also the element name the
        ''' serializer expects, so renaming it stops the first driver's data from being read.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirsDriverInfoField As DriverInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FreighterInfoField As FreighterInfo
        
        ''' <summary>
        ''' The serializer always replaces this array as a whole. An absent element leaves it
        ''' Nothing, while an empty list element produces an array of length zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodInfoListField() As GoodFullInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SecondDriverInfoField As DriverInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TraceCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WarningMessageField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a whole PersonInfo object. Replacing it raises an event here, but edits to its own
        ''' members notify only that PersonInfo's subscribers.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CorrectReceiverInfo() As PersonInfo
            Get
                Return Me.CorrectReceiverInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CorrectReceiverInfoField, value) <> true) Then
                    Me.CorrectReceiverInfoField = value
                    Me.RaisePropertyChanged("CorrectReceiverInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CorrectSenderInfo() As PersonInfo
            Get
                Return Me.CorrectSenderInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CorrectSenderInfoField, value) <> true) Then
                    Me.CorrectSenderInfoField = value
                    Me.RaisePropertyChanged("CorrectSenderInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirsDriverInfo() As DriverInfo
            Get
                Return Me.FirsDriverInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirsDriverInfoField, value) <> true) Then
                    Me.FirsDriverInfoField = value
                    Me.RaisePropertyChanged("FirsDriverInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FreighterInfo() As FreighterInfo
            Get
                Return Me.FreighterInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FreighterInfoField, value) <> true) Then
                    Me.FreighterInfoField = value
                    Me.RaisePropertyChanged("FreighterInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodInfoList() As GoodFullInfo()
            Get
                Return Me.GoodInfoListField
            End Get
            Set
                ' Only assigning a different array raises PropertyChanged. Writing to an element
                ' of the current array, for example GoodInfoList(0) = x, raises nothing, so bound
                ' views will not refresh.
                If (Object.ReferenceEquals(Me.GoodInfoListField, value) <> true) Then
                    Me.GoodInfoListField = value
                    Me.RaisePropertyChanged("GoodInfoList")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SecondDriverInfo() As DriverInfo
            Get
                Return Me.SecondDriverInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SecondDriverInfoField, value) <> true) Then
                    Me.SecondDriverInfoField = value
                    Me.RaisePropertyChanged("SecondDriverInfo")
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
                    Me.RaisePropertyChanged("TraceCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property WarningMessage() As String
            Get
                Return Me.WarningMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WarningMessageField, value) <> true) Then
                    Me.WarningMessageField = value
                    Me.RaisePropertyChanged("WarningMessage")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class has its own event, so a listener on InquiryResponse hears nothing when a
        ''' nested PersonInfo or a goods item changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Unlike RealPerson, this record does not inherit Person and carries its own ExtensionData and
    ''' notification members. InquiryResponse uses it for both the sender and the receiver.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Response", Name:="PersonInfo"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class PersonInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NationalCodeField As String
        
        ''' <summary>
        ''' Starts at the default value of PersonType. OptionalField leaves it at that default when
        ''' a field-based stream omits it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PersonTypeField As PersonType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostalCodeField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Address() As String
            Get
                Return Me.AddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressField, value) <> true) Then
                    Me.AddressField = value
                    Me.RaisePropertyChanged("Address")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NationalCode() As String
            Get
                Return Me.NationalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NationalCodeField, value) <> true) Then
                    Me.NationalCodeField = value
                    Me.RaisePropertyChanged("NationalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PersonType() As PersonType
            Get
                Return Me.PersonTypeField
            End Get
            Set
                ' This setter compares with Equals instead of by reference, so assigning a value
                ' equal to the current one leaves the field alone and raises no event.
                If (Me.PersonTypeField.Equals(value) <> true) Then
                    Me.PersonTypeField = value
                    Me.RaisePropertyChanged("PersonType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PostalCode() As String
            Get
                Return Me.PostalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PostalCodeField, value) <> true) Then
                    Me.PostalCodeField = value
                    Me.RaisePropertyChanged("PostalCode")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Identical to the other classes' helpers. Listeners receive this PersonInfo as the
        ''' sender, not the InquiryResponse that contains it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
