' Defines the data contract types that a service client exchanges: one goods record (GoodFullInfo)
' and several fault payloads (AccessControlFault, ValidationFault with its ValidaitonFaultItem
' entries, ServiceInternalFault, PersonInquiryFault). Every class follows one pattern: private
' backing fields, public DataMember properties whose setters store a new value and raise
' PropertyChanged only when it differs from the stored one, and an ExtensionData slot for elements
' the contract does not declare. The classes share no state; ValidationFault refers to an array of
' ValidaitonFaultItem and PersonInquiryFault to two ResponseItem objects. The serializer fills an
' instance through these setters, so the same change checks apply to incoming data.
Namespace SazmanService
    
    ''' <summary>
    ''' The contract Name and Namespace decide the XML type name DataContractSerializer reads and
    ''' writes, so they must stay identical to what the service uses or the members will not match.
    ''' DebuggerStepThrough makes the debugger step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GoodFullInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class GoodFullInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements received for this type that match no DataMember, so they are written back
        ''' out unchanged when the object is sent again; NonSerialized keeps it out of the
        ''' [Serializable] formatter path.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodTitleField As String
        
        ''' <summary>
        ''' When a received message omits this member, the field stays 0, which reads the same as an
        ''' explicit 0 sent by the service.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodTypeCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HSCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HSTarrifTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IranCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MeghdareTabieiLitrField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PackingTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PackingTypeCodeField As Integer
        
        ''' <summary>
        ''' Decimal keeps its scale, but the setter compares with Decimal.Equals, which ignores
        ''' scale; see the worked case in the Value setter.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Decimal
        
        ''' <summary>
        ''' A Double, unlike the other numeric members, which are Integer or Decimal; it can hold
        ''' NaN or infinities if the service sends them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VazneMakhsoosField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WeightField As Integer
        
        ''' <summary>
        ''' Browsable(false) hides this member from property grids and designers; it is not a
        ''' DataMember, so it never appears as an element of its own on the wire.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Assigned without an equality check and without PropertyChanged, unlike every
                ' DataMember setter in the class.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without an explicit Name or Order, the element name is the property name and members are
        ''' written in alphabetical order, so renaming a property changes both its wire name and its
        ''' position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodTitle() As String
            Get
                Return Me.GoodTitleField
            End Get
            Set
                ' Strings are compared by reference, not by text: assigning a different String
                ' instance with the same characters still raises PropertyChanged, while assigning
                ' Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.GoodTitleField, value) <> true) Then
                    Me.GoodTitleField = value
                    Me.RaisePropertyChanged("GoodTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodTypeCode() As Integer
            Get
                Return Me.GoodTypeCodeField
            End Get
            Set
                ' Integer.Equals compares by value, so setting 5 when 5 is stored leaves the field
                ' alone and raises no event.
                If (Me.GoodTypeCodeField.Equals(value) <> true) Then
                    Me.GoodTypeCodeField = value
                    Me.RaisePropertyChanged("GoodTypeCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HSCode() As Integer
            Get
                Return Me.HSCodeField
            End Get
            Set
                ' Same value check as GoodTypeCode; only a different number reaches the assignment
                ' and the notification.
                If (Me.HSCodeField.Equals(value) <> true) Then
                    Me.HSCodeField = value
                    Me.RaisePropertyChanged("HSCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HSTarrifTitle() As String
            Get
                Return Me.HSTarrifTitleField
            End Get
            Set
                ' Reference check as in GoodTitle, so a listener can be told of a "change" whose
                ' text is identical.
                If (Object.ReferenceEquals(Me.HSTarrifTitleField, value) <> true) Then
                    Me.HSTarrifTitleField = value
                    Me.RaisePropertyChanged("HSTarrifTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IranCode() As String
            Get
                Return Me.IranCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IranCodeField, value) <> true) Then
                    Me.IranCodeField = value
                    Me.RaisePropertyChanged("IranCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MeghdareTabieiLitr() As Integer
            Get
                Return Me.MeghdareTabieiLitrField
            End Get
            Set
                ' A repeated identical value is dropped here, so listeners see one notification
                ' per distinct value.
                If (Me.MeghdareTabieiLitrField.Equals(value) <> true) Then
                    Me.MeghdareTabieiLitrField = value
                    Me.RaisePropertyChanged("MeghdareTabieiLitr")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PackingTitle() As String
            Get
                Return Me.PackingTitleField
            End Get
            Set
                ' Reference comparison; clearing the title to Nothing from a non-Nothing value
                ' does raise the event.
                If (Object.ReferenceEquals(Me.PackingTitleField, value) <> true) Then
                    Me.PackingTitleField = value
                    Me.RaisePropertyChanged("PackingTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PackingTypeCode() As Integer
            Get
                Return Me.PackingTypeCodeField
            End Get
            Set
                ' Value comparison on Integer, the same rule as the other integer codes in this
                ' class.
                If (Me.PackingTypeCodeField.Equals(value) <> true) Then
                    Me.PackingTypeCodeField = value
                    Me.RaisePropertyChanged("PackingTypeCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Decimal
            Get
                Return Me.ValueField
            End Get
            Set
                ' Decimal.Equals treats 1.0 and 1.00 as equal, so if 1.0 is stored and 1.00 is
                ' assigned, no event is raised and the field keeps 1.0 with its original scale.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VazneMakhsoos() As Double
            Get
                Return Me.VazneMakhsoosField
            End Get
            Set
                ' Double.Equals counts NaN as equal to NaN and 0.0 as equal to -0.0: setting NaN
                ' twice raises one event, and assigning -0.0 over 0.0 raises none and keeps 0.0.
                If (Me.VazneMakhsoosField.Equals(value) <> true) Then
                    Me.VazneMakhsoosField = value
                    Me.RaisePropertyChanged("VazneMakhsoos")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Weight() As Integer
            Get
                Return Me.WeightField
            End Get
            Set
                ' Change check by value; a negative number is stored like any other, since no
                ' range is enforced here.
                If (Me.WeightField.Equals(value) <> true) Then
                    Me.WeightField = value
                    Me.RaisePropertyChanged("Weight")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised by every DataMember setter once the new value passes its check; ExtensionData
        ''' changes are never reported.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters work on objects nobody
        ''' listens to; handlers run synchronously on the thread that called the setter, before the
        ''' setter returns. The string passed must equal the property name for data binding to pick
        ''' it up.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Its contract namespace differs from the other fault types in this namespace, so messages for
    ''' it must use that exact namespace to be recognized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AccessControlFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.FaultContract"),  _
     System.SerializableAttribute()>  _
    Public Class AccessControlFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in GoodFullInfo: it preserves undeclared incoming elements for this fault
        ''' type.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds a numeric code defaulting to 0 when the message does not carry the member.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErroCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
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
        ''' The DataMember name is taken from this property name as written, so it must match the
        ''' element the service sends exactly.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErroCode() As Integer
            Get
                Return Me.ErroCodeField
            End Get
            Set
                ' Value comparison: repeating the current code raises no notification.
                If (Me.ErroCodeField.Equals(value) <> true) Then
                    Me.ErroCodeField = value
                    Me.RaisePropertyChanged("ErroCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                ' Reference comparison, so a new String instance with the same message text still
                ' notifies.
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Shares its contract namespace with ValidaitonFaultItem, ServiceInternalFault and
    ''' PersonInquiryFault; the namespace string is split across two lines and joined with &amp;, so
    ''' edits must keep both halves intact.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ValidationFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fa"& _ 
        "ultContract"),  _
     System.SerializableAttribute()>  _
    Public Class ValidationFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        ''' <summary>
        ''' An array of items; it stays Nothing when the message carries no items, so code reading
        ''' it must handle Nothing as well as an empty array.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValidaitonFaultItemsField() As ValidaitonFaultItem
        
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
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The element name comes from this property name as spelled, so it must match the element
        ''' the service sends exactly.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ValidaitonFaultItems() As ValidaitonFaultItem()
            Get
                Return Me.ValidaitonFaultItemsField
            End Get
            Set
                ' Compared by reference: replacing the array with another instance notifies, but
                ' changing elements inside the current array raises no event.
                If (Object.ReferenceEquals(Me.ValidaitonFaultItemsField, value) <> true) Then
                    Me.ValidaitonFaultItemsField = value
                    Me.RaisePropertyChanged("ValidaitonFaultItems")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One entry of ValidationFault's item array, carrying an error code and its description.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ValidaitonFaultItem", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fa"& _ 
        "ultContract"),  _
     System.SerializableAttribute()>  _
    Public Class ValidaitonFaultItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorDescriptionField As String
        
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
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Integer value check; an ErrorCode of 0 set over a stored 0 raises nothing.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ErrorDescription() As String
            Get
                Return Me.ErrorDescriptionField
            End Get
            Set
                ' Reference comparison on the description string, as in the other string setters.
                If (Object.ReferenceEquals(Me.ErrorDescriptionField, value) <> true) Then
                    Me.ErrorDescriptionField = value
                    Me.RaisePropertyChanged("ErrorDescription")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries only a message string plus the extension data slot.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ServiceInternalFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fa"& _ 
        "ultContract"),  _
     System.SerializableAttribute()>  _
    Public Class ServiceInternalFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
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
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                ' Assigning Nothing clears the message and notifies only if a non-Nothing message
                ' was stored.
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Besides a message, it holds two ResponseItem references, one for the sender and one for the
    ''' receiver.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PersonInquiryFault", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Fa"& _ 
        "ultContract"),  _
     System.SerializableAttribute()>  _
    Public Class PersonInquiryFault
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        ''' <summary>
        ''' Stays Nothing if the message does not include this member; callers must check before
        ''' reading its members.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverInquiryInfoField As ResponseItem
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderInquiryInfoField As ResponseItem
        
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
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiverInquiryInfo() As ResponseItem
            Get
                Return Me.ReceiverInquiryInfoField
            End Get
            Set
                ' Reference comparison: a new ResponseItem object notifies even if its contents
                ' equal the old one, and edits made through the stored object raise no event here.
                If (Object.ReferenceEquals(Me.ReceiverInquiryInfoField, value) <> true) Then
                    Me.ReceiverInquiryInfoField = value
                    Me.RaisePropertyChanged("ReceiverInquiryInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SenderInquiryInfo() As ResponseItem
            Get
                Return Me.SenderInquiryInfoField
            End Get
            Set
                ' Same reference rule as ReceiverInquiryInfo; the two properties are independent
                ' and may point to the same object.
                If (Object.ReferenceEquals(Me.SenderInquiryInfoField, value) <> true) Then
                    Me.SenderInquiryInfoField = value
                    Me.RaisePropertyChanged("SenderInquiryInfo")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same null-safe, synchronous raise as in the other classes; derived classes can call it
        ''' because it is Protected.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
