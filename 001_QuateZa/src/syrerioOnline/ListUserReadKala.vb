Namespace syrerioOnline
''' <summary>
''' Data contract for one goods item on a waybill, exchanged with the freight service. The contract
''' name and namespace set here, together with each member name, must match the service's side. If
''' either is changed, the service no longer recognises the element, and that member arrives as
''' Nothing without raising any error.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ListUserReadKala", [Namespace]:="http://schemas.datacontract.org/2004/07/"),  _
 System.SerializableAttribute()>  _
Public Class ListUserReadKala
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The formatter-based serialization enabled by SerializableAttribute skips this field, so
    ''' unknown elements held here are not written on that path. They are carried only through the
    ''' data contract serializer.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalFieldAttribute lets formatter-based deserialization accept a payload that lacks this
    ''' field and leave it as Nothing instead of failing. The same applies to every field below.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private AdressSherkatField As String
    
    ''' <summary>
    ''' Each backing field carries the name that formatter-based serialization records, while the
    ''' element name in the data contract comes from the matching property. Renaming a field leaves
    ''' the XML unchanged. It does break compatibility with formatter payloads, because the old name
    ''' is no longer matched and, under OptionalField, the renamed field is quietly left as Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ArzeshKalaField As String
    
    ''' <summary>
    ''' No field here has an initializer, and none should depend on one. The data contract
    ''' serializer builds instances without running constructors or field initializers, so a default
    ''' written here would apply only to objects created with New, never to records read from a
    ''' message.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BanameTozihField As String
    
    ''' <summary>
    ''' BarIMGField is the only member that is not a String. The data contract serializer writes a
    ''' byte array as a single base64 text element of about four thirds the byte count; for example,
    ''' 3,000 bytes become 4,000 characters, and a length that is not a multiple of three is padded
    ''' with '=' signs.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BarIMGField() As Byte
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BaskoolDateKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private BimeKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CityFariGirandeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CityfareiSenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeBasteBandiField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeMelliGirandeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodePostiGirandeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeRahgiriBarnamehField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeRahgiriBimeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeRahgirimalekField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CodeasliKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private DateInsertField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EbtalSystemsherkatField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FamilyDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FamilySenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeAddressField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeBarnameIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeCityCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeCityNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeFamilyField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeKalaIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeMobileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GirandeTelField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private GomrokCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private HooshmanDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private HooshmandDriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IsVaznNahayiField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IspasAzResidField As String
    
    ''' <summary>
    ''' KalaBarnamehIDField and KalaIDField hold identifiers as text, so any comparison made on them
    ''' is a string comparison. "10" and "010" count as different values, and under ordinal ordering
    ''' "9" sorts after "10".
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private KalaBarnamehIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private KalaIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private KerayePayeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MobileDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MobileSenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameBimeGarField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameMarbootBeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NameasliKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NamekalafareiField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NamesahebSefareshField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NmaeBasteBandiField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OstanCodeGirandeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OstanNameGirandeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PishkerayeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RadifBarbariKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RadifSefareshKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SaatField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SahebOnlineNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SazmanCodeSherkatField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SenderAddressField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SenderCodePostiField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SenderOstanCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SenderOstannameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SendercodemelliField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SerialBarnameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShGavahinameDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SherkatNameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SherkatVasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareBarnameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareBaskoolKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareDastoorPooyeshField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareGharardadBimeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareHavaleKarkhaneField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareHavalePooyeshField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareSefareshField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ShomareShabaDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TelSenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TimeInsertField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TozihatKalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private Vazn2kalaField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private VaznKalaField As String
    
    ''' <summary>
    ''' barnamehIDField and GirandeBarnameIDField are independent members. Nothing in this class
    ''' copies one into the other or checks that they agree, so each must be set on its own.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private barnamehIDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private citySenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private citypelakVasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codeCitySenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codeCitypelakVasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codeEghtesadiSherkatField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codeanbarSenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codebargirField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codemahalgavahinameDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codemahalgavahinamedriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codemelliDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codemellidriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private codevasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private familyDriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private hooshmanVasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private kolkerayeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private kootajDateField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private kootajNoField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private mahalgavahinameDriver1Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private mahalgavahinameDriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private mobileDriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private nameBargirField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private nameSenderField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private nameVasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private namedriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private pelakVasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private serialVasileField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private shgavahinameDriver2Field As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private tarikhsodoorField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private tedadBasteField As String
    
    ''' <summary>
    ''' Formatter-based deserialization assigns this and every other field directly. The property
    ''' setters below do not run on that path, so no PropertyChanged events are raised for the
    ''' values it restores.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private vinvasileField As String
    
    ''' <summary>
    ''' This is not a data member, so it is never written as an element of its own. The data
    ''' contract serializer stores elements it does not recognise here and writes them back when the
    ''' object is serialized again. A record received, edited and sent back therefore keeps members
    ''' that this class does not declare. BrowsableAttribute(false) keeps the property out of
    ''' property grids.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            ' Nothing until a deserialization has captured unknown elements into it.
            Return Me.extensionDataField
        End Get
        Set
            ' The data contract serializer calls this setter during deserialization, passing the
            ' object that holds any unrecognised elements. Assigning Nothing here drops them, so a
            ' later serialization writes only the declared members. No PropertyChanged is raised
            ' for this property, so bound controls never learn of the change.
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Every DataMemberAttribute in this class has no Name, Order or IsRequired setting. The
    ''' element name is therefore the property name exactly as spelled and cased. Members are
    ''' written in ordinal name order, and any member missing from incoming XML is simply left as
    ''' Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property AdressSherkat() As String
        Get
            ' A fresh instance returns Nothing, and so does a deserialized one whose XML had no
            ' such element or a nil one. An element that was present but empty yields an empty
            ' string instead. Callers that must tell a missing value from a blank one should
            ' therefore test for Nothing before testing for length.
            Return Me.AdressSherkatField
        End Get
        Set
            ' Because of this test, assigning the same string instance again raises no event, and
            ' neither does assigning Nothing over Nothing. The test compares references, not text,
            ' so a different string instance with equal content is still stored and still raises
            ' PropertyChanged. Every property setter in this class follows the same pattern.
            If (Object.ReferenceEquals(Me.AdressSherkatField, value) <> true) Then
                ' The field is written before the event is raised so that a handler reading
                ' AdressSherkat sees the new text. Raising first would hand listeners the previous
                ' value.
                Me.AdressSherkatField = value
                ' The literal must match the property name character for character, because
                ' listeners compare PropertyName against it. If the property is renamed and this
                ' text is not, bound controls stop refreshing, while serialization quietly follows
                ' the new name.
                Me.RaisePropertyChanged("AdressSherkat")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The position on the wire follows ordinal name order. AdressSherkat precedes ArzeshKala
    ''' because their second characters are 'd' (100) and 'r' (114). The reader expects that same
    ''' order. If ArzeshKala arrives first, it is read, but the later AdressSherkat is treated as
    ''' unknown and kept in ExtensionData, and the property stays Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ArzeshKala() As String
        Get
            Return Me.ArzeshKalaField
        End Get
        Set
            ' The '<> true' form only negates the reference test. The body therefore runs whenever
            ' the stored reference and the incoming one are different objects, including a move
            ' from Nothing to a string or from a string to Nothing.
            If (Object.ReferenceEquals(Me.ArzeshKalaField, value) <> true) Then
                Me.ArzeshKalaField = value
                Me.RaisePropertyChanged("ArzeshKala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Only members marked like this take part in the contract. Removing the attribute from
    ''' BanameTozih would still compile, but the value would stop being sent. An incoming
    ''' BanameTozih element would then be kept in ExtensionData and would not reach this property.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BanameTozih() As String
        Get
            Return Me.BanameTozihField
        End Get
        Set
            If (Object.ReferenceEquals(Me.BanameTozihField, value) <> true) Then
                Me.BanameTozihField = value
                Me.RaisePropertyChanged("BanameTozih")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' BarIMG sits between BanameTozih and BaskoolDateKala because 'r' (114) precedes 's' (115) at
    ''' the third character. A Nothing array is written as a nil element. A zero-length array is
    ''' written as an empty element and read back as an empty array, so the two states stay distinct
    ''' over a round trip.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BarIMG() As Byte()
        Get
            ' This returns the stored array itself. A caller that writes into the returned array
            ' changes this record's data, and no PropertyChanged event is raised.
            Return Me.BarIMGField
        End Get
        Set
            ' The test compares array references only. Assigning the same array after changing its
            ' bytes in place stores nothing new and raises no event. Only assigning a different
            ' array instance notifies listeners.
            If (Object.ReferenceEquals(Me.BarIMGField, value) <> true) Then
                ' The caller's array is stored without copying, so the caller and this record
                ' share it from here on. Later writes through the caller's reference change what
                ' is serialized.
                Me.BarIMGField = value
                ' Listeners receive only the property name and neither the old nor the new array.
                ' A handler that needs the bytes must read BarIMG, which returns the array just
                ' stored.
                Me.RaisePropertyChanged("BarIMG")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BaskoolDateKala() As String
        Get
            Return Me.BaskoolDateKalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.BaskoolDateKalaField, value) <> true) Then
                Me.BaskoolDateKalaField = value
                Me.RaisePropertyChanged("BaskoolDateKala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Every string member follows the same nil rule. With default DataMember settings, a Nothing
    ''' value is still written as an element marked nil instead of being left out, so the receiving
    ''' side sees every member in every message.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property BimeKala() As String
        Get
            Return Me.BimeKalaField
        End Get
        Set
            ' Changing from Nothing to an empty string counts as a change, because String.Empty is
            ' an object and Nothing is not. The event fires, and the value is later written as an
            ' empty element instead of a nil one.
            If (Object.ReferenceEquals(Me.BimeKalaField, value) <> true) Then
                Me.BimeKalaField = value
                Me.RaisePropertyChanged("BimeKala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' CityFariGirande comes before CityfareiSender because at the fifth character 'F' is 70 and
    ''' 'f' is 102. Comparison is by character code at the first position that differs, so every
    ''' uppercase letter ranks below every lowercase one there, and the rest of each name plays no
    ''' part.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CityFariGirande() As String
        Get
            Return Me.CityFariGirandeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CityFariGirandeField, value) <> true) Then
                Me.CityFariGirandeField = value
                Me.RaisePropertyChanged("CityFariGirande")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CityfareiSender() As String
        Get
            Return Me.CityfareiSenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CityfareiSenderField, value) <> true) Then
                Me.CityfareiSenderField = value
                Me.RaisePropertyChanged("CityfareiSender")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The Code names are ordered at their fifth character: 'B' (66), 'M' (77), 'P' (80), 'R' (82)
    ''' and then lowercase 'a' (97). That places CodeasliKala after all the CodeRahgiri members. All
    ''' of them follow the City names because 'i' precedes 'o' at the second character.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CodeBasteBandi() As String
        Get
            Return Me.CodeBasteBandiField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodeBasteBandiField, value) <> true) Then
                Me.CodeBasteBandiField = value
                Me.RaisePropertyChanged("CodeBasteBandi")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CodeMelliGirande() As String
        Get
            Return Me.CodeMelliGirandeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodeMelliGirandeField, value) <> true) Then
                Me.CodeMelliGirandeField = value
                Me.RaisePropertyChanged("CodeMelliGirande")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CodePostiGirande() As String
        Get
            Return Me.CodePostiGirandeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodePostiGirandeField, value) <> true) Then
                Me.CodePostiGirandeField = value
                Me.RaisePropertyChanged("CodePostiGirande")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CodeRahgiriBarnameh() As String
        Get
            Return Me.CodeRahgiriBarnamehField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodeRahgiriBarnamehField, value) <> true) Then
                Me.CodeRahgiriBarnamehField = value
                Me.RaisePropertyChanged("CodeRahgiriBarnameh")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' CodeRahgiriBime precedes CodeRahgirimalek because at the twelfth character 'B' (66) is below
    ''' 'm' (109). Changing the case of that letter in either name would reverse their order on the
    ''' wire as well as rename the element.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CodeRahgiriBime() As String
        Get
            Return Me.CodeRahgiriBimeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodeRahgiriBimeField, value) <> true) Then
                Me.CodeRahgiriBimeField = value
                Me.RaisePropertyChanged("CodeRahgiriBime")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CodeRahgirimalek() As String
        Get
            Return Me.CodeRahgirimalekField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodeRahgirimalekField, value) <> true) Then
                Me.CodeRahgirimalekField = value
                Me.RaisePropertyChanged("CodeRahgirimalek")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CodeasliKala() As String
        Get
            Return Me.CodeasliKalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CodeasliKalaField, value) <> true) Then
                Me.CodeasliKalaField = value
                Me.RaisePropertyChanged("CodeasliKala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Dates and times are stored as separate strings with no enforced format. Any combination or
    ''' comparison of them must be done by the caller.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property DateInsert() As String
        Get
            ' DateInsert and TimeInsert are separate members and sit far apart on the wire, one
            ' among the D names and the other among the T names. Anyone reading raw XML will not
            ' find them side by side.
            Return Me.DateInsertField
        End Get
        Set
            If (Object.ReferenceEquals(Me.DateInsertField, value) <> true) Then
                Me.DateInsertField = value
                Me.RaisePropertyChanged("DateInsert")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' EbtalSystemsherkat is the only name starting with E, so it is written between CodeasliKala
    ''' and FamilyDriver1.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EbtalSystemsherkat() As String
        Get
            Return Me.EbtalSystemsherkatField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EbtalSystemsherkatField, value) <> true) Then
                Me.EbtalSystemsherkatField = value
                Me.RaisePropertyChanged("EbtalSystemsherkat")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' FamilyDriver1 precedes FamilySender because 'D' (68) is below 'S' (83) at the seventh
    ''' character. FamilyDriver1 and familyDriver2 differ in the case of their first letter, so they
    ''' are written far apart: the first among the uppercase F names, the second among the lowercase
    ''' names after VaznKala.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FamilyDriver1() As String
        Get
            Return Me.FamilyDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.FamilyDriver1Field, value) <> true) Then
                Me.FamilyDriver1Field = value
                Me.RaisePropertyChanged("FamilyDriver1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FamilySender() As String
        Get
            Return Me.FamilySenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.FamilySenderField, value) <> true) Then
                Me.FamilySenderField = value
                Me.RaisePropertyChanged("FamilySender")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeAddress() As String
        Get
            Return Me.GirandeAddressField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeAddressField, value) <> true) Then
                Me.GirandeAddressField = value
                Me.RaisePropertyChanged("GirandeAddress")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeBarnameID() As String
        Get
            Return Me.GirandeBarnameIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeBarnameIDField, value) <> true) Then
                Me.GirandeBarnameIDField = value
                Me.RaisePropertyChanged("GirandeBarnameID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' GirandeCityCode precedes GirandeCityName because 'C' (67) is below 'N' (78) at the twelfth
    ''' character. The city code and the city name are stored and sent separately, and no lookup
    ''' here ties one to the other.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeCityCode() As String
        Get
            Return Me.GirandeCityCodeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeCityCodeField, value) <> true) Then
                Me.GirandeCityCodeField = value
                Me.RaisePropertyChanged("GirandeCityCode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeCityName() As String
        Get
            Return Me.GirandeCityNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeCityNameField, value) <> true) Then
                Me.GirandeCityNameField = value
                Me.RaisePropertyChanged("GirandeCityName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeFamily() As String
        Get
            Return Me.GirandeFamilyField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeFamilyField, value) <> true) Then
                Me.GirandeFamilyField = value
                Me.RaisePropertyChanged("GirandeFamily")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' GirandeID precedes GirandeKalaID because at the eighth character 'I' (73) is below 'K' (75).
    ''' Both are text, so a numeric-looking value is sent exactly as typed.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeID() As String
        Get
            Return Me.GirandeIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeIDField, value) <> true) Then
                Me.GirandeIDField = value
                Me.RaisePropertyChanged("GirandeID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeKalaID() As String
        Get
            Return Me.GirandeKalaIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeKalaIDField, value) <> true) Then
                Me.GirandeKalaIDField = value
                Me.RaisePropertyChanged("GirandeKalaID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeMobile() As String
        Get
            Return Me.GirandeMobileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeMobileField, value) <> true) Then
                Me.GirandeMobileField = value
                Me.RaisePropertyChanged("GirandeMobile")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeName() As String
        Get
            Return Me.GirandeNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeNameField, value) <> true) Then
                Me.GirandeNameField = value
                Me.RaisePropertyChanged("GirandeName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GirandeTel() As String
        Get
            Return Me.GirandeTelField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GirandeTelField, value) <> true) Then
                Me.GirandeTelField = value
                Me.RaisePropertyChanged("GirandeTel")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' GomrokCode follows every Girande member because its second character 'o' (111) ranks above
    ''' 'i' (105).
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property GomrokCode() As String
        Get
            Return Me.GomrokCodeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.GomrokCodeField, value) <> true) Then
                Me.GomrokCodeField = value
                Me.RaisePropertyChanged("GomrokCode")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' HooshmanDriver1 and HooshmandDriver2 are spelled differently, and the contract depends on
    ''' each exact spelling, so neither may be harmonised. At the ninth character 'D' (68) ranks
    ''' below 'd' (100), which puts HooshmanDriver1 first.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property HooshmanDriver1() As String
        Get
            Return Me.HooshmanDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.HooshmanDriver1Field, value) <> true) Then
                Me.HooshmanDriver1Field = value
                Me.RaisePropertyChanged("HooshmanDriver1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property HooshmandDriver2() As String
        Get
            Return Me.HooshmandDriver2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.HooshmandDriver2Field, value) <> true) Then
                Me.HooshmandDriver2Field = value
                Me.RaisePropertyChanged("HooshmandDriver2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' At the third character 'V' (86) ranks below 'p' (112), so IsVaznNahayi is written before
    ''' IspasAzResid. A case-insensitive sort would put them the other way round.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IsVaznNahayi() As String
        Get
            Return Me.IsVaznNahayiField
        End Get
        Set
            If (Object.ReferenceEquals(Me.IsVaznNahayiField, value) <> true) Then
                Me.IsVaznNahayiField = value
                Me.RaisePropertyChanged("IsVaznNahayi")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property IspasAzResid() As String
        Get
            Return Me.IspasAzResidField
        End Get
        Set
            If (Object.ReferenceEquals(Me.IspasAzResidField, value) <> true) Then
                Me.IspasAzResidField = value
                Me.RaisePropertyChanged("IspasAzResid")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' KalaBarnamehID precedes KalaID because 'B' (66) is below 'I' (73) at the fifth character.
    ''' KerayePaye follows both because its second character 'e' outranks 'a'.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property KalaBarnamehID() As String
        Get
            Return Me.KalaBarnamehIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.KalaBarnamehIDField, value) <> true) Then
                Me.KalaBarnamehIDField = value
                Me.RaisePropertyChanged("KalaBarnamehID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property KalaID() As String
        Get
            Return Me.KalaIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.KalaIDField, value) <> true) Then
                Me.KalaIDField = value
                Me.RaisePropertyChanged("KalaID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' No relation between this charge and the other charge fields is computed or checked here.
    ''' Each one is sent exactly as it was set.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property KerayePaye() As String
        Get
            Return Me.KerayePayeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.KerayePayeField, value) <> true) Then
                Me.KerayePayeField = value
                Me.RaisePropertyChanged("KerayePaye")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' MobileDriver1 precedes MobileSender at the seventh character ('D' before 'S'). mobileDriver2
    ''' starts with a lowercase letter, so it is written much later, among the names after VaznKala.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MobileDriver1() As String
        Get
            Return Me.MobileDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.MobileDriver1Field, value) <> true) Then
                Me.MobileDriver1Field = value
                Me.RaisePropertyChanged("MobileDriver1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MobileSender() As String
        Get
            Return Me.MobileSenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MobileSenderField, value) <> true) Then
                Me.MobileSenderField = value
                Me.RaisePropertyChanged("MobileSender")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Case inside names decides the N group. NameBimeGar, NameDriver1 and NameMarbootBe come
    ''' before NameasliKala, Namekalafarei and NamesahebSefaresh because 'B', 'D' and 'M' (66, 68,
    ''' 77) rank below 'a', 'k' and 's' (97, 107, 115) at the fifth character. NmaeBasteBandi comes
    ''' last because 'm' follows 'a' at the second.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property NameBimeGar() As String
        Get
            Return Me.NameBimeGarField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NameBimeGarField, value) <> true) Then
                Me.NameBimeGarField = value
                Me.RaisePropertyChanged("NameBimeGar")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property NameDriver1() As String
        Get
            Return Me.NameDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.NameDriver1Field, value) <> true) Then
                Me.NameDriver1Field = value
                Me.RaisePropertyChanged("NameDriver1")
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
                Me.RaisePropertyChanged("NameMarbootBe")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property NameasliKala() As String
        Get
            Return Me.NameasliKalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NameasliKalaField, value) <> true) Then
                Me.NameasliKalaField = value
                Me.RaisePropertyChanged("NameasliKala")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Namekalafarei() As String
        Get
            Return Me.NamekalafareiField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NamekalafareiField, value) <> true) Then
                Me.NamekalafareiField = value
                Me.RaisePropertyChanged("Namekalafarei")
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
                Me.RaisePropertyChanged("NamesahebSefaresh")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The element name on the wire is this exact spelling. Renaming the property breaks the match
    ''' with the service, and the value then arrives as Nothing.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property NmaeBasteBandi() As String
        Get
            Return Me.NmaeBasteBandiField
        End Get
        Set
            If (Object.ReferenceEquals(Me.NmaeBasteBandiField, value) <> true) Then
                Me.NmaeBasteBandiField = value
                Me.RaisePropertyChanged("NmaeBasteBandi")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' OstanCodeGirande precedes OstanNameGirande because 'C' is below 'N' at the sixth character.
    ''' As with the city pair, code and name are independent strings.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OstanCodeGirande() As String
        Get
            Return Me.OstanCodeGirandeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.OstanCodeGirandeField, value) <> true) Then
                Me.OstanCodeGirandeField = value
                Me.RaisePropertyChanged("OstanCodeGirande")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OstanNameGirande() As String
        Get
            Return Me.OstanNameGirandeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.OstanNameGirandeField, value) <> true) Then
                Me.OstanNameGirandeField = value
                Me.RaisePropertyChanged("OstanNameGirande")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Pishkeraye is the only name starting with an uppercase P, so it is written after
    ''' OstanNameGirande and before RadifBarbariKala.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Pishkeraye() As String
        Get
            Return Me.PishkerayeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PishkerayeField, value) <> true) Then
                Me.PishkerayeField = value
                Me.RaisePropertyChanged("Pishkeraye")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' RadifBarbariKala precedes RadifSefareshKala because 'B' (66) is below 'S' (83) at the sixth
    ''' character.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RadifBarbariKala() As String
        Get
            Return Me.RadifBarbariKalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RadifBarbariKalaField, value) <> true) Then
                Me.RadifBarbariKalaField = value
                Me.RaisePropertyChanged("RadifBarbariKala")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RadifSefareshKala() As String
        Get
            Return Me.RadifSefareshKalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RadifSefareshKalaField, value) <> true) Then
                Me.RadifSefareshKalaField = value
                Me.RaisePropertyChanged("RadifSefareshKala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Free text like the other time fields. This class does not enforce a format.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Saat() As String
        Get
            Return Me.SaatField
        End Get
        Set
            ' Equal string literals in one assembly are the same interned instance. Setting Saat =
            ' "x" twice therefore raises PropertyChanged only the first time, while a String.Copy
            ' of the same text counts as a change.
            If (Object.ReferenceEquals(Me.SaatField, value) <> true) Then
                Me.SaatField = value
                Me.RaisePropertyChanged("Saat")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Saat, SahebOnlineName and SazmanCodeSherkat are ordered at the third character ('a', 'h',
    ''' 'z'). All three come before the Sender names because 'a' precedes 'e' at the second.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SahebOnlineName() As String
        Get
            Return Me.SahebOnlineNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SahebOnlineNameField, value) <> true) Then
                Me.SahebOnlineNameField = value
                Me.RaisePropertyChanged("SahebOnlineName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SazmanCodeSherkat() As String
        Get
            Return Me.SazmanCodeSherkatField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SazmanCodeSherkatField, value) <> true) Then
                Me.SazmanCodeSherkatField = value
                Me.RaisePropertyChanged("SazmanCodeSherkat")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' SenderAddress, SenderCodePosti and the SenderOstan pair are ordered at the seventh character
    ''' (A 65, C 67, O 79). SenderOstanCode precedes SenderOstanname because 'C' (67) is below 'n'
    ''' (110) at the twelfth. Sendercodemelli follows all of them because its seventh character is
    ''' lowercase 'c' (99).
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SenderAddress() As String
        Get
            Return Me.SenderAddressField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SenderAddressField, value) <> true) Then
                Me.SenderAddressField = value
                Me.RaisePropertyChanged("SenderAddress")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SenderCodePosti() As String
        Get
            ' The class is marked DebuggerStepThrough, so stepping into this getter from calling
            ' code does not stop inside it. Inspect the value from the caller, for example with a
            ' watch.
            Return Me.SenderCodePostiField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SenderCodePostiField, value) <> true) Then
                Me.SenderCodePostiField = value
                Me.RaisePropertyChanged("SenderCodePosti")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SenderOstanCode() As String
        Get
            Return Me.SenderOstanCodeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SenderOstanCodeField, value) <> true) Then
                Me.SenderOstanCodeField = value
                Me.RaisePropertyChanged("SenderOstanCode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SenderOstanname() As String
        Get
            Return Me.SenderOstannameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SenderOstannameField, value) <> true) Then
                Me.SenderOstannameField = value
                Me.RaisePropertyChanged("SenderOstanname")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Sendercodemelli() As String
        Get
            Return Me.SendercodemelliField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SendercodemelliField, value) <> true) Then
                Me.SendercodemelliField = value
                Me.RaisePropertyChanged("Sendercodemelli")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' SerialBarname follows the Sender names because 'r' (114) ranks above 'n' (110) at the third
    ''' character. It precedes ShGavahinameDriver1 because 'e' ranks below 'h' at the second.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SerialBarname() As String
        Get
            Return Me.SerialBarnameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SerialBarnameField, value) <> true) Then
                Me.SerialBarnameField = value
                Me.RaisePropertyChanged("SerialBarname")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' ShGavahinameDriver1 precedes SherkatName because 'G' (71) is below 'e' (101) at the third
    ''' character. It and shgavahinameDriver2 differ in the case of two letters, so they are two
    ''' separate elements written far apart.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ShGavahinameDriver1() As String
        Get
            Return Me.ShGavahinameDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.ShGavahinameDriver1Field, value) <> true) Then
                Me.ShGavahinameDriver1Field = value
                Me.RaisePropertyChanged("ShGavahinameDriver1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SherkatName() As String
        Get
            Return Me.SherkatNameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SherkatNameField, value) <> true) Then
                Me.SherkatNameField = value
                Me.RaisePropertyChanged("SherkatName")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property SherkatVasile() As String
        Get
            Return Me.SherkatVasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.SherkatVasileField, value) <> true) Then
                Me.SherkatVasileField = value
                Me.RaisePropertyChanged("SherkatVasile")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' ShomareBarname precedes ShomareBaskoolKala ('r' before 's'), ShomareHavaleKarkhane precedes
    ''' ShomareHavalePooyesh ('K' before 'P'), and ShomareSefaresh precedes ShomareShabaDriver1 ('e'
    ''' before 'h'). Adding a new Shomare member places it by these same character codes, not by
    ''' where it is declared.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ShomareBarname() As String
        Get
            Return Me.ShomareBarnameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ShomareBarnameField, value) <> true) Then
                Me.ShomareBarnameField = value
                Me.RaisePropertyChanged("ShomareBarname")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ShomareBaskoolKala() As String
        Get
            Return Me.ShomareBaskoolKalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ShomareBaskoolKalaField, value) <> true) Then
                Me.ShomareBaskoolKalaField = value
                Me.RaisePropertyChanged("ShomareBaskoolKala")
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
                Me.RaisePropertyChanged("ShomareDastoorPooyesh")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ShomareGharardadBime() As String
        Get
            Return Me.ShomareGharardadBimeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ShomareGharardadBimeField, value) <> true) Then
                Me.ShomareGharardadBimeField = value
                Me.RaisePropertyChanged("ShomareGharardadBime")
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
                Me.RaisePropertyChanged("ShomareHavaleKarkhane")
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
                Me.RaisePropertyChanged("ShomareHavalePooyesh")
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
                Me.RaisePropertyChanged("ShomareSefaresh")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ShomareShabaDriver1() As String
        Get
            Return Me.ShomareShabaDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.ShomareShabaDriver1Field, value) <> true) Then
                Me.ShomareShabaDriver1Field = value
                Me.RaisePropertyChanged("ShomareShabaDriver1")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' TelSender, TimeInsert and TozihatKala are ordered at the second character: 'e' (101), 'i'
    ''' (105), 'o' (111).
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TelSender() As String
        Get
            Return Me.TelSenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TelSenderField, value) <> true) Then
                Me.TelSenderField = value
                Me.RaisePropertyChanged("TelSender")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TimeInsert() As String
        Get
            Return Me.TimeInsertField
        End Get
        Set
            If (Object.ReferenceEquals(Me.TimeInsertField, value) <> true) Then
                Me.TimeInsertField = value
                Me.RaisePropertyChanged("TimeInsert")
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
                Me.RaisePropertyChanged("TozihatKala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Vazn2kala precedes VaznKala because at the fifth character the digit '2' (50) ranks below
    ''' 'K' (75). Digits sort before every letter in ordinal order.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Vazn2kala() As String
        Get
            Return Me.Vazn2kalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.Vazn2kalaField, value) <> true) Then
                Me.Vazn2kalaField = value
                Me.RaisePropertyChanged("Vazn2kala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Weights, charges, codes and counts are all held as text. This class does no parsing, range
    ''' checking or format checking, so any string, including an empty one, is stored and sent
    ''' unchanged.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property VaznKala() As String
        Get
            Return Me.VaznKalaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.VaznKalaField, value) <> true) Then
                Me.VaznKalaField = value
                Me.RaisePropertyChanged("VaznKala")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Ordinal ordering places all names that start with a lowercase letter after every name that
    ''' starts with an uppercase one. That is why this member comes after VaznKala on the wire.
    ''' Changing the case of a name moves its element and renames it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property barnamehID() As String
        Get
            Return Me.barnamehIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.barnamehIDField, value) <> true) Then
                Me.barnamehIDField = value
                Me.RaisePropertyChanged("barnamehID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' citySender precedes citypelakVasile because 'S' (83) is below 'p' (112) at the fifth
    ''' character. codeCitySender and codeCitypelakVasile follow the same rule at their ninth, and
    ''' all code names come after the city names because 'i' precedes 'o'.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property citySender() As String
        Get
            Return Me.citySenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.citySenderField, value) <> true) Then
                Me.citySenderField = value
                Me.RaisePropertyChanged("citySender")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property citypelakVasile() As String
        Get
            Return Me.citypelakVasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.citypelakVasileField, value) <> true) Then
                Me.citypelakVasileField = value
                Me.RaisePropertyChanged("citypelakVasile")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codeCitySender() As String
        Get
            Return Me.codeCitySenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.codeCitySenderField, value) <> true) Then
                Me.codeCitySenderField = value
                Me.RaisePropertyChanged("codeCitySender")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codeCitypelakVasile() As String
        Get
            Return Me.codeCitypelakVasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.codeCitypelakVasileField, value) <> true) Then
                Me.codeCitypelakVasileField = value
                Me.RaisePropertyChanged("codeCitypelakVasile")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' codeEghtesadiSherkat precedes codeanbarSender because at the fifth character 'E' (69) ranks
    ''' below 'a' (97), even though the uppercase-first names ended at VaznKala. Case still matters
    ''' in the middle of a name.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codeEghtesadiSherkat() As String
        Get
            Return Me.codeEghtesadiSherkatField
        End Get
        Set
            If (Object.ReferenceEquals(Me.codeEghtesadiSherkatField, value) <> true) Then
                Me.codeEghtesadiSherkatField = value
                Me.RaisePropertyChanged("codeEghtesadiSherkat")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codeanbarSender() As String
        Get
            Return Me.codeanbarSenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.codeanbarSenderField, value) <> true) Then
                Me.codeanbarSenderField = value
                Me.RaisePropertyChanged("codeanbarSender")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' codebargir follows codeanbarSender because 'b' comes after 'a' at the fifth character. It
    ''' precedes the codemahal and codemelli names because 'b' precedes 'm'.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codebargir() As String
        Get
            Return Me.codebargirField
        End Get
        Set
            If (Object.ReferenceEquals(Me.codebargirField, value) <> true) Then
                Me.codebargirField = value
                Me.RaisePropertyChanged("codebargir")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codemahalgavahinameDriver1() As String
        Get
            Return Me.codemahalgavahinameDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.codemahalgavahinameDriver1Field, value) <> true) Then
                Me.codemahalgavahinameDriver1Field = value
                Me.RaisePropertyChanged("codemahalgavahinameDriver1")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This name's casing differs from codemahalgavahinameDriver1. Element names are
    ''' case-sensitive, so both must stay exactly as written.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codemahalgavahinamedriver2() As String
        Get
            Return Me.codemahalgavahinamedriver2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.codemahalgavahinamedriver2Field, value) <> true) Then
                Me.codemahalgavahinamedriver2Field = value
                Me.RaisePropertyChanged("codemahalgavahinamedriver2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' codemelliDriver1 precedes codemellidriver2 because 'D' (68) is below 'd' (100) at the tenth
    ''' character. Both follow the codemahal pair because 'a' precedes 'e' at the sixth.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codemelliDriver1() As String
        Get
            Return Me.codemelliDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.codemelliDriver1Field, value) <> true) Then
                Me.codemelliDriver1Field = value
                Me.RaisePropertyChanged("codemelliDriver1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codemellidriver2() As String
        Get
            Return Me.codemellidriver2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.codemellidriver2Field, value) <> true) Then
                Me.codemellidriver2Field = value
                Me.RaisePropertyChanged("codemellidriver2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' codevasile closes the code group because its fifth character 'v' outranks the 'E', 'a', 'b'
    ''' and 'm' of the other code names.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property codevasile() As String
        Get
            Return Me.codevasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.codevasileField, value) <> true) Then
                Me.codevasileField = value
                Me.RaisePropertyChanged("codevasile")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' familyDriver2 follows every code name because 'f' ranks above 'c'. It is matched
    ''' case-sensitively, so an incoming FamilyDriver2 element would not reach it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property familyDriver2() As String
        Get
            Return Me.familyDriver2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.familyDriver2Field, value) <> true) Then
                Me.familyDriver2Field = value
                Me.RaisePropertyChanged("familyDriver2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' hooshmanVasile and HooshmanDriver1 share a prefix apart from the case of the first letter,
    ''' and are still written in different halves of the element list.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property hooshmanVasile() As String
        Get
            Return Me.hooshmanVasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.hooshmanVasileField, value) <> true) Then
                Me.hooshmanVasileField = value
                Me.RaisePropertyChanged("hooshmanVasile")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' kolkeraye precedes the kootaj pair because 'l' (108) is below 'o' (111) at the second
    ''' character.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property kolkeraye() As String
        Get
            Return Me.kolkerayeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.kolkerayeField, value) <> true) Then
                Me.kolkerayeField = value
                Me.RaisePropertyChanged("kolkeraye")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' kootajDate precedes kootajNo because 'D' is below 'N' at the seventh character. The date and
    ''' the number are sent as separate, unvalidated strings.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property kootajDate() As String
        Get
            Return Me.kootajDateField
        End Get
        Set
            If (Object.ReferenceEquals(Me.kootajDateField, value) <> true) Then
                Me.kootajDateField = value
                Me.RaisePropertyChanged("kootajDate")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property kootajNo() As String
        Get
            Return Me.kootajNoField
        End Get
        Set
            If (Object.ReferenceEquals(Me.kootajNoField, value) <> true) Then
                Me.kootajNoField = value
                Me.RaisePropertyChanged("kootajNo")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' mahalgavahinameDriver1 and mahalgavahinameDriver2 differ only in their final digit, '1' (49)
    ''' before '2' (50). mobileDriver2 follows both because 'o' outranks 'a' at the second
    ''' character.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property mahalgavahinameDriver1() As String
        Get
            Return Me.mahalgavahinameDriver1Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.mahalgavahinameDriver1Field, value) <> true) Then
                Me.mahalgavahinameDriver1Field = value
                Me.RaisePropertyChanged("mahalgavahinameDriver1")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property mahalgavahinameDriver2() As String
        Get
            Return Me.mahalgavahinameDriver2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.mahalgavahinameDriver2Field, value) <> true) Then
                Me.mahalgavahinameDriver2Field = value
                Me.RaisePropertyChanged("mahalgavahinameDriver2")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property mobileDriver2() As String
        Get
            Return Me.mobileDriver2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.mobileDriver2Field, value) <> true) Then
                Me.mobileDriver2Field = value
                Me.RaisePropertyChanged("mobileDriver2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' nameBargir, nameSender and nameVasile precede namedriver2 because uppercase 'B', 'S' and 'V'
    ''' rank below lowercase 'd' at the fifth character.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property nameBargir() As String
        Get
            Return Me.nameBargirField
        End Get
        Set
            If (Object.ReferenceEquals(Me.nameBargirField, value) <> true) Then
                Me.nameBargirField = value
                Me.RaisePropertyChanged("nameBargir")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property nameSender() As String
        Get
            Return Me.nameSenderField
        End Get
        Set
            If (Object.ReferenceEquals(Me.nameSenderField, value) <> true) Then
                Me.nameSenderField = value
                Me.RaisePropertyChanged("nameSender")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property nameVasile() As String
        Get
            Return Me.nameVasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.nameVasileField, value) <> true) Then
                Me.nameVasileField = value
                Me.RaisePropertyChanged("nameVasile")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property namedriver2() As String
        Get
            Return Me.namedriver2Field
        End Get
        Set
            If (Object.ReferenceEquals(Me.namedriver2Field, value) <> true) Then
                Me.namedriver2Field = value
                Me.RaisePropertyChanged("namedriver2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' pelakVasile comes before serialVasile ('p' before 's'), and serialVasile precedes
    ''' shgavahinameDriver2 because 'e' is below 'h' at the second character.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property pelakVasile() As String
        Get
            Return Me.pelakVasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.pelakVasileField, value) <> true) Then
                Me.pelakVasileField = value
                Me.RaisePropertyChanged("pelakVasile")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property serialVasile() As String
        Get
            Return Me.serialVasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.serialVasileField, value) <> true) Then
                Me.serialVasileField = value
                Me.RaisePropertyChanged("serialVasile")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property shgavahinameDriver2() As String
        Get
            Return Me.shgavahinameDriver2Field
        End Get
        Set
            ' If a PropertyChanged handler assigns shgavahinameDriver2 the value it has just read,
            ' the reference test finds the same object and returns without raising again. This
            ' stops such a handler from looping.
            If (Object.ReferenceEquals(Me.shgavahinameDriver2Field, value) <> true) Then
                Me.shgavahinameDriver2Field = value
                Me.RaisePropertyChanged("shgavahinameDriver2")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Stored and sent as text with no date validation.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property tarikhsodoor() As String
        Get
            ' tarikhsodoor precedes tedadBaste because 'a' (97) ranks below 'e' (101) at the
            ' second character. The text returned is the text stored, with no conversion.
            Return Me.tarikhsodoorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.tarikhsodoorField, value) <> true) Then
                Me.tarikhsodoorField = value
                Me.RaisePropertyChanged("tarikhsodoor")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' A count held as text. Nothing here guarantees that it is numeric or non-negative.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property tedadBaste() As String
        Get
            ' A caller that needs a number must parse this itself and handle failure.
            ' Integer.TryParse, for example, returns False for an empty string or for text such as
            ' "2a", and both can reach this getter unchanged.
            Return Me.tedadBasteField
        End Get
        Set
            If (Object.ReferenceEquals(Me.tedadBasteField, value) <> true) Then
                Me.tedadBasteField = value
                Me.RaisePropertyChanged("tedadBaste")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The last member in ordinal order. A new lowercase name that sorts after this one would be
    ''' written after it.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property vinvasile() As String
        Get
            ' An incoming message that ends early, for example right after tedadBaste, leaves
            ' vinvasile and any other absent members as Nothing. The members that did arrive are
            ' still filled.
            Return Me.vinvasileField
        End Get
        Set
            If (Object.ReferenceEquals(Me.vinvasileField, value) <> true) Then
                Me.vinvasileField = value
                ' A handler that assigns a different property of this record inside
                ' PropertyChanged raises a nested event before this setter returns. Listeners can
                ' therefore receive notifications in a different order from the outer assignments.
                Me.RaisePropertyChanged("vinvasile")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This is the only change notification. Changes to ExtensionData, and to the contents of the
    ''' BarIMG array, do not raise it.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Every setter calls this after it has stored the new value, so handlers read the updated
    ''' property. Handlers run synchronously on the setter's thread. If a handler throws, the
    ''' exception leaves the setter, but the new value has already been kept.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached. This holds during deserialization
        ' too, because the serializer fills a new instance before any listener can subscribe.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
