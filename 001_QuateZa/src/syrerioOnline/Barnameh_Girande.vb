' Defines a serializable data contract that carries a set of string fields and three numeric
' fields between a service and its client, with every value kept in a private backing field and
' exposed through a matching property. The data contract serializer reads and writes the
' properties marked as data members. Elements it does not recognise are parked in the extension
' data slot so they survive a round trip. Each property setter assigns only when the incoming
' value differs from the stored one, then raises PropertyChanged with the property's own name, so
' bound views refresh only on real changes.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace syrerioOnline
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Barnameh_Girande", [Namespace]:="http://schemas.datacontract.org/2004/07/")>  _
    Partial Public Class Barnameh_Girande
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from the SerializableAttribute path, so binary-style serializers skip any
        ''' unknown elements held here; only the data contract serializer fills and replays this
        ''' field.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the SerializableAttribute path deserialize older payloads that lack
        ''' this field without failing, leaving it at its default (Nothing for strings, no value for
        ''' nullable longs).
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressField As String
        
        ''' <summary>
        ''' Nullable so that "no value" can be told apart from zero, unlike idField below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BarnamehIDField As System.Nullable(Of Long)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityFariField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeCityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeMelliField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodePostiField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FamilyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KalaIDField As System.Nullable(Of Long)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OstanCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OstanNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelField As String
        
        ''' <summary>
        ''' A plain Long rather than a nullable one, so an absent element deserializes as 0 and a 0
        ''' can't be told apart from "not set".
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private idField As Long
        
        ''' <summary>
        ''' On read, the data contract serializer stores here any elements this type does not
        ''' declare. On write, it emits them again, so a client built against an older contract
        ''' passes newer data through unchanged. Browsable(false) hides it from designer property
        ''' grids.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Assigned without raising PropertyChanged, since this slot is serializer
                ' bookkeeping and not bindable data.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name or Order given, the wire element is named after the property and members
        ''' are written in ordinal alphabetical order. That puts lowercase id after every
        ''' capitalised name, so renaming a property changes both its element name and its position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Address() As String
            Get
                Return Me.AddressField
            End Get
            Set
                ' The check compares string references, not text. Assigning a different string
                ' instance with identical characters still stores it and raises the event, while
                ' reassigning the very same instance (or Nothing over Nothing) does nothing.
                If (Object.ReferenceEquals(Me.AddressField, value) <> true) Then
                    Me.AddressField = value
                    ' The literal must match the property name exactly, because binding engines
                    ' use it to find which property to re-read.
                    Me.RaisePropertyChanged("Address")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BarnamehID() As System.Nullable(Of Long)
            Get
                Return Me.BarnamehIDField
            End Get
            Set
                ' Nullable Equals compares by value. Nothing against Nothing, or 5 against 5,
                ' counts as equal and is skipped, while Nothing against 5 counts as a change and
                ' raises the event.
                If (Me.BarnamehIDField.Equals(value) <> true) Then
                    Me.BarnamehIDField = value
                    Me.RaisePropertyChanged("BarnamehID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property City() As String
            Get
                Return Me.CityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CityFari() As String
            Get
                Return Me.CityFariField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CityFariField, value) <> true) Then
                    Me.CityFariField = value
                    Me.RaisePropertyChanged("CityFari")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeCity() As String
            Get
                Return Me.CodeCityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeCityField, value) <> true) Then
                    Me.CodeCityField = value
                    Me.RaisePropertyChanged("CodeCity")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeMelli() As String
            Get
                Return Me.CodeMelliField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeMelliField, value) <> true) Then
                    Me.CodeMelliField = value
                    Me.RaisePropertyChanged("CodeMelli")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodePosti() As String
            Get
                Return Me.CodePostiField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodePostiField, value) <> true) Then
                    Me.CodePostiField = value
                    Me.RaisePropertyChanged("CodePosti")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Family() As String
            Get
                Return Me.FamilyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FamilyField, value) <> true) Then
                    Me.FamilyField = value
                    Me.RaisePropertyChanged("Family")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KalaID() As System.Nullable(Of Long)
            Get
                Return Me.KalaIDField
            End Get
            Set
                ' Same value comparison as BarnamehID; clearing a field that already has no value
                ' raises no event.
                If (Me.KalaIDField.Equals(value) <> true) Then
                    Me.KalaIDField = value
                    Me.RaisePropertyChanged("KalaID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mobile() As String
            Get
                Return Me.MobileField
            End Get
            Set
                ' Because the data contract serializer assigns data members through these setters,
                ' deserialization itself raises PropertyChanged for each element whose value
                ' differs from the default.
                If (Object.ReferenceEquals(Me.MobileField, value) <> true) Then
                    Me.MobileField = value
                    Me.RaisePropertyChanged("Mobile")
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
        Public Property OstanCode() As String
            Get
                Return Me.OstanCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OstanCodeField, value) <> true) Then
                    Me.OstanCodeField = value
                    Me.RaisePropertyChanged("OstanCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OstanName() As String
            Get
                Return Me.OstanNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OstanNameField, value) <> true) Then
                    Me.OstanNameField = value
                    Me.RaisePropertyChanged("OstanName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Tel() As String
            Get
                Return Me.TelField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TelField, value) <> true) Then
                    Me.TelField = value
                    Me.RaisePropertyChanged("Tel")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                ' Long.Equals compares values. Setting 0 on a freshly constructed instance matches
                ' the default and raises nothing, while setting 7 stores it and raises "id".
                If (Me.idField.Equals(value) <> true) Then
                    Me.idField = value
                    Me.RaisePropertyChanged("id")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on whichever thread calls a setter, after the backing field
        ''' already holds the new value, so they can read the property straight away.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived types can announce changes to values they compute themselves, using
        ''' the same event every setter here goes through.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so setters are harmless on
            ' instances nobody listens to. The sender passed is this instance, and the argument
            ' carries only the property name, not the old or new value.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
