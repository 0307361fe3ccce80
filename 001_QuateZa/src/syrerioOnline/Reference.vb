' Data contracts for a service exchange. Barname_kala carries one record of text, number and flag
' values, an optional byte array, and an array of Barname_Girande records under girande, so a
' serializer walks the outer object and then each nested element. Every data property follows one
' pattern: the getter returns the private backing field, and the setter ignores an identical
' value, otherwise stores the new value and then calls RaisePropertyChanged with a name taken from
' StringTable.Decode. Both classes keep an ExtensionData slot so that members the contract does
' not know survive a read-then-write round trip. There are no constructors or validation, so every
' field is Nothing, zero or False until a caller or the serializer sets it.
Option Strict On
Option Explicit On


Namespace syrerioOnline
    
    ''' <summary>
    ''' The DataContract Name fixes the wire name separately from the VB class name, so renaming the
    ''' class keeps the contract only while Name stays as written. Serializable also lets
    ''' field-based formatters handle the class, which is why the private fields carry OptionalField
    ''' and NonSerialized. DebuggerStepThrough makes the debugger step over these accessors.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Barname_kala", [Namespace]:="http://schemas.datacontract.org/2004/07/"),  _
     System.SerializableAttribute()>  _
    Public Class Barname_kala
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the unknown-member bag out of field-based formatting;
        ''' DataContractSerializer reaches it only through the ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a field-based formatter read a stream that lacks this field and leave
        ''' it at 0. On the data contract side, DataMember defaults to IsRequired False, so a
        ''' missing element also leaves 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ArzeshKalaField As Long
        
        ''' <summary>
        ''' A byte array travels whole inside the message; DataContractSerializer writes it as
        ''' base64 text in XML. It stays Nothing when the member is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BarIMGField() As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeBasteBandiField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeKalaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KalaAsliField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KalaFariField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MablaghBimeField As Long
        
        ''' <summary>
        ''' Boolean defaults to False, so a message that omits this member cannot be told apart from
        ''' one that carries False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NahaiField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameBasteBandiField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameMarbootBeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NamesahebSefareshField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RadifBarbariField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RadifSefareshkalaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SahebOnlineNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareBaskoolField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareDastoorPooyeshField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareHavaleKarkhaneField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareHavalePooyeshField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareSefareshField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TarikhBaskoolField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TedadBasteField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TozihatKalaField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VaznField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Vazn2Field As Integer
        
        ''' <summary>
        ''' This array is the only link to Barname_Girande records. Nothing (member absent) and an
        ''' empty array are different states, and callers that index into it must handle both.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private girandeField() As Barname_Girande
        
        ''' <summary>
        ''' Browsable(false) hides this slot from property grids and designer binding lists. Its
        ''' setter has no change check and raises no event, because it holds serializer bookkeeping
        ''' rather than record data.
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
        ''' A DataMember without Name or Order is written under the property name. With no Order,
        ''' DataContractSerializer writes members in ordinal alphabetical order, so ArzeshKala comes
        ''' first and girande comes last, because lowercase letters sort after uppercase ones. A new
        ''' member takes its place by name, not by where it sits in the class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ArzeshKala() As Long
            Get
                Return Me.ArzeshKalaField
            End Get
            Set
                ' Value types compare with Equals. Setting 1500 when the field is 0 stores it and
                ' raises the event once; setting 1500 again does nothing.
                If (Me.ArzeshKalaField.Equals(value) <> true) Then
                    Me.ArzeshKalaField = value
                    ' The argument is whatever StringTable.Decode returns for this number.
                    ' Listeners that match on the property name see that text, so renaming the VB
                    ' property does not change what they receive.
                    Me.RaisePropertyChanged(StringTable.Decode(20144))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BarIMG() As Byte()
            Get
                Return Me.BarIMGField
            End Get
            Set
                ' The array is compared by reference. Editing bytes inside the current array and
                ' assigning it back raises nothing, while a new array with identical bytes does
                ' raise the event.
                If (Object.ReferenceEquals(Me.BarIMGField, value) <> true) Then
                    Me.BarIMGField = value
                    Me.RaisePropertyChanged(StringTable.Decode(40415))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeBasteBandi() As String
            Get
                Return Me.CodeBasteBandiField
            End Get
            Set
                ' Strings are compared by reference, not by content. Assigning a separate instance
                ' with the same characters still stores it and raises the event, while assigning
                ' Nothing over Nothing stays silent.
                If (Object.ReferenceEquals(Me.CodeBasteBandiField, value) <> true) Then
                    Me.CodeBasteBandiField = value
                    Me.RaisePropertyChanged(StringTable.Decode(45846))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeKala() As String
            Get
                Return Me.CodeKalaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeKalaField, value) <> true) Then
                    Me.CodeKalaField = value
                    Me.RaisePropertyChanged(StringTable.Decode(45780))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KalaAsli() As String
            Get
                Return Me.KalaAsliField
            End Get
            Set
                If (Object.ReferenceEquals(Me.KalaAsliField, value) <> true) Then
                    Me.KalaAsliField = value
                    Me.RaisePropertyChanged(StringTable.Decode(45763))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KalaFari() As String
            Get
                Return Me.KalaFariField
            End Get
            Set
                If (Object.ReferenceEquals(Me.KalaFariField, value) <> true) Then
                    Me.KalaFariField = value
                    Me.RaisePropertyChanged(StringTable.Decode(1886))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MablaghBime() As Long
            Get
                Return Me.MablaghBimeField
            End Get
            Set
                ' Long holds 64-bit values, unlike the Integer members further down, and
                ' Long.Equals compares values directly, so 250000 replacing 250000 raises nothing.
                If (Me.MablaghBimeField.Equals(value) <> true) Then
                    Me.MablaghBimeField = value
                    Me.RaisePropertyChanged(StringTable.Decode(20184))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Nahai() As Boolean
            Get
                Return Me.NahaiField
            End Get
            Set
                ' Only a real toggle raises the event: False to True or True to False. Reassigning
                ' the current value is ignored.
                If (Me.NahaiField.Equals(value) <> true) Then
                    Me.NahaiField = value
                    Me.RaisePropertyChanged(StringTable.Decode(45806))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameBasteBandi() As String
            Get
                Return Me.NameBasteBandiField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameBasteBandiField, value) <> true) Then
                    Me.NameBasteBandiField = value
                    Me.RaisePropertyChanged(StringTable.Decode(45817))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameMarbootBe() As String
            Get
                Return Me.NameMarbootBeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameMarbootBeField, value) <> true) Then
                    Me.NameMarbootBeField = value
                    ' As with every string member here, no trimming or format check happens, so
                    ' the text is stored exactly as given.
                    Me.RaisePropertyChanged(StringTable.Decode(119918))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NamesahebSefaresh() As String
            Get
                Return Me.NamesahebSefareshField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NamesahebSefareshField, value) <> true) Then
                    Me.NamesahebSefareshField = value
                    Me.RaisePropertyChanged(StringTable.Decode(119945))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RadifBarbari() As String
            Get
                Return Me.RadifBarbariField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RadifBarbariField, value) <> true) Then
                    Me.RadifBarbariField = value
                    Me.RaisePropertyChanged(StringTable.Decode(45896))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RadifSefareshkala() As String
            Get
                Return Me.RadifSefareshkalaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RadifSefareshkalaField, value) <> true) Then
                    Me.RadifSefareshkalaField = value
                    Me.RaisePropertyChanged(StringTable.Decode(119980))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SahebOnlineName() As String
            Get
                Return Me.SahebOnlineNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SahebOnlineNameField, value) <> true) Then
                    Me.SahebOnlineNameField = value
                    ' The event runs synchronously on the setter's thread. If a handler throws,
                    ' the exception reaches the caller of the setter after the field already holds
                    ' the new value.
                    Me.RaisePropertyChanged(StringTable.Decode(46276))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareBaskool() As String
            Get
                Return Me.ShomareBaskoolField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShomareBaskoolField, value) <> true) Then
                    Me.ShomareBaskoolField = value
                    ' The field is assigned before the event is raised, so a handler that reads
                    ' the property back sees the new value.
                    Me.RaisePropertyChanged(StringTable.Decode(46128))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareDastoorPooyesh() As String
            Get
                Return Me.ShomareDastoorPooyeshField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShomareDastoorPooyeshField, value) <> true) Then
                    Me.ShomareDastoorPooyeshField = value
                    Me.RaisePropertyChanged(StringTable.Decode(46307))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareHavaleKarkhane() As String
            Get
                Return Me.ShomareHavaleKarkhaneField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShomareHavaleKarkhaneField, value) <> true) Then
                    Me.ShomareHavaleKarkhaneField = value
                    ' Each setter raises the event only for its own member. Changing this value
                    ' never notifies listeners about any other property.
                    Me.RaisePropertyChanged(StringTable.Decode(46058))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareHavalePooyesh() As String
            Get
                Return Me.ShomareHavalePooyeshField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShomareHavalePooyeshField, value) <> true) Then
                    Me.ShomareHavalePooyeshField = value
                    Me.RaisePropertyChanged(StringTable.Decode(46350))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareSefaresh() As String
            Get
                Return Me.ShomareSefareshField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShomareSefareshField, value) <> true) Then
                    Me.ShomareSefareshField = value
                    Me.RaisePropertyChanged(StringTable.Decode(1903))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TarikhBaskool() As String
            Get
                Return Me.TarikhBaskoolField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TarikhBaskoolField, value) <> true) Then
                    Me.TarikhBaskoolField = value
                    Me.RaisePropertyChanged(StringTable.Decode(46157))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TedadBaste() As Integer
            Get
                Return Me.TedadBasteField
            End Get
            Set
                If (Me.TedadBasteField.Equals(value) <> true) Then
                    Me.TedadBasteField = value
                    ' TedadBaste is a 32-bit Integer. Like the other numbers, it stays 0 when the
                    ' member is missing from the message.
                    Me.RaisePropertyChanged(StringTable.Decode(45875))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TozihatKala() As String
            Get
                Return Me.TozihatKalaField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TozihatKalaField, value) <> true) Then
                    Me.TozihatKalaField = value
                    Me.RaisePropertyChanged(StringTable.Decode(120015))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Vazn() As Integer
            Get
                Return Me.VaznField
            End Get
            Set
                If (Me.VaznField.Equals(value) <> true) Then
                    Me.VaznField = value
                    ' Vazn and Vazn2 are independent fields with separate events. Setting one
                    ' neither reads nor changes the other.
                    Me.RaisePropertyChanged(StringTable.Decode(45797))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Vazn2() As Integer
            Get
                Return Me.Vazn2Field
            End Get
            Set
                If (Me.Vazn2Field.Equals(value) <> true) Then
                    Me.Vazn2Field = value
                    Me.RaisePropertyChanged(StringTable.Decode(46184))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property girande() As Barname_Girande()
            Get
                Return Me.girandeField
            End Get
            Set
                ' Replacing the array raises the event, but changing an element, for example
                ' girande(0).Name, raises only that element's own event. Nothing here subscribes
                ' to the elements, so listeners on Barname_kala do not hear about it.
                If (Object.ReferenceEquals(Me.girandeField, value) <> true) Then
                    Me.girandeField = value
                    Me.RaisePropertyChanged(StringTable.Decode(91249))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners receive Me as the sender, so one handler attached to several records can tell
        ''' which record changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter funnels through here and builds a new PropertyChangedEventArgs on each
        ''' call. RaiseEvent does nothing when no handler is attached, so no null check is needed.
        ''' Being Protected, it also lets derived classes raise the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' This is the element type of Barname_kala.girande and follows the same contract pattern.
    ''' Every data member is a String, so every change check in this class is by reference.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Barname_Girande", [Namespace]:="http://schemas.datacontract.org/2004/07/"),  _
     System.SerializableAttribute()>  _
    Public Class Barname_Girande
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This works as in Barname_kala: field-based formatters skip it, and
        ''' DataContractSerializer fills it through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' No field here is checked for format or length. Any text, or Nothing, is accepted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressField As String
        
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
        ''' Unknown elements read from a newer message are kept here and written back out when the
        ''' object is serialized again.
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
        ''' Alphabetical ordinal ordering puts Address first, then City before CityFari, because the
        ''' shorter prefix sorts first, then CodeCity, CodeMelli and CodePosti.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Address() As String
            Get
                Return Me.AddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressField, value) <> true) Then
                    Me.AddressField = value
                    Me.RaisePropertyChanged(StringTable.Decode(46648))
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
                    Me.RaisePropertyChanged(StringTable.Decode(46605))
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
                    Me.RaisePropertyChanged(StringTable.Decode(46631))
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
                    Me.RaisePropertyChanged(StringTable.Decode(46614))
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
                    ' The value is held as text, so a value such as 0012 keeps its leading zeros.
                    Me.RaisePropertyChanged(StringTable.Decode(1299))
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
                    Me.RaisePropertyChanged(StringTable.Decode(1342))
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
                    Me.RaisePropertyChanged(StringTable.Decode(46592))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Mobile() As String
            Get
                Return Me.MobileField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MobileField, value) <> true) Then
                    Me.MobileField = value
                    Me.RaisePropertyChanged(StringTable.Decode(1380))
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
                    ' This Name is an ordinary data member. It has nothing to do with the Name
                    ' argument of the DataContract attribute on the class.
                    Me.RaisePropertyChanged(StringTable.Decode(46583))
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
                    ' Like every other member, OstanCode stays Nothing when a message omits it,
                    ' because IsRequired defaults to False.
                    Me.RaisePropertyChanged(StringTable.Decode(82268))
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
                    Me.RaisePropertyChanged(StringTable.Decode(82249))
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
                    ' Tel sorts last among this class's members, so it is the final element
                    ' written for each Barname_Girande.
                    Me.RaisePropertyChanged(StringTable.Decode(1393))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each Barname_Girande instance has its own listeners. Attaching to one element of a
        ''' girande array does not cover the others.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This mirrors Barname_kala.RaisePropertyChanged. The event fires after the backing field
        ''' has changed and only when the reference differs.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
