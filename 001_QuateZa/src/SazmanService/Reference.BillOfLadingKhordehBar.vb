Option Strict On
Option Explicit On


Namespace SazmanService
    
    ''' <summary>
    ''' Data contract for one retail shipment bill of lading as the service exchanges it. The
    ''' contract name and namespace must match the service exactly. The namespace string is split
    ''' only across lines and joins into one value. If either differs, the serializer skips the
    ''' incoming element and every field keeps its default. The GeneratedCode attribute marks the
    ''' type as tool-made, so hand edits are lost when the service reference is updated.
    ''' DebuggerStepThrough makes the debugger step over these accessors.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="BillOfLadingKhordehBar", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Da"& _
        "ta")>  _
    Public Class BillOfLadingKhordehBar
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members sent by the service that this contract does not declare, so a record read
        ''' and sent back keeps them. It is marked NonSerialized, so formatters that follow
        ''' Serializable skip it. Only the data contract serializer carries it, through
        ''' ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary-formatted stream that lacks this field still deserialize.
        ''' The field then keeps its default: 0 for Integer and Nothing for String. The same holds
        ''' for each field below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DestAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DestCityCodeField As Integer
        
        ''' <summary>
        ''' Kept as a String, so a post code with leading zeros, say "0012", keeps them. Parsing it
        ''' into an Integer would turn it into 12, and formatting it back would not restore the
        ''' zeros.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DestPostCodeField As String
        
        ''' <summary>
        ''' Integer code that sits beside the free-text KalaDescField. Nothing in this class checks
        ''' that the code and the description agree, so either can change on its own.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KalaCodeField As Integer
        
        ''' <summary>
        ''' No length limit or trimming is applied here. Whatever text is assigned, including
        ''' Nothing or an empty string, is stored and sent as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KalaDescField As String
        
        ''' <summary>
        ''' A String, while the city codes are Integers. TradeDocInformationGoodsCnt also carries a
        ''' String LogisticCode, so the two can be matched as text without any conversion.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LogisticCodeField As String
        
        ''' <summary>
        ''' The origin fields mirror the destination fields one for one: address, city code and post
        ''' code. Nothing here checks that origin and destination differ, so a record with identical
        ''' ends is accepted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginCityCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginPostCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverLastNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverNameField As String
        
        ''' <summary>
        ''' No format or length check is made. A code of any length, an empty string or Nothing is
        ''' accepted and serialized unchanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverNationalCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderLastNameField As String
        
        ''' <summary>
        ''' The sender group mirrors the receiver group field for field. Code that copies one
        ''' party's details to the other can therefore map the names one to one.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderNationalCodeField As String
        
        ''' <summary>
        ''' Held as a whole number, so a fraction must be dealt with before assignment. Under Option
        ''' Strict On, a Double needs an explicit conversion such as CInt, which rounds to even: 2.5
        ''' becomes 2 and 3.5 becomes 4.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Integer
        
        ''' <summary>
        ''' Also an Integer, with no unit stored beside it. A weight of 1.75 passed through CInt is
        ''' stored as 2, so any precision below one unit is lost before it reaches this field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WeightField As Integer
        
        ''' <summary>
        ''' Hidden from property grids, so a bound editor does not show it. Setting it raises no
        ''' change event, unlike the data members.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns the stored object itself rather than a copy. If this value is assigned
                ' to another record, both records then hold the same unknown members.
                Return Me.extensionDataField
            End Get
            Set
                ' The value is stored with no comparison. Setting Nothing throws away the unknown
                ' members, so the next serialization writes only the declared ones.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Name given, the element name on the wire is the property name, so renaming a
        ''' property changes the contract. No member is marked required. An element absent from a
        ''' reply leaves an Integer at 0, which cannot be told apart from a real 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Count() As Integer
            Get
                ' The getter returns the stored number directly. It does no check and no other
                ' work, so reading it has no side effects and raises no event.
                Return Me.CountField
            End Get
            Set
                ' Value types compare by value, so assigning the current value, say 5 over 5,
                ' raises no event.
                If (Me.CountField.Equals(value) <> true) Then
                    ' The field is written before the event is raised, so a handler that reads
                    ' Count back sees the new value. Swapping the two lines would give handlers
                    ' the old value. Every setter in these classes keeps this order.
                    Me.CountField = value
                    ' Starting from 0, setting 5, then 7, then 7 again raises two events, one for
                    ' 5 and one for 7. The last assignment matches the stored value and is
                    ' skipped.
                    Me.RaisePropertyChanged("Count")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' No member in these classes sets an Order, so the data contract serializer writes them in
        ''' alphabetical order. It also reads them in order, so an element that arrives out of
        ''' sequence may end up in ExtensionData instead of in its property.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DestAddress() As String
            Get
                ' Strings cannot be changed in place, so a caller holding the returned reference
                ' cannot alter this record through it. Only the setter can replace the value.
                Return Me.DestAddressField
            End Get
            Set
                ' Strings are compared by reference here, not by content. A new string with the
                ' same text as the current one still raises the event, while Nothing over Nothing
                ' raises none. Every String setter in these classes follows this rule.
                If (Object.ReferenceEquals(Me.DestAddressField, value) <> true) Then
                    ' Setting "" where the field holds Nothing raises the event, and setting
                    ' Nothing over "" raises it too, because the two references differ. A listener
                    ' that treats both as blank still gets told of each change.
                    Me.DestAddressField = value
                    Me.RaisePropertyChanged("DestAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DestCityCode() As Integer
            Get
                Return Me.DestCityCodeField
            End Get
            Set
                ' Setting 12 over 0 raises one event, and setting 12 again raises none. A city
                ' code of 0 is a real assignment here, with no special meaning to the setter.
                If (Me.DestCityCodeField.Equals(value) <> true) Then
                    Me.DestCityCodeField = value
                    Me.RaisePropertyChanged("DestCityCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DestPostCode() As String
            Get
                Return Me.DestPostCodeField
            End Get
            Set
                ' Reformatting a post code, say "12 345" to "12345", yields a different string and
                ' raises the event. This happens even when a listener would treat both forms as
                ' the same code.
                If (Object.ReferenceEquals(Me.DestPostCodeField, value) <> true) Then
                    Me.DestPostCodeField = value
                    Me.RaisePropertyChanged("DestPostCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KalaCode() As Integer
            Get
                Return Me.KalaCodeField
            End Get
            Set
                ' Changing the code does not touch KalaDesc. A caller that needs the description
                ' to follow must set it too, and the second assignment raises its own event.
                If (Me.KalaCodeField.Equals(value) <> true) Then
                    Me.KalaCodeField = value
                    Me.RaisePropertyChanged("KalaCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KalaDesc() As String
            Get
                Return Me.KalaDescField
            End Get
            Set
                ' The event carries the name "KalaDesc", apart from "KalaCode". A listener
                ' watching the pair can tell which half changed.
                If (Object.ReferenceEquals(Me.KalaDescField, value) <> true) Then
                    Me.KalaDescField = value
                    Me.RaisePropertyChanged("KalaDesc")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LogisticCode() As String
            Get
                Return Me.LogisticCodeField
            End Get
            Set
                ' Matching this value against a goods line's LogisticCode is a plain string
                ' comparison. Any difference in spacing or case means the two do not match.
                If (Object.ReferenceEquals(Me.LogisticCodeField, value) <> true) Then
                    Me.LogisticCodeField = value
                    Me.RaisePropertyChanged("LogisticCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OriginAddress() As String
            Get
                Return Me.OriginAddressField
            End Get
            Set
                ' Each address change raises one event for OriginAddress alone. The city code and
                ' post code beside it stay as they were.
                If (Object.ReferenceEquals(Me.OriginAddressField, value) <> true) Then
                    Me.OriginAddressField = value
                    Me.RaisePropertyChanged("OriginAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OriginCityCode() As Integer
            Get
                Return Me.OriginCityCodeField
            End Get
            Set
                ' Negative values pass through unchanged. Setting -1 over 0 raises the event like
                ' any other change, since the setter checks only equality.
                If (Me.OriginCityCodeField.Equals(value) <> true) Then
                    Me.OriginCityCodeField = value
                    Me.RaisePropertyChanged("OriginCityCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OriginPostCode() As String
            Get
                Return Me.OriginPostCodeField
            End Get
            Set
                ' Origin and destination post codes are independent fields. Changing this one
                ' raises only "OriginPostCode", never "DestPostCode".
                If (Object.ReferenceEquals(Me.OriginPostCodeField, value) <> true) Then
                    Me.OriginPostCodeField = value
                    Me.RaisePropertyChanged("OriginPostCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiverLastName() As String
            Get
                Return Me.ReceiverLastNameField
            End Get
            Set
                ' A handler that builds a full name from the two parts must listen for both
                ' ReceiverName and ReceiverLastName. Changing one raises only its own name.
                ' Joining them with & treats a Nothing part as empty, so Nothing & " " & "Ahmadi"
                ' gives " Ahmadi".
                If (Object.ReferenceEquals(Me.ReceiverLastNameField, value) <> true) Then
                    Me.ReceiverLastNameField = value
                    Me.RaisePropertyChanged("ReceiverLastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiverName() As String
            Get
                Return Me.ReceiverNameField
            End Get
            Set
                ' An assignment that arrives in the middle of a batch update raises its event at
                ' once. Listeners may therefore see the first name changed before the last name.
                If (Object.ReferenceEquals(Me.ReceiverNameField, value) <> true) Then
                    Me.ReceiverNameField = value
                    Me.RaisePropertyChanged("ReceiverName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiverNationalCode() As String
            Get
                Return Me.ReceiverNationalCodeField
            End Get
            Set
                ' No check compares this code with the sender's. A record with the same national
                ' code on both sides is stored and sent as it is.
                If (Object.ReferenceEquals(Me.ReceiverNationalCodeField, value) <> true) Then
                    Me.ReceiverNationalCodeField = value
                    Me.RaisePropertyChanged("ReceiverNationalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SenderLastName() As String
            Get
                Return Me.SenderLastNameField
            End Get
            Set
                ' Works the same way as ReceiverLastName. Listeners that show the sender's full
                ' name must handle both SenderName and SenderLastName events.
                If (Object.ReferenceEquals(Me.SenderLastNameField, value) <> true) Then
                    Me.SenderLastNameField = value
                    Me.RaisePropertyChanged("SenderLastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SenderName() As String
            Get
                Return Me.SenderNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SenderNameField, value) <> true) Then
                    Me.SenderNameField = value
                    Me.RaisePropertyChanged("SenderName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SenderNationalCode() As String
            Get
                Return Me.SenderNationalCodeField
            End Get
            Set
                ' Nothing ties this value to SenderName or SenderLastName. Replacing the person's
                ' name leaves the old code in place unless it is set as well.
                If (Object.ReferenceEquals(Me.SenderNationalCodeField, value) <> true) Then
                    Me.SenderNationalCodeField = value
                    Me.RaisePropertyChanged("SenderNationalCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Value and Weight are Integers. An element beyond the Integer range, about 2.1 billion,
        ''' makes reading the whole reply fail rather than just this field.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Integer
            Get
                Return Me.ValueField
            End Get
            Set
                ' Inside this setter, value is the setter's own parameter, not the Value property.
                ' Visual Basic ignores case, so the two names differ only to the reader.
                If (Me.ValueField.Equals(value) <> true) Then
                    ' Zero and negative amounts are accepted. Setting -100 over 0 raises an event,
                    ' because the only test is whether the number changed.
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Weight() As Integer
            Get
                Return Me.WeightField
            End Get
            Set
                ' Setting 0 over a stored 40 raises the event, and the stored 0 then looks the
                ' same as a weight that was never set.
                If (Me.WeightField.Equals(value) <> true) Then
                    Me.WeightField = value
                    Me.RaisePropertyChanged("Weight")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer fills data members through these property setters, so reading a record
        ''' runs the setters, though a freshly created object has no handlers yet. Handlers run on
        ''' whichever thread sets the property, so a record changed off the UI thread notifies the
        ''' binding on that thread.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached. The name passed must match the
        ''' property name exactly, or a binding that listens for that property is not refreshed. It
        ''' is Protected, so a derived class can report its own properties through it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new event-args object is made on each call, and the sender passed is this record.
            ' One handler attached to several records can use the sender to tell which one
            ' changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Contract for one container on a trade document, holding its goods and seals. Weights,
    ''' volume, temperatures and humidity travel as strings, so nothing here checks them as numbers
    ''' or converts units. Callers parse them. PackagCount is the only Integer member, and it reads
    ''' as 0 when absent.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TradeDocInformationContainerCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Da"& _
        "ta")>  _
    Public Class TradeDocInformationContainerCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each contract object keeps its own store of unknown members. Unknown members of a goods
        ''' line or seal are held by that object, not by the container.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' This field is separate from the goods line's AdditionalInformation. Setting text on the
        ''' container leaves every entry in GoodsList unchanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AdditionalInformationField As String
        
        ''' <summary>
        ''' Weights are text, so "2200" and "2,200" are different values to this class. Any
        ''' comparison or arithmetic must parse both sides the same way first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmptyWeightField As String
        
        ''' <summary>
        ''' This may be Nothing when the service omits the list, so check it before looping. Seals
        ''' behaves the same way.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodsListField() As TradeDocInformationGoodsCnt
        
        ''' <summary>
        ''' Compared as strings, "900" sorts after "1200", because the first characters '9' and '1'
        ''' decide the order. Sorting or checking weights against EmptyWeight needs numeric parsing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GrossWeightField As String
        
        ''' <summary>
        ''' No range check is made. A humidity of "150", or text that is not a number, is stored and
        ''' sent unchanged.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HumidityField As String
        
        ''' <summary>
        ''' A String identifier that may be Nothing. Nothing here makes IDs unique across the
        ''' containers of one document.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadVolumeField As String
        
        ''' <summary>
        ''' No check keeps MinTemp at or below MaxTemp. A record holding MinTemp "8" and MaxTemp "2"
        ''' is accepted as it is.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MaxTempField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MinTempField As String
        
        ''' <summary>
        ''' Counted on its own and never derived from GoodsList. A container whose GoodsList has
        ''' three entries can still report a PackagCount of 0 or 10.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PackagCountField As Integer
        
        ''' <summary>
        ''' An empty seal list on the wire gives a zero-length array rather than Nothing. Callers
        ''' must handle both cases before counting or looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SealsField() As TradeDocInformationSealsCnt
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TypeField As String
        
        ''' <summary>
        ''' Stored only as a label beside MinTemp and MaxTemp. Changing it raises "UnitTemp" but
        ''' leaves both temperature strings untouched.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnitTempField As String
        
        ''' <summary>
        ''' Hidden from property grids and raises no change event, as in BillOfLadingKhordehBar.
        ''' Only the data contract serializer reads or fills it.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns the container's own unknown members only. It does not gather those of
                ' its goods lines or seals.
                Return Me.extensionDataField
            End Get
            Set
                ' Assigning Nothing drops the container's unknown members. The goods lines and
                ' seals keep theirs.
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AdditionalInformation() As String
            Get
                Return Me.AdditionalInformationField
            End Get
            Set
                ' Same reference rule as the other String setters. Copying text from a goods line
                ' into this property raises an event only when a different reference arrives.
                If (Object.ReferenceEquals(Me.AdditionalInformationField, value) <> true) Then
                    Me.AdditionalInformationField = value
                    Me.RaisePropertyChanged("AdditionalInformation")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EmptyWeight() As String
            Get
                Return Me.EmptyWeightField
            End Get
            Set
                ' Setting EmptyWeight does not change GrossWeight. The two weights are never kept
                ' consistent by this class.
                If (Object.ReferenceEquals(Me.EmptyWeightField, value) <> true) Then
                    Me.EmptyWeightField = value
                    Me.RaisePropertyChanged("EmptyWeight")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodsList() As TradeDocInformationGoodsCnt()
            Get
                ' Returns the stored array itself. A caller that replaces an element in it changes
                ' this container's goods without raising any event.
                Return Me.GoodsListField
            End Get
            Set
                ' The array is compared by reference. Replacing an element or changing an item
                ' inside the same array raises nothing, so assign a new array when a binding must
                ' hear of the change.
                If (Object.ReferenceEquals(Me.GoodsListField, value) <> true) Then
                    ' The caller's array becomes this record's array, not a copy of it. Later
                    ' edits the caller makes to that array show up here, still with no event.
                    Me.GoodsListField = value
                    ' One event covers the whole list. Listeners are not told which goods lines
                    ' were added or removed, so they must reread GoodsList.
                    Me.RaisePropertyChanged("GoodsList")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GrossWeight() As String
            Get
                Return Me.GrossWeightField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GrossWeightField, value) <> true) Then
                    Me.GrossWeightField = value
                    Me.RaisePropertyChanged("GrossWeight")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Humidity() As String
            Get
                Return Me.HumidityField
            End Get
            Set
                ' As with the weights, the event fires on any new string reference, even when the
                ' text is the same.
                If (Object.ReferenceEquals(Me.HumidityField, value) <> true) Then
                    Me.HumidityField = value
                    Me.RaisePropertyChanged("Humidity")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ID() As String
            Get
                Return Me.IDField
            End Get
            Set
                ' Changing ID raises "ID" only. Code that keys containers by ID in a dictionary
                ' must rekey them itself.
                If (Object.ReferenceEquals(Me.IDField, value) <> true) Then
                    Me.IDField = value
                    Me.RaisePropertyChanged("ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LoadVolume() As String
            Get
                Return Me.LoadVolumeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LoadVolumeField, value) <> true) Then
                    Me.LoadVolumeField = value
                    Me.RaisePropertyChanged("LoadVolume")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MaxTemp() As String
            Get
                Return Me.MaxTempField
            End Get
            Set
                ' Each temperature bound raises its own event. A listener that checks the range
                ' must reread both MinTemp and MaxTemp.
                If (Object.ReferenceEquals(Me.MaxTempField, value) <> true) Then
                    Me.MaxTempField = value
                    Me.RaisePropertyChanged("MaxTemp")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MinTemp() As String
            Get
                Return Me.MinTempField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MinTempField, value) <> true) Then
                    Me.MinTempField = value
                    Me.RaisePropertyChanged("MinTemp")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PackagCount() As Integer
            Get
                ' Returns 0 both for a container that never had a count set and for a reply that
                ' left the element out.
                Return Me.PackagCountField
            End Get
            Set
                ' Setting 3 over a stored 3 raises nothing, even when GoodsList has just been
                ' replaced with a different number of entries. The two members are never
                ' synchronized.
                If (Me.PackagCountField.Equals(value) <> true) Then
                    Me.PackagCountField = value
                    Me.RaisePropertyChanged("PackagCount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Seals() As TradeDocInformationSealsCnt()
            Get
                ' Like GoodsList, returns the stored array, so a change made to one seal through
                ' it raises nothing on this container.
                Return Me.SealsField
            End Get
            Set
                ' Compared by reference, so assigning the same array back after editing it raises
                ' no event. Only a new array triggers "Seals".
                If (Object.ReferenceEquals(Me.SealsField, value) <> true) Then
                    Me.SealsField = value
                    Me.RaisePropertyChanged("Seals")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Type() As String
            Get
                Return Me.TypeField
            End Get
            Set
                ' The container type is free text. Nothing here limits it to a fixed set of
                ' values.
                If (Object.ReferenceEquals(Me.TypeField, value) <> true) Then
                    Me.TypeField = value
                    Me.RaisePropertyChanged("Type")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UnitTemp() As String
            Get
                Return Me.UnitTempField
            End Get
            Set
                ' Because temperatures stay as strings, switching this unit does not rescale
                ' MinTemp or MaxTemp.
                If (Object.ReferenceEquals(Me.UnitTempField, value) <> true) Then
                    Me.UnitTempField = value
                    Me.RaisePropertyChanged("UnitTemp")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each instance keeps its own handler list. A handler on a container does not hear changes
        ''' made to its goods lines or seals, which raise events on their own objects.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The event passes only the property name, not the old value. A handler that needs the
            ' previous value must keep its own copy.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Contract for one goods line within a container. Every member is a String, including Count
    ''' and GrossWeight, unlike the Integer Count and Weight of BillOfLadingKhordehBar. Convert
    ''' explicitly when moving values between the two.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TradeDocInformationGoodsCnt", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Da"& _
        "ta")>  _
    Public Class TradeDocInformationGoodsCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds unknown members for this goods line alone. This lets each line keep elements the
        ''' container's contract does not declare.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AdditionalInformationField As String
        
        ''' <summary>
        ''' Text, unlike the Integer Count of BillOfLadingKhordehBar. A value of "3" must be parsed
        ''' before any arithmetic, and text that is not a number will fail Integer.Parse.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountField As String
        
        ''' <summary>
        ''' Both Nothing and "" can occur. A caller treating either as no dangerous goods should
        ''' test with String.IsNullOrEmpty, not against one of them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DangerousGoodsCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodsCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodsDescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GrossWeightField As String
        
        ''' <summary>
        ''' Kept as text, so a code such as "0101" keeps its leading zero and its length. Converting
        ''' it to a number would shorten it to 101.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HSCodeField As String
        
        ''' <summary>
        ''' Matched against BillOfLadingKhordehBar.LogisticCode by exact text only. Neither class
        ''' keeps the two in step.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LogisticCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TraceCodeField As String
        
        ''' <summary>
        ''' Nothing checks that the Volume values of a container's goods lines add up to the
        ''' container's LoadVolume.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VolumeField As String
        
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
        Public Property AdditionalInformation() As String
            Get
                Return Me.AdditionalInformationField
            End Get
            Set
                ' Follows the same rule as the other String setters. Setting the same string
                ' instance again raises nothing.
                If (Object.ReferenceEquals(Me.AdditionalInformationField, value) <> true) Then
                    Me.AdditionalInformationField = value
                    Me.RaisePropertyChanged("AdditionalInformation")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Count() As String
            Get
                Return Me.CountField
            End Get
            Set
                ' Compared by reference like any String. Setting "3" over "3" from a different
                ' source can raise an event even though the count is unchanged.
                If (Object.ReferenceEquals(Me.CountField, value) <> true) Then
                    Me.CountField = value
                    Me.RaisePropertyChanged("Count")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DangerousGoodsCode() As String
            Get
                Return Me.DangerousGoodsCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DangerousGoodsCodeField, value) <> true) Then
                    Me.DangerousGoodsCodeField = value
                    Me.RaisePropertyChanged("DangerousGoodsCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodsCode() As String
            Get
                Return Me.GoodsCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GoodsCodeField, value) <> true) Then
                    Me.GoodsCodeField = value
                    Me.RaisePropertyChanged("GoodsCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodsDescription() As String
            Get
                Return Me.GoodsDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GoodsDescriptionField, value) <> true) Then
                    Me.GoodsDescriptionField = value
                    Me.RaisePropertyChanged("GoodsDescription")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GrossWeight() As String
            Get
                Return Me.GrossWeightField
            End Get
            Set
                ' Changing one goods line's GrossWeight raises an event on that line only. A
                ' container bound elsewhere is not told its total may have changed.
                If (Object.ReferenceEquals(Me.GrossWeightField, value) <> true) Then
                    Me.GrossWeightField = value
                    Me.RaisePropertyChanged("GrossWeight")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HSCode() As String
            Get
                Return Me.HSCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.HSCodeField, value) <> true) Then
                    Me.HSCodeField = value
                    Me.RaisePropertyChanged("HSCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LogisticCode() As String
            Get
                Return Me.LogisticCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LogisticCodeField, value) <> true) Then
                    Me.LogisticCodeField = value
                    Me.RaisePropertyChanged("LogisticCode")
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
        Public Property Volume() As String
            Get
                Return Me.VolumeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VolumeField, value) <> true) Then
                    Me.VolumeField = value
                    Me.RaisePropertyChanged("Volume")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers attached here hear changes to this goods line only. The container holding it
        ''' raises nothing in response.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent runs the handlers in turn on the calling thread. An exception thrown by a
            ' handler passes back through this call into the property setter that triggered it.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
