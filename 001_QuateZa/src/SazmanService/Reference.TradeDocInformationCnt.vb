' Defines three data-contract classes that carry values between this program and a remote service
' through the DataContractSerializer, with no logic of their own. Each class keeps private backing
' fields and exposes them through properties marked as data members, so the serializer reads and
' writes the values through the getters and setters. Every setter first compares the incoming
' value with the stored one and, only when they differ, stores it and then calls
' RaisePropertyChanged, which raises PropertyChanged for bound listeners. The ExtensionData
' property keeps elements the serializer did not recognise, so a received message can be sent back
' without losing them. Option Strict also forces explicit conversions when callers assign to these
' typed properties.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace SazmanService
    
    ''' <summary>
    ''' The wire name and contract namespace given here must match what the service expects.
    ''' Renaming the VB class leaves the XML unchanged, but editing Name or Namespace stops incoming
    ''' elements from binding, and every member then keeps its default. DebuggerStepThrough makes
    ''' the debugger step over these accessors. Serializable lets field-based formatters handle the
    ''' type as well, and those formatters read the fields directly rather than calling the
    ''' properties.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="TradeDocInformationCnt"),  _
     System.SerializableAttribute()>  _
    Public Class TradeDocInformationCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' The field is excluded from field-based serialization, so only the data-contract path
        ''' keeps unknown elements. After a Serializable-formatter round trip it comes back as
        ''' Nothing.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField applies only to field-based formatters: a stream that lacks this field
        ''' still deserializes, and the field keeps its default of Nothing instead of causing an
        ''' error.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContainersCountField As String

        ''' <summary>
        ''' Holds the array reference as given, with no copy and no null check. An absent element
        ''' leaves it Nothing rather than an empty array, so callers must test for Nothing before
        ''' looping.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ContainersListField() As TradeDocInformationContainerCnt

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DischargePostalCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DriverNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DriverNationalCodeField As String

        ''' <summary>
        ''' The default is 0, so a response that omits this element cannot be told apart from one
        ''' that sends 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Error_CodeField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Error_MessageField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GoodsValueField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GrossWeightField As String

        ''' <summary>
        ''' Kept as a raw 64-bit number. This class does no date conversion, so callers must
        ''' interpret the value themselves.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingDateTimeField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingPostalCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NetWeightField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PackageCountField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiverNationalCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegistrationDateField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderNationalCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VesselRegistrationNumberField As String

        ''' <summary>
        ''' The lowercase member name sorts after the capitalised names when the serializer orders
        ''' members by name, so this element is written last.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private listGoodsField() As TradeDocInformationGoodsCnt

        ''' <summary>
        ''' Unlike the data members, this setter stores without comparing and never raises
        ''' PropertyChanged. The serializer assigns it while reading and reads it back while
        ''' writing.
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
        ''' With no Name or Order set, the element takes the property name. Members are written in
        ''' alphabetical order of their names, not in declaration order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContainersCount() As String
            Get
                Return Me.ContainersCountField
            End Get
            Set
                ' Strings are compared by reference, not by content. If the field holds "12" and a
                ' different string instance also reading "12" is assigned, the event still fires.
                ' Assigning Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.ContainersCountField, value) <> true) Then
                    Me.ContainersCountField = value
                    Me.RaisePropertyChanged("ContainersCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The serializer fills this array through the setter when it reads a message, because the
        ''' data-member attribute sits on the property.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ContainersList() As TradeDocInformationContainerCnt()
            Get
                Return Me.ContainersListField
            End Get
            Set
                ' Only replacing the whole array counts as a change. Writing to an element of the
                ' existing array raises no event, because the reference stays the same.
                If (Object.ReferenceEquals(Me.ContainersListField, value) <> true) Then
                    Me.ContainersListField = value
                    Me.RaisePropertyChanged("ContainersList")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DischargePostalCode() As String
            Get
                Return Me.DischargePostalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DischargePostalCodeField, value) <> true) Then
                    Me.DischargePostalCodeField = value
                    Me.RaisePropertyChanged("DischargePostalCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DriverName() As String
            Get
                Return Me.DriverNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DriverNameField, value) <> true) Then
                    Me.DriverNameField = value
                    Me.RaisePropertyChanged("DriverName")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DriverNationalCode() As String
            Get
                Return Me.DriverNationalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DriverNationalCodeField, value) <> true) Then
                    Me.DriverNationalCodeField = value
                    Me.RaisePropertyChanged("DriverNationalCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Under Option Strict, assigning a Long here needs an explicit CInt. A value above
        ''' 2,147,483,647 then throws OverflowException before the setter runs.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Error_Code() As Integer
            Get
                Return Me.Error_CodeField
            End Get
            Set
                ' Integer.Equals compares by value. On a fresh instance, setting 0 matches the
                ' default and raises nothing.
                If (Me.Error_CodeField.Equals(value) <> true) Then
                    Me.Error_CodeField = value
                    Me.RaisePropertyChanged("Error_Code")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Carried as received; nothing in this class reads it together with Error_Code.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Error_Message() As String
            Get
                Return Me.Error_MessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.Error_MessageField, value) <> true) Then
                    Me.Error_MessageField = value
                    Me.RaisePropertyChanged("Error_Message")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Numeric-looking quantities in this class are plain strings. The class never parses them,
        ''' so any format is accepted and callers must convert and validate.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodsValue() As String
            Get
                Return Me.GoodsValueField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GoodsValueField, value) <> true) Then
                    Me.GoodsValueField = value
                    Me.RaisePropertyChanged("GoodsValue")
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

        ''' <summary>
        ''' Value comparison means assigning the same number twice raises the event only once.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LoadingDateTime() As Long
            Get
                Return Me.LoadingDateTimeField
            End Get
            Set
                If (Me.LoadingDateTimeField.Equals(value) <> true) Then
                    Me.LoadingDateTimeField = value
                    Me.RaisePropertyChanged("LoadingDateTime")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LoadingPostalCode() As String
            Get
                Return Me.LoadingPostalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LoadingPostalCodeField, value) <> true) Then
                    Me.LoadingPostalCodeField = value
                    Me.RaisePropertyChanged("LoadingPostalCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NetWeight() As String
            Get
                Return Me.NetWeightField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NetWeightField, value) <> true) Then
                    Me.NetWeightField = value
                    Me.RaisePropertyChanged("NetWeight")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PackageCount() As String
            Get
                Return Me.PackageCountField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PackageCountField, value) <> true) Then
                    Me.PackageCountField = value
                    Me.RaisePropertyChanged("PackageCount")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiverName() As String
            Get
                Return Me.ReceiverNameField
            End Get
            Set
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
                If (Object.ReferenceEquals(Me.ReceiverNationalCodeField, value) <> true) Then
                    Me.ReceiverNationalCodeField = value
                    Me.RaisePropertyChanged("ReceiverNationalCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same handling as LoadingDateTime: a Long compared by value, with no range check and a
        ''' default of 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property RegistrationDate() As Long
            Get
                Return Me.RegistrationDateField
            End Get
            Set
                If (Me.RegistrationDateField.Equals(value) <> true) Then
                    Me.RegistrationDateField = value
                    Me.RaisePropertyChanged("RegistrationDate")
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
                If (Object.ReferenceEquals(Me.SenderNationalCodeField, value) <> true) Then
                    Me.SenderNationalCodeField = value
                    Me.RaisePropertyChanged("SenderNationalCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VesselRegistrationNumber() As String
            Get
                Return Me.VesselRegistrationNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VesselRegistrationNumberField, value) <> true) Then
                    Me.VesselRegistrationNumberField = value
                    Me.RaisePropertyChanged("VesselRegistrationNumber")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like ContainersList, only a new array reference triggers the notification.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property listGoods() As TradeDocInformationGoodsCnt()
            Get
                Return Me.listGoodsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.listGoodsField, value) <> true) Then
                    Me.listGoodsField = value
                    Me.RaisePropertyChanged("listGoods")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Implements INotifyPropertyChanged so that bindings and observers can follow changes made
        ''' through the setters.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Each setter calls this after storing the new value, so a handler that reads the property
        ''' sees the updated value. Protected access lets derived classes raise it for their own
        ''' members.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no null check is needed.
            ' Handlers run synchronously on the thread that called the setter. During
            ' deserialization the instance is new, so it normally has no handlers yet.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' A separate contract with its own wire name in the same contract namespace. It mixes Date
    ''' members with string members whose names suggest dates, and the class converts between none
    ''' of them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="CheckWaybillAssignCnt"), _
     System.SerializableAttribute()> _
    Public Class CheckWaybillAssignCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Excluded from field-based formatters in the same way as in the first class.
        ''' </summary>
        <System.NonSerializedAttribute()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CarrierCodeField As String

        ''' <summary>
        ''' A Date that never arrives stays at Date.MinValue, midnight on 1 January of year 1,
        ''' rather than Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CreatedOnField As Date

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DestinationCityCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DriverNationalIdField As String

        ''' <summary>
        ''' Stored as text with no parsing, unlike CreatedOnField and UpdatedOnField, which are
        ''' typed dates.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EndDateField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private FleetCardNoField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private FleetPlaqueField As String

        ''' <summary>
        ''' The default of 0 is indistinguishable from an explicit 0 sent by the service.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private GoodTypeCodeField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private LoaderTypeCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private LoadingDateField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private OriginCityCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SecondDriverNationalIdField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private StartDateField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private TrCodeField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private UpdatedOnField As Date

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private WeightField As Long

        ''' <summary>
        ''' Stores and returns the serializer's unknown-element holder without comparison or
        ''' notification.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CarrierCode() As String
            Get
                Return Me.CarrierCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CarrierCodeField, value) <> True) Then
                    Me.CarrierCodeField = value
                    Me.RaisePropertyChanged("CarrierCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The serializer sets this through the setter. The change check uses Date equality, not
        ''' string text.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property CreatedOn() As Date
            Get
                Return Me.CreatedOnField
            End Get
            Set
                ' Date.Equals compares only ticks and ignores Kind. Assigning the same instant
                ' with a different Kind is treated as no change, so neither the new Kind is stored
                ' nor the event raised.
                If (Me.CreatedOnField.Equals(value) <> True) Then
                    Me.CreatedOnField = value
                    Me.RaisePropertyChanged("CreatedOn")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DestinationCityCode() As String
            Get
                Return Me.DestinationCityCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DestinationCityCodeField, value) <> True) Then
                    Me.DestinationCityCodeField = value
                    Me.RaisePropertyChanged("DestinationCityCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property DriverNationalId() As String
            Get
                Return Me.DriverNationalIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DriverNationalIdField, value) <> True) Then
                    Me.DriverNationalIdField = value
                    Me.RaisePropertyChanged("DriverNationalId")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Set by reference comparison like the other strings. Equal text held in a new string
        ''' instance counts as a change.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property EndDate() As String
            Get
                Return Me.EndDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EndDateField, value) <> True) Then
                    Me.EndDateField = value
                    Me.RaisePropertyChanged("EndDate")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property FleetCardNo() As String
            Get
                Return Me.FleetCardNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FleetCardNoField, value) <> True) Then
                    Me.FleetCardNoField = value
                    Me.RaisePropertyChanged("FleetCardNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written without the trailing underscore. VB's implicit line continuation after an
        ''' attribute gives the same result as the underscore form used elsewhere.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property FleetPlaque() As String
            Get
                Return Me.FleetPlaqueField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FleetPlaqueField, value) <> True) Then
                    Me.FleetPlaqueField = value
                    Me.RaisePropertyChanged("FleetPlaque")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property GoodTypeCode() As Long
            Get
                Return Me.GoodTypeCodeField
            End Get
            Set
                If (Me.GoodTypeCodeField.Equals(value) <> True) Then
                    Me.GoodTypeCodeField = value
                    Me.RaisePropertyChanged("GoodTypeCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LoaderTypeCode() As String
            Get
                Return Me.LoaderTypeCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LoaderTypeCodeField, value) <> True) Then
                    Me.LoaderTypeCodeField = value
                    Me.RaisePropertyChanged("LoaderTypeCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property LoadingDate() As String
            Get
                Return Me.LoadingDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LoadingDateField, value) <> True) Then
                    Me.LoadingDateField = value
                    Me.RaisePropertyChanged("LoadingDate")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property OriginCityCode() As String
            Get
                Return Me.OriginCityCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OriginCityCodeField, value) <> True) Then
                    Me.OriginCityCodeField = value
                    Me.RaisePropertyChanged("OriginCityCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts as Nothing and stays Nothing when the element is absent, so callers must allow
        ''' for it being unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property SecondDriverNationalId() As String
            Get
                Return Me.SecondDriverNationalIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SecondDriverNationalIdField, value) <> True) Then
                    Me.SecondDriverNationalIdField = value
                    Me.RaisePropertyChanged("SecondDriverNationalId")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property StartDate() As String
            Get
                Return Me.StartDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StartDateField, value) <> True) Then
                    Me.StartDateField = value
                    Me.RaisePropertyChanged("StartDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A Long compared by value. Reassigning the current number, such as 0 on a fresh instance,
        ''' raises nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property TrCode() As Long
            Get
                Return Me.TrCodeField
            End Get
            Set
                If (Me.TrCodeField.Equals(value) <> True) Then
                    Me.TrCodeField = value
                    Me.RaisePropertyChanged("TrCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property UpdatedOn() As Date
            Get
                Return Me.UpdatedOnField
            End Get
            Set
                If (Me.UpdatedOnField.Equals(value) <> True) Then
                    Me.UpdatedOnField = value
                    Me.RaisePropertyChanged("UpdatedOn")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Whole-number Long with no unit handling or range check. Negative values are accepted as
        ''' given.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property Weight() As Long
            Get
                Return Me.WeightField
            End Get
            Set
                If (Me.WeightField.Equals(value) <> True) Then
                    Me.WeightField = value
                    Me.RaisePropertyChanged("Weight")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same behaviour as in the first class: notification after storing, and a no-op when
        ''' nothing is subscribed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' The smallest of the three contracts, with only two numeric members. Its empty state is
    ''' therefore Distance 0 and Price 0, which cannot be told apart from real zeros.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="OrfOstanCnt"),
     System.SerializableAttribute()>
    Public Class OrfOstanCnt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        <System.NonSerializedAttribute()>
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Integer, unlike Price, which is Long. Under Option Strict, copying Price into Distance
        ''' needs CInt, which throws OverflowException above 2,147,483,647.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private DistanceField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>
        Private PriceField As Long

        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' Compared by value. Setting 5 and then 5 again raises PropertyChanged only the first
        ''' time.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Distance() As Integer
            Get
                Return Me.DistanceField
            End Get
            Set
                If (Me.DistanceField.Equals(value) <> True) Then
                    Me.DistanceField = value
                    Me.RaisePropertyChanged("Distance")
                End If
            End Set
        End Property

        ''' <summary>
        ''' A 64-bit whole number with no currency or scale handling. Any fractional amount must be
        ''' converted by the caller before assignment.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>
        Public Property Price() As Long
            Get
                Return Me.PriceField
            End Get
            Set
                ' Long.Equals compares by value, so only a different number is stored and
                ' announced.
                If (Me.PriceField.Equals(value) <> True) Then
                    Me.PriceField = value
                    Me.RaisePropertyChanged("Price")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Each setter calls this after storing the value, and it raises nothing when no handler is
        ''' subscribed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
