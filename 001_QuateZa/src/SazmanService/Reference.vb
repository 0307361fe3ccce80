' Defines five data contract classes, Custom, PersianDate, OnTheWayRefueling, Person and GoodInfo.
' They carry values to and from a service through DataContractSerializer, and the Serializable
' attribute also lets them go through field-based serialization. Each class keeps its values in
' private backing fields and exposes them through properties marked as data members. A setter
' raises PropertyChanged only when its comparison with the stored value reports a change. Strings
' and arrays are compared by reference and value types through Equals, so the two kinds react
' differently to assignments that look equal. Every class keeps unrecognised incoming members in
' ExtensionData so they survive a read-then-write round trip.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace SazmanService
    
    ''' <summary>
    ''' Custom holds Code, KootajDate and KootajNo. The serializer matches on the Name and Namespace
    ''' given in the contract attribute, not on the VB class name. Changing either breaks exchange
    ''' with the other side, while renaming the class does not.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Custom", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class Custom
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this out of field-based serialization. Under DataContractSerializer,
        ''' members of incoming data that match no property are kept here and written out again when
        ''' the object is serialized, so newer fields survive a round trip.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets field-based deserialization succeed when the stream lacks this field;
        ''' the field then keeps its default, Nothing for strings. Field-based serialization records
        ''' names such as CodeField, so renaming a backing field breaks reading older streams even
        ''' though the data contract names come from the properties.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeField As String
        
        ''' <summary>
        ''' If this member is absent the field stays at Date.MinValue, which cannot be told apart
        ''' from a date deliberately set to that minimum.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KootajDateField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KootajNoField As String
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids. The setter raises no PropertyChanged,
        ''' so listeners never see extension data being assigned, including when the serializer
        ''' fills it during a read.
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
        ''' DataMember on the property makes DataContractSerializer read and write through these
        ''' accessors. Deserialization therefore runs the setter and can reach RaiseEvent, which
        ''' does nothing while no handler is attached.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Code() As String
            Get
                Return Me.CodeField
            End Get
            Set
                ' ReferenceEquals treats two different String instances with the same text as
                ' unequal. Assigning a runtime-built "A" over a stored "A" stores the new instance
                ' and raises PropertyChanged. Assigning the same instance, or Nothing over
                ' Nothing, raises nothing, while an empty string over Nothing counts as a change.
                If (Object.ReferenceEquals(Me.CodeField, value) <> true) Then
                    Me.CodeField = value
                    ' The name sent with the event comes from StringTable.Lookup with a fixed
                    ' numeric key, not a literal. Listeners that filter by property name depend on
                    ' what that lookup returns for the key.
                    Me.RaisePropertyChanged(StringTable.Lookup(139001))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KootajDate() As Date
            Get
                Return Me.KootajDateField
            End Get
            Set
                ' Date.Equals compares ticks only and ignores Kind. Assigning the same ticks
                ' marked Local over a stored Utc value counts as no change: the field keeps the
                ' old Kind and no event fires.
                If (Me.KootajDateField.Equals(value) <> true) Then
                    Me.KootajDateField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(26230))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KootajNo() As String
            Get
                Return Me.KootajNoField
            End Get
            Set
                ' Same reference test as Code: only a different String instance, or a switch to or
                ' from Nothing, counts as a change.
                If (Object.ReferenceEquals(Me.KootajNoField, value) <> true) Then
                    Me.KootajNoField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145672))
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Browsable(False) keeps the event out of designer listings. It is the
        ''' INotifyPropertyChanged event that data binding subscribes to.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so derived classes can raise the event for their own properties. The sender
        ''' is always this instance, and the args carry only the name, never the old or new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' PersianDate carries a date as separate Day, Month and Year parts. Nothing checks that the
    ''' parts form a valid date, so Day 31 is accepted with any Month and Year, and nothing converts
    ''' the parts to or from Date.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PersianDate", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class PersianDate
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' When a part is absent, Day and Year default to 0, so an unset part shows up as 0 rather
        ''' than as a real calendar value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DayField As Integer
        
        ''' <summary>
        ''' MonthField holds a PersianMonth and falls back to that type's default when the member is
        ''' missing from incoming data.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MonthField As PersianMonth
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private YearField As Integer
        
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
        Public Property Day() As Integer
            Get
                Return Me.DayField
            End Get
            Set
                ' Integer.Equals compares values. Setting Day to 5 when it already holds 5 raises
                ' nothing, while going from 5 to 6 stores 6 and raises PropertyChanged once.
                If (Me.DayField.Equals(value) <> true) Then
                    Me.DayField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145689))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Month() As PersianMonth
            Get
                Return Me.MonthField
            End Get
            Set
                ' Equals on PersianMonth decides whether the month changed, so assigning the
                ' current month does nothing.
                If (Me.MonthField.Equals(value) <> true) Then
                    Me.MonthField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145696))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Year() As Integer
            Get
                Return Me.YearField
            End Get
            Set
                ' Each part raises its own event. Moving from day 1, month 1, year 1400 to day 2,
                ' month 2, year 1401 by setting Day, Month and Year in turn fires three
                ' notifications. After the first, a listener reads day 2 with month 1 and year
                ' 1400.
                If (Me.YearField.Equals(value) <> true) Then
                    Me.YearField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145707))
                End If
            End Set
        End Property
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' OnTheWayRefueling holds arrival and departure dates and times and a movement route, all as
    ''' plain strings. There is no parsing, no format check and no ordering rule between arrival and
    ''' departure, so text is stored exactly as received.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OnTheWayRefueling", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class OnTheWayRefueling
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Unlike KootajDate in Custom, these dates are strings, so an absent value reads as
        ''' Nothing instead of a default date.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ARRIVALDATEField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ARRIVALTIMEField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DEPARTUREDATEField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DEPARTURETIMEField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MOVEMENTROUTEField As String
        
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
        Public Property ARRIVALDATE() As String
            Get
                Return Me.ARRIVALDATEField
            End Get
            Set
                ' Reference comparison, so reassigning an equal string built elsewhere still
                ' raises PropertyChanged.
                If (Object.ReferenceEquals(Me.ARRIVALDATEField, value) <> true) Then
                    Me.ARRIVALDATEField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145716))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ARRIVALTIME() As String
            Get
                Return Me.ARRIVALTIMEField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ARRIVALTIMEField, value) <> true) Then
                    Me.ARRIVALTIMEField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145739))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DEPARTUREDATE() As String
            Get
                Return Me.DEPARTUREDATEField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DEPARTUREDATEField, value) <> true) Then
                    Me.DEPARTUREDATEField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145762))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DEPARTURETIME() As String
            Get
                Return Me.DEPARTURETIMEField
            End Get
            Set
                ' An empty string and Nothing are different references, so switching DEPARTURETIME
                ' between them raises the event each time.
                If (Object.ReferenceEquals(Me.DEPARTURETIMEField, value) <> true) Then
                    Me.DEPARTURETIMEField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145789))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MOVEMENTROUTE() As String
            Get
                Return Me.MOVEMENTROUTEField
            End Get
            Set
                ' The route is free text, and no length or content rule is applied before storing.
                If (Object.ReferenceEquals(Me.MOVEMENTROUTEField, value) <> true) Then
                    Me.MOVEMENTROUTEField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145816))
                End If
            End Set
        End Property
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Person carries Name, NationalCode and PostalCode. The two KnownType entries let the
    ''' serializer accept and emit RealPerson or LegalPerson wherever a Person is declared. Without
    ''' them, an instance of either type in that position fails to serialize or deserialize.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Person", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(RealPerson)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(LegalPerson)),  _
     System.SerializableAttribute()>  _
    Public Class Person
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' NationalCode and PostalCode are strings, so leading zeros are kept exactly as sent.
        ''' Nothing here trims them or checks their length.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NationalCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostalCodeField As String
        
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
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' As in the other string setters, the test is by reference, so whitespace-only or
                ' empty names are stored and announced like any other change.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(46583))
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
                    Me.RaisePropertyChanged(StringTable.Lookup(145843))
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
                    Me.RaisePropertyChanged(StringTable.Lookup(145868))
                End If
            End Set
        End Property
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' GoodInfo describes one good: containers, count, weights, value and several codes. The types
    ''' vary across related fields. Weight is Integer while GrossWeight is String, and nothing
    ''' reconciles the two, so they can disagree.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="GoodInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data"),  _
     System.SerializableAttribute()>  _
    Public Class GoodInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' ContainerCount is stored independently of ContainerList. A count of 3 with a two-element
        ''' list, or with Nothing, is accepted.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContainerCountField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContainerIDField As String
        
        ''' <summary>
        ''' When the member is absent this array stays Nothing, not empty, so code that loops over
        ''' ContainerList has to check for Nothing first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContainerListField() As TradeDocInformationContainerCnt
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContainerTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodTypeCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GrossWeightField As String
        
        ''' <summary>
        ''' HSCode is an Integer, so a code with a leading zero loses it, and a value above
        ''' 2,147,483,647 cannot be held, so reading such a value fails. String fields such as
        ''' IranCode keep text exactly.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HSCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IranCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MeghdareTabieiLitrField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PackingTypeCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VazneMakhsoosField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WeightField As Integer
        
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
        Public Property ContainerCount() As Integer
            Get
                Return Me.ContainerCountField
            End Get
            Set
                If (Me.ContainerCountField.Equals(value) <> true) Then
                    Me.ContainerCountField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(46391))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContainerID() As String
            Get
                Return Me.ContainerIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ContainerIDField, value) <> true) Then
                    Me.ContainerIDField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(46470))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContainerList() As TradeDocInformationContainerCnt()
            Get
                Return Me.ContainerListField
            End Get
            Set
                ' Reference comparison on the array: assigning a new array with the same elements
                ' raises PropertyChanged. Changing an element in place, as in ContainerList(0) =
                ' x, never calls this setter and raises nothing.
                If (Object.ReferenceEquals(Me.ContainerListField, value) <> true) Then
                    Me.ContainerListField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145889))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContainerType() As String
            Get
                Return Me.ContainerTypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ContainerTypeField, value) <> true) Then
                    Me.ContainerTypeField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(46443))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Count() As Integer
            Get
                Return Me.CountField
            End Get
            Set
                ' Count and ContainerCount are separate members with separate notifications;
                ' setting one never updates the other.
                If (Me.CountField.Equals(value) <> true) Then
                    Me.CountField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(51517))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodTypeCode() As Integer
            Get
                Return Me.GoodTypeCodeField
            End Get
            Set
                If (Me.GoodTypeCodeField.Equals(value) <> true) Then
                    Me.GoodTypeCodeField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145916))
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
                    Me.RaisePropertyChanged(StringTable.Lookup(46420))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HSCode() As Integer
            Get
                Return Me.HSCodeField
            End Get
            Set
                If (Me.HSCodeField.Equals(value) <> true) Then
                    Me.HSCodeField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(46537))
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
                    Me.RaisePropertyChanged(StringTable.Lookup(45979))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MeghdareTabieiLitr() As Integer
            Get
                Return Me.MeghdareTabieiLitrField
            End Get
            Set
                ' MeghdareTabieiLitr is an Integer, so only whole numbers are stored; the
                ' assignment decides what happens to any fraction before this setter runs.
                If (Me.MeghdareTabieiLitrField.Equals(value) <> true) Then
                    Me.MeghdareTabieiLitrField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(45996))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PackingTypeCode() As Integer
            Get
                Return Me.PackingTypeCodeField
            End Get
            Set
                If (Me.PackingTypeCodeField.Equals(value) <> true) Then
                    Me.PackingTypeCodeField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145941))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Value() As Decimal
            Get
                Return Me.ValueField
            End Get
            Set
                ' Decimal.Equals compares numeric value and ignores scale. Setting 1.00 when 1.0
                ' is stored counts as no change: the field keeps 1.0, no event fires, and
                ' serialization still writes the old scale.
                If (Me.ValueField.Equals(value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145972))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VazneMakhsoos() As Double
            Get
                Return Me.VazneMakhsoosField
            End Get
            Set
                ' Double.Equals treats NaN as equal to NaN, unlike the = operator, so assigning
                ' NaN twice raises only once. It also treats 0.0 and -0.0 as equal, so switching
                ' the sign of zero is ignored and the old sign is kept.
                If (Me.VazneMakhsoosField.Equals(value) <> true) Then
                    Me.VazneMakhsoosField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(143661))
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Weight() As Integer
            Get
                Return Me.WeightField
            End Get
            Set
                ' Weight holds whole numbers while GrossWeight holds text, and neither setter
                ' reads or adjusts the other.
                If (Me.WeightField.Equals(value) <> true) Then
                    Me.WeightField = value
                    Me.RaisePropertyChanged(StringTable.Lookup(145983))
                End If
            End Set
        End Property
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each of the five classes declares its own copy of this method and of PropertyChanged
        ''' rather than sharing a base, so any change to notification behaviour has to be repeated
        ''' in every class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
