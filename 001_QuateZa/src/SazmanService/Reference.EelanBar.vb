' Declares the data-contract types of the SazmanService namespace: two classes and one enum, each
' tied to the contract name and namespace given in its DataContractAttribute. Each class keeps its
' values in private backing fields and exposes them as DataMember properties. Every setter stores
' a value and raises PropertyChanged only when it differs from the current one. Both classes
' implement IExtensibleDataObject, so incoming members they do not declare are held in
' ExtensionData and written out again on the next send. The enum travels by member name, and only
' its three marked values can be serialized.
Namespace SazmanService

    ''' <summary>
    ''' Name and Namespace here fix the XML name the serializer matches, so renaming the class
    ''' leaves the wire format alone but editing these strings stops it matching the service's
    ''' contract; Serializable also allows formatter-based serialization of the fields below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Runtime.Serialization.DataContractAttribute(Name:="EelanBar", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),
     System.SerializableAttribute()>
    Public Class EelanBar
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Kept out of field-based serialization under Serializable; DataContractSerializer carries
        ''' this data through the ExtensionData property instead.
        ''' </summary>
        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets a formatter-based stream that lacks this field still deserialize,
        ''' leaving the default: 0 for the Long and Integer fields, Nothing for TarikhNobatField.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DriverNo_KartField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private FreighterNo_KartField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ShomarehNobatField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ShomarehPayanehField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private TarikhNobatField As String

        ''' <summary>
        ''' The serializer fills this with any incoming members EelanBar does not declare and emits
        ''' them again when the object is sent back, so such values survive a round trip unchanged.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' DataMember on the property makes the serializer read and write through this getter and
        ''' setter under the property's own name; with no Order given, members go out in
        ''' alphabetical order, which the declaration order here follows.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property DriverNo_Kart() As Long
            Get
                Return Me.DriverNo_KartField
            End Get
            Set(ByVal value As Long)
                ' Equals compares by value, so assigning the current number again raises nothing:
                ' setting 7 then 7 gives one PropertyChanged, 7 then 8 gives two.
                If (Me.DriverNo_KartField.Equals(value) <> True) Then
                    Me.DriverNo_KartField = value
                    Me.RaisePropertyChanged("DriverNo_Kart")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property FreighterNo_Kart() As Long
            Get
                Return Me.FreighterNo_KartField
            End Get
            Set(ByVal value As Long)
                If (Me.FreighterNo_KartField.Equals(value) <> True) Then
                    Me.FreighterNo_KartField = value
                    Me.RaisePropertyChanged("FreighterNo_Kart")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ShomarehNobat() As Long
            Get
                Return Me.ShomarehNobatField
            End Get
            Set(ByVal value As Long)
                If (Me.ShomarehNobatField.Equals(value) <> True) Then
                    Me.ShomarehNobatField = value
                    Me.RaisePropertyChanged("ShomarehNobat")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ShomarehPayaneh() As Integer
            Get
                Return Me.ShomarehPayanehField
            End Get
            Set(ByVal value As Integer)
                ' Same value check for the Integer member; the first assignment of 0 to a fresh
                ' object raises nothing, since 0 is already the default.
                If (Me.ShomarehPayanehField.Equals(value) <> True) Then
                    Me.ShomarehPayanehField = value
                    Me.RaisePropertyChanged("ShomarehPayaneh")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property TarikhNobat() As String
            Get
                Return Me.TarikhNobatField
            End Get
            Set(ByVal value As String)
                ' Strings are compared by reference, not by text: a separate String instance with
                ' the same characters still raises PropertyChanged, while the same instance, or
                ' Nothing over Nothing, raises none.
                If (Object.ReferenceEquals(Me.TarikhNobatField, value) <> True) Then
                    Me.TarikhNobatField = value
                    Me.RaisePropertyChanged("TarikhNobat")
                End If
            End Set
        End Property

        ''' <summary>
        ''' WPF bindings and other listeners subscribe here; each notification carries the name
        ''' string passed to RaisePropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached; the literal passed in must match
        ''' the property name exactly for a binding on that property to refresh.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Same pattern as EelanBar with thirteen data members; again the DataContract Name and
    ''' Namespace, not the class name, decide what the serializer matches.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Runtime.Serialization.DataContractAttribute(Name:="EelanBar_InsertedBill", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),
     System.SerializableAttribute()>
    Public Class EelanBar_InsertedBill
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private BarNumberField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private BarSerialField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private CMPCODEField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private CMPDESCField As String

        ''' <summary>
        ''' Date fields fall back to Date.MinValue when the member is missing from a formatter-based
        ''' stream.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private CreateDateField As Date

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DESTZONECODEField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DESTZONEDESCField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DriverNo_KartField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private EelanBar_IDField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private FreighterNo_KartField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ORIGINZONECODEField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ORIGINZONEDESCField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private ReceiveDateField As Date

        ''' <summary>
        ''' Holds members of an incoming EelanBar_InsertedBill that this class does not declare, so
        ''' they are sent back unchanged.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property BarNumber() As Long
            Get
                Return Me.BarNumberField
            End Get
            Set(ByVal value As Long)
                If (Me.BarNumberField.Equals(value) <> True) Then
                    Me.BarNumberField = value
                    Me.RaisePropertyChanged("BarNumber")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property BarSerial() As String
            Get
                Return Me.BarSerialField
            End Get
            Set(ByVal value As String)
                ' Reference comparison as in EelanBar.TarikhNobat: an equal but separate string
                ' instance still raises the event.
                If (Object.ReferenceEquals(Me.BarSerialField, value) <> True) Then
                    Me.BarSerialField = value
                    Me.RaisePropertyChanged("BarSerial")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CMPCODE() As Long
            Get
                Return Me.CMPCODEField
            End Get
            Set(ByVal value As Long)
                If (Me.CMPCODEField.Equals(value) <> True) Then
                    Me.CMPCODEField = value
                    Me.RaisePropertyChanged("CMPCODE")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CMPDESC() As String
            Get
                Return Me.CMPDESCField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.CMPDESCField, value) <> True) Then
                    Me.CMPDESCField = value
                    Me.RaisePropertyChanged("CMPDESC")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property CreateDate() As Date
            Get
                Return Me.CreateDateField
            End Get
            Set(ByVal value As Date)
                ' Date.Equals compares ticks only, so a new value with the same ticks but a
                ' different Kind counts as equal, is not stored and raises nothing.
                If (Me.CreateDateField.Equals(value) <> True) Then
                    Me.CreateDateField = value
                    Me.RaisePropertyChanged("CreateDate")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property DESTZONECODE() As Long
            Get
                Return Me.DESTZONECODEField
            End Get
            Set(ByVal value As Long)
                If (Me.DESTZONECODEField.Equals(value) <> True) Then
                    Me.DESTZONECODEField = value
                    Me.RaisePropertyChanged("DESTZONECODE")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property DESTZONEDESC() As String
            Get
                Return Me.DESTZONEDESCField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.DESTZONEDESCField, value) <> True) Then
                    Me.DESTZONEDESCField = value
                    Me.RaisePropertyChanged("DESTZONEDESC")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same name and Long type as the DriverNo_Kart member of EelanBar; FreighterNo_Kart below
        ''' matches its EelanBar counterpart in the same way.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property DriverNo_Kart() As Long
            Get
                Return Me.DriverNo_KartField
            End Get
            Set(ByVal value As Long)
                If (Me.DriverNo_KartField.Equals(value) <> True) Then
                    Me.DriverNo_KartField = value
                    Me.RaisePropertyChanged("DriverNo_Kart")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property EelanBar_ID() As Long
            Get
                Return Me.EelanBar_IDField
            End Get
            Set(ByVal value As Long)
                If (Me.EelanBar_IDField.Equals(value) <> True) Then
                    Me.EelanBar_IDField = value
                    Me.RaisePropertyChanged("EelanBar_ID")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property FreighterNo_Kart() As Long
            Get
                Return Me.FreighterNo_KartField
            End Get
            Set(ByVal value As Long)
                If (Me.FreighterNo_KartField.Equals(value) <> True) Then
                    Me.FreighterNo_KartField = value
                    Me.RaisePropertyChanged("FreighterNo_Kart")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ORIGINZONECODE() As Long
            Get
                Return Me.ORIGINZONECODEField
            End Get
            Set(ByVal value As Long)
                If (Me.ORIGINZONECODEField.Equals(value) <> True) Then
                    Me.ORIGINZONECODEField = value
                    Me.RaisePropertyChanged("ORIGINZONECODE")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ORIGINZONEDESC() As String
            Get
                Return Me.ORIGINZONEDESCField
            End Get
            Set(ByVal value As String)
                If (Object.ReferenceEquals(Me.ORIGINZONEDESCField, value) <> True) Then
                    Me.ORIGINZONEDESCField = value
                    Me.RaisePropertyChanged("ORIGINZONEDESC")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property ReceiveDate() As Date
            Get
                Return Me.ReceiveDateField
            End Get
            Set(ByVal value As Date)
                ' Same tick-based comparison as CreateDate, so only a change in ticks raises
                ' ReceiveDate.
                If (Me.ReceiveDateField.Equals(value) <> True) Then
                    Me.ReceiveDateField = value
                    Me.RaisePropertyChanged("ReceiveDate")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Separate from the EelanBar method of the same name; each class raises only its own
        ''' PropertyChanged event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Serialized by member name rather than number; because only the members below carry
    ''' EnumMember, any value outside 2–4, the default 0 included, has no name and
    ''' DataContractSerializer refuses to serialize it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Runtime.Serialization.DataContractAttribute(Name:="EelanBarEbtalType", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data")>
    Public Enum EelanBarEbtalType As Integer

        ''' <summary>
        ''' Underlying values start at 2, so code storing or comparing the number must use 2, 3 and
        ''' 4; no member exists for 0 or 1.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Ebtal = 2

        <System.Runtime.Serialization.EnumMemberAttribute()>
        Ebtal_Receive = 3

        <System.Runtime.Serialization.EnumMemberAttribute()>
        Ebtal_Ignore = 4
    End Enum

End Namespace
