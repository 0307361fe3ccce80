' Defines two serializable record types, DriverInfo and FreighterInfo, that carry a driver's and a
' freighter's details across a data-contract service boundary and tell listeners when a value
' changes. Each class keeps one private backing field per property. Every data-member setter
' compares the incoming value with the stored one, writes it only if it differs, and then calls
' RaisePropertyChanged, which fires PropertyChanged with the property's name. Value-type members
' compare with Equals and reference-type members with Object.ReferenceEquals, so the two kinds
' decide differently what counts as a change. Incoming data that maps to no member is kept in
' ExtensionData, which the serializer fills and reads itself.
Option Strict On
Option Explicit On


Namespace SazmanService
    
    ''' <summary>
    ''' DriverInfo travels under the contract name given here, in the namespace formed by joining
    ''' the two string literals with &amp;. Both ends must agree on name and namespace, or the
    ''' serializer will not match elements to this type. DebuggerStepThrough makes the debugger step
    ''' over these members, so a breakpoint must sit inside a setter to stop there. Serializable
    ''' also lets formatter-based serialization handle the type; that path works on the private
    ''' fields, not on the properties.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DriverInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contract"& _ 
        "s.Data"),  _
     System.SerializableAttribute()>  _
    Public Class DriverInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements the serializer read but could not map to any data member, so they are
        ''' written back out when this object is serialized again. NonSerialized keeps it out of
        ''' formatter-based serialization, so only the data-contract path round-trips these
        ''' elements.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept a stream that lacks this
        ''' field, leaving it at its default (0 here) instead of failing. Every field below carries
        ''' the same attribute, so a stream missing any of them still loads.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BirthCityCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BirthCityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CardNumberField As String
        
        ''' <summary>
        ''' Its setter compares with Object.ReferenceEquals rather than by content, so assigning any
        ''' other instance counts as a change and raises PropertyChanged, even when that instance
        ''' holds the same date.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CardValidationDateField As PersianDate
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CertifcateIssueCityCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CertifcateIssueCityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CertifcateNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Driver_TypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FamilyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FatherNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdentifierNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceBranchField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InsuranceIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NOVE_GAVAHINAMEHField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NationalIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TARIKH_ETEBAR_KART_SALAMATField As String
        
        ''' <summary>
        ''' The serializer reads and assigns this directly. Unlike the data members, the setter does
        ''' no change test and raises no PropertyChanged. Browsable(false) hides it from designers
        ''' and property grids.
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
        ''' DataMember with no Name names the element after the property. No member here sets Order,
        ''' so elements are written in alphabetical order of name. No member is marked required, so
        ''' a message without this element leaves the field at its default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BirthCityCode() As Integer
            Get
                Return Me.BirthCityCodeField
            End Get
            Set
                ' Integers compare by value. If BirthCityCode is 5, assigning 5 again raises no
                ' event, while assigning 7 stores 7 and then raises PropertyChanged with
                ' "BirthCityCode". The field is written before the event so that handlers reading
                ' the property see the new value.
                If (Me.BirthCityCodeField.Equals(value) <> true) Then
                    Me.BirthCityCodeField = value
                    Me.RaisePropertyChanged("BirthCityCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BirthCityName() As String
            Get
                Return Me.BirthCityNameField
            End Get
            Set
                ' Strings compare by reference, not content. Assigning a distinct String instance
                ' that holds the same text as the stored one passes this test and raises
                ' PropertyChanged. Reassigning the same instance, or assigning Nothing when the
                ' field is already Nothing, raises nothing. Handlers must therefore cope with
                ' events where the visible text did not change.
                If (Object.ReferenceEquals(Me.BirthCityNameField, value) <> true) Then
                    Me.BirthCityNameField = value
                    Me.RaisePropertyChanged("BirthCityName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardNumber() As String
            Get
                Return Me.CardNumberField
            End Get
            Set
                ' Nothing and an empty string are different references, so switching between them
                ' counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.CardNumberField, value) <> true) Then
                    Me.CardNumberField = value
                    Me.RaisePropertyChanged("CardNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CardValidationDate() As PersianDate
            Get
                Return Me.CardValidationDateField
            End Get
            Set
                ' Replacing the date with a different instance always notifies, even if it holds
                ' the same date. Reassigning the instance already held does nothing.
                If (Object.ReferenceEquals(Me.CardValidationDateField, value) <> true) Then
                    Me.CardValidationDateField = value
                    Me.RaisePropertyChanged("CardValidationDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CertifcateIssueCityCode() As Integer
            Get
                Return Me.CertifcateIssueCityCodeField
            End Get
            Set
                ' 0 is both the default and a real value. Assigning 0 to a fresh object raises no
                ' event because the field already holds 0.
                If (Me.CertifcateIssueCityCodeField.Equals(value) <> true) Then
                    Me.CertifcateIssueCityCodeField = value
                    Me.RaisePropertyChanged("CertifcateIssueCityCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CertifcateIssueCityName() As String
            Get
                Return Me.CertifcateIssueCityNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CertifcateIssueCityNameField, value) <> true) Then
                    Me.CertifcateIssueCityNameField = value
                    Me.RaisePropertyChanged("CertifcateIssueCityName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CertifcateNumber() As String
            Get
                Return Me.CertifcateNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CertifcateNumberField, value) <> true) Then
                    Me.CertifcateNumberField = value
                    Me.RaisePropertyChanged("CertifcateNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Driver_Type() As String
            Get
                Return Me.Driver_TypeField
            End Get
            Set
                ' Driver_Type is a free-form string. This setter applies no check on its content;
                ' it only tests reference identity before notifying.
                If (Object.ReferenceEquals(Me.Driver_TypeField, value) <> true) Then
                    Me.Driver_TypeField = value
                    Me.RaisePropertyChanged("Driver_Type")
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
        Public Property FatherName() As String
            Get
                Return Me.FatherNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FatherNameField, value) <> true) Then
                    Me.FatherNameField = value
                    Me.RaisePropertyChanged("FatherName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IdentifierNumber() As String
            Get
                Return Me.IdentifierNumberField
            End Get
            Set
                ' Like every string member, IdentifierNumber is stored exactly as given. It is not
                ' trimmed, normalised or validated, so equivalent values with different spacing
                ' are kept as distinct text.
                If (Object.ReferenceEquals(Me.IdentifierNumberField, value) <> true) Then
                    Me.IdentifierNumberField = value
                    Me.RaisePropertyChanged("IdentifierNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InsuranceBranch() As String
            Get
                Return Me.InsuranceBranchField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InsuranceBranchField, value) <> true) Then
                    Me.InsuranceBranchField = value
                    Me.RaisePropertyChanged("InsuranceBranch")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property InsuranceId() As String
            Get
                Return Me.InsuranceIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InsuranceIdField, value) <> true) Then
                    Me.InsuranceIdField = value
                    Me.RaisePropertyChanged("InsuranceId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsActive() As Boolean
            Get
                Return Me.IsActiveField
            End Get
            Set
                ' Booleans compare by value, so only a real flip between False and True raises
                ' IsActive. A new object starts at False, so setting False first raises nothing.
                If (Me.IsActiveField.Equals(value) <> true) Then
                    Me.IsActiveField = value
                    Me.RaisePropertyChanged("IsActive")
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
                If (Object.ReferenceEquals(Me.NOVE_GAVAHINAMEHField, value) <> true) Then
                    Me.NOVE_GAVAHINAMEHField = value
                    Me.RaisePropertyChanged("NOVE_GAVAHINAMEH")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' The literal passed here must match the property name exactly, because listeners
                ' filter events by that name. Renaming the property without changing the literal
                ' would leave bound clients waiting on a name that never fires.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NationalId() As String
            Get
                Return Me.NationalIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NationalIdField, value) <> true) Then
                    Me.NationalIdField = value
                    Me.RaisePropertyChanged("NationalId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TARIKH_ETEBAR_KART_SALAMAT() As String
            Get
                Return Me.TARIKH_ETEBAR_KART_SALAMATField
            End Get
            Set
                ' This value is held as a String, not as a PersianDate like CardValidationDate.
                ' Its setter therefore follows the string reference rule, and no date is parsed or
                ' checked here.
                If (Object.ReferenceEquals(Me.TARIKH_ETEBAR_KART_SALAMATField, value) <> true) Then
                    Me.TARIKH_ETEBAR_KART_SALAMATField = value
                    Me.RaisePropertyChanged("TARIKH_ETEBAR_KART_SALAMAT")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' No handler is attached until a client subscribes. The event implements
        ''' INotifyPropertyChanged, so bindings refresh whenever a setter changes a value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every data-member setter funnels through this method after updating its field. It is
        ''' Protected, so a subclass can raise notifications for members it adds.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no null check is needed.
            ' Handlers run synchronously on the setter's thread, and an exception in one
            ' propagates out of the property setter after the field has already been changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' FreighterInfo follows the same pattern as DriverInfo, under its own contract name in the
    ''' same namespace. The two types share no state. Members that appear in both, such as
    ''' CardNumber, IsActive, Mobile and NOVE_GAVAHINAMEH, are separate fields with separate events.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FreighterInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contract"& _ 
        "s.Data"),  _
     System.SerializableAttribute()>  _
    Public Class FreighterInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each object has its own extension store, so unknown elements received with one
        ''' FreighterInfo never reach another.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Long keeps the full 64-bit range. Under Option Strict, narrowing it to Integer would
        ''' need an explicit conversion, and that conversion would overflow for values above
        ''' 2147483647.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BARGIR_IDField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CardNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsActiveField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LOADER_LINK_TYPEField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingTypeCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoadingTypeTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MadeYearField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NOVE_GAVAHINAMEHField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NOVE_NAVGAN_BARIField As Integer
        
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
        ''' This works the same as DriverInfo.ExtensionData: the serializer assigns it with no
        ''' change test and no event.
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
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property BARGIR_ID() As Long
            Get
                Return Me.BARGIR_IDField
            End Get
            Set
                ' Long.Equals compares values. With BARGIR_ID at 0, assigning 0 raises nothing,
                ' while assigning 42 stores 42 and raises "BARGIR_ID".
                If (Me.BARGIR_IDField.Equals(value) <> true) Then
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
                ' This CardNumber is separate from DriverInfo.CardNumber. Changing it raises only
                ' this object's event.
                If (Object.ReferenceEquals(Me.CardNumberField, value) <> true) Then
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
                If (Me.IsActiveField.Equals(value) <> true) Then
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
                If (Object.ReferenceEquals(Me.LOADER_LINK_TYPEField, value) <> true) Then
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
                ' LoadingTypeCode and LoadingTypeTitle are set independently, and no setter keeps
                ' the two consistent. A caller that changes one must set the other itself and will
                ' see two separate events.
                If (Me.LoadingTypeCodeField.Equals(value) <> true) Then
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
                If (Object.ReferenceEquals(Me.LoadingTypeTitleField, value) <> true) Then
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
                ' MadeYear has no range check. Any Integer, including 0 or a negative number, is
                ' stored and announced if it differs from the current value.
                If (Me.MadeYearField.Equals(value) <> true) Then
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
                If (Object.ReferenceEquals(Me.MobileField, value) <> true) Then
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
                If (Object.ReferenceEquals(Me.NOVE_GAVAHINAMEHField, value) <> true) Then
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
                ' Once serialized, an explicit 0 cannot be told apart from a value never assigned,
                ' because the default is also 0 and is written out like any other value.
                If (Me.NOVE_NAVGAN_BARIField.Equals(value) <> true) Then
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
                ' PlaqueCityCode and PlaqueCityName follow the same rule as the loading-type pair:
                ' each is stored and announced on its own, with nothing here linking code to name.
                If (Me.PlaqueCityCodeField.Equals(value) <> true) Then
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
                If (Object.ReferenceEquals(Me.PlaqueCityNameField, value) <> true) Then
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
                ' PlaqueNumber, PlaqueSerialNumber and PlaqueType are separate strings. Nothing
                ' here combines or validates them, and each setter raises only its own name.
                If (Object.ReferenceEquals(Me.PlaqueNumberField, value) <> true) Then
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
                If (Object.ReferenceEquals(Me.PlaqueSerialNumberField, value) <> true) Then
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
                If (Object.ReferenceEquals(Me.PlaqueTypeField, value) <> true) Then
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
                ' This value is kept as text and compared by reference. Assigning an equal but
                ' newly built string raises the event again.
                If (Object.ReferenceEquals(Me.TARIKH_ETEBAR_MOAYENE_FANIField, value) <> true) Then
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
                ' VINCode is stored exactly as given. No length or character check is applied
                ' before the change test and notification.
                If (Object.ReferenceEquals(Me.VINCodeField, value) <> true) Then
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
                ' YearType is a String that is stored independently of the Integer MadeYear.
                ' Neither setter updates or checks the other.
                If (Object.ReferenceEquals(Me.YearTypeField, value) <> true) Then
                    Me.YearTypeField = value
                    Me.RaisePropertyChanged("YearType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each FreighterInfo has its own subscriber list. Handlers attached to one instance hear
        ''' nothing from changes to another.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This method has the same contract as DriverInfo.RaisePropertyChanged: it is called only
        ''' after the backing field has been written, and it passes the property's name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new event-args object is created for each call. If a handler throws, the exception
            ' surfaces from the property assignment while the new value stays stored.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
