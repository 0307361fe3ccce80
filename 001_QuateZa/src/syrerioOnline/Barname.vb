Namespace syrerioOnline
    
    ''' <summary>
    ''' Data contract for one consignment note sent to and received from the registry service. Every
    ''' member is a plain field behind a property. The class validates nothing, so empty, Nothing,
    ''' zero or negative values go to the wire exactly as set. DebuggerStepThrough makes the
    ''' debugger step over these accessors instead of into them.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Barname", [Namespace]:="http://schemas.datacontract.org/2004/07/"),  _
     System.SerializableAttribute()>  _
    Public Class Barname
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from field-based serialization. Unknown members kept from a data contract read
        ''' therefore survive only a data contract round trip, not a binary one.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a field-based deserializer accept a stream that lacks this field
        ''' instead of failing. The field then keeps its default, which is Nothing for strings.
        ''' Field-based formats match on the field name and data contracts match on the property
        ''' name, so renaming either side breaks a different format. This applies to every field
        ''' below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AddressSendField As String
        
        ''' <summary>
        ''' No DataMember in this class sets IsRequired, so a data contract read that lacks an
        ''' element leaves the matching field at its default instead of failing. For this field that
        ''' default is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AdressSherkatField As String
        
        ''' <summary>
        ''' Inside this class each field is written only by its own setter or by a serializer. The
        ''' check in that setter is therefore the one place that decides whether listeners hear of a
        ''' change.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityFariField As String
        
        ''' <summary>
        ''' The Driver1 and Driver2 fields form parallel sets with no link between them. Filling one
        ''' set never copies into, clears or checks the other.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityGavahinameDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityGavahinameDriver2Field As String
        
        ''' <summary>
        ''' The value is held as text, so spaces, leading zeros and mixed characters pass through
        ''' unchanged. Nothing in this class trims, parses or converts it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityPelakVasileField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CitySendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeAnbarSendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeBargirField As String
        
        ''' <summary>
        ''' Codes are plain strings like the rest. A code such as "0021" keeps its leading zeros on
        ''' the wire, where a numeric type would reduce it to 21.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeCityGavahinameDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeCityGavahinameDriver2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeCityPelakVasileField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeCitySendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeGomrokField As String
        
        ''' <summary>
        ''' Each identifier field holds a single string. No length or digit check exists in this
        ''' class, so a short or malformed value is stored and sent as given.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeMelliDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeMelliDriver2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeMelliSendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodePostiSendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeRahgiriBarnamehField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeRahgiriBimeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CodeVasileField As String
        
        ''' <summary>
        ''' Booleans default to False. After deserialization, a member that was absent cannot be
        ''' told apart from an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EbtalSystemMalekField As Boolean
        
        ''' <summary>
        ''' Field-based formats match the lowercase s after "System" exactly. Capitalising it would
        ''' leave the value unread from streams written with the current spelling.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EbtalSystemsherkatField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FamilyDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FamilyDriver2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FamilySendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HooshmandDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HooshmandDriver2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HooshmandVasileField As String
        
        ''' <summary>
        ''' Like every Boolean here, this field holds False until set. Assigning an explicit False
        ''' to a new instance leaves it unchanged and raises no notification.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KerayePasAzResidField As Boolean
        
        ''' <summary>
        ''' Long fields default to 0. As with the Booleans, a missing member reads as 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KerayePayeField As Long
        
        ''' <summary>
        ''' A Long covers roughly plus or minus 9.2 quintillion, so amounts of any realistic size
        ''' fit. No arithmetic is done on these fields here, so none can overflow inside this class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KolKerayeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KootajNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KootajTarikhField As String
        
        ''' <summary>
        ''' Phone numbers are kept as text, so a leading 0 or a plus sign survives exactly as
        ''' entered.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileDriver2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileSendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameBargirField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameBimeGarField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameDriver2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameSendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameVasileKarkhaneField As String
        
        ''' <summary>
        ''' OstanSendCode and OstanSendName sit in separate fields with no lookup between them. A
        ''' code and a name that disagree are both stored and sent as set.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OstanSendCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OstanSendNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PelakVasileField As String
        
        ''' <summary>
        ''' EmitDefaultValue is left at True on every member, so this field's default 0 is still
        ''' written to the wire as 0. A receiver cannot tell an amount that was never set from a
        ''' deliberate zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PishKerayeField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SazmanCodeSherkatField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerialBarnamehField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SerialVasileField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShGavahinameDriver1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShGavahinameDriver2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SherkatNameField As String
        
        ''' <summary>
        ''' This Boolean sits among string neighbours. Serializers place members by name, not by
        ''' type, so its position on the wire depends only on the property name.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SherkatVasileField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareBarnamehField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareGharardadBimegarField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ShomareShabaDriver1Field As String
        
        ''' <summary>
        ''' Date-like values are strings, so no time zone or calendar conversion happens when the
        ''' object is written or read.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TarikhSodoorField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TelSendField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TozihBarnamehField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VinVasileField As String
        
        ''' <summary>
        ''' Field-based formats match this lowercase-initial field name exactly, in step with the
        ''' data contract name the property supplies.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private codeEghtesadiSherkatField As String
        
        ''' <summary>
        ''' This is the last field declared, and its property is the last member on the wire. Like
        ''' the other strings, it is Nothing until assigned.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private saatField As String
        
        ''' <summary>
        ''' Holds members in incoming data that this contract does not define, so writing the object
        ''' back out sends them again. Browsable(False) keeps it out of property grids and
        ''' designers.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(False),  _
         Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' This stays Nothing until a data contract read stores unmatched members here or a
                ' caller assigns an object. An instance built in code therefore sends no extra
                ' elements.
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike the data members, this setter raises no PropertyChanged.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The data member takes its wire name from the property, so renaming the property renames
        ''' the element the service sees. DataContractSerializer fills the object through this
        ''' setter, which runs the change check and the notification below. A freshly created object
        ''' has no handlers yet, so nothing is notified during a read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AddressSend() As String
            Get
                ' The getter hands back the stored reference as is. A caller that reads before any
                ' assignment, or after a read that lacked the element, gets Nothing and must
                ' handle it.
                Return Me.AddressSendField
            End Get
            Set
                ' Strings are compared by reference, not by text. Two distinct instances holding
                ' the same text count as a change, for example "AB" and "A" & x where x is "B". In
                ' that case the field is replaced and the event fires. Only the same instance, or
                ' Nothing over Nothing, is skipped. Every string setter in this class works this
                ' way.
                If (Object.ReferenceEquals(Me.AddressSendField, value) <> True) Then
                    ' The field is assigned before the event is raised, so handlers that read the
                    ' property see the new value.
                    Me.AddressSendField = value
                    ' The name passed must equal the property name exactly. Listeners such as data
                    ' bindings match on this string, so a renamed property needs its string
                    ' renamed too.
                    Me.RaisePropertyChanged("AddressSend")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' No DataMember here sets Order, so elements go out sorted by name using ordinal
        ''' comparison. AdressSherkat follows AddressSend because "Add" sorts before "Adr".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AdressSherkat() As String
            Get
                ' This returns whatever reference the setter or the deserializer last stored,
                ' including Nothing or an empty string.
                Return Me.AdressSherkatField
            End Get
            Set
                ' Nothing and the empty string are different references. Changing one to the other
                ' therefore counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.AdressSherkatField, value) <> True) Then
                    Me.AdressSherkatField = value
                    Me.RaisePropertyChanged("AdressSherkat")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' By the same name ordering, CityFari comes after AdressSherkat and before the
        ''' CityGavahiname members, because "F" sorts before "G".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CityFari() As String
            Get
                ' Reads never raise notifications. Only a setter that passes its check does.
                Return Me.CityFariField
            End Get
            Set
                ' Example: with CityFari holding Nothing, assigning a string stores it and raises
                ' "CityFari". Assigning that same instance again changes nothing and notifies no
                ' one.
                If (Object.ReferenceEquals(Me.CityFariField, value) <> True) Then
                    Me.CityFariField = value
                    Me.RaisePropertyChanged("CityFari")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The Driver1 and Driver2 properties mirror each other with no shared logic. A change to
        ''' one raises only its own name and leaves the other untouched.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CityGavahinameDriver1() As String
            Get
                Return Me.CityGavahinameDriver1Field
            End Get
            Set
                ' Assigning Nothing over a stored value counts as a change. Clearing
                ' CityGavahinameDriver1 therefore notifies listeners, and the getter then returns
                ' Nothing.
                If (Object.ReferenceEquals(Me.CityGavahinameDriver1Field, value) <> True) Then
                    Me.CityGavahinameDriver1Field = value
                    Me.RaisePropertyChanged("CityGavahinameDriver1")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue keeps its default of True, so a Nothing value is still written, as an
        ''' element marked nil, rather than left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CityGavahinameDriver2() As String
            Get
                Return Me.CityGavahinameDriver2Field
            End Get
            Set
                ' Example: CityGavahinameDriver2 holds "A" and a caller assigns a freshly built
                ' string that also reads "A". The references differ, so the field is replaced and
                ' one notification is raised.
                If (Object.ReferenceEquals(Me.CityGavahinameDriver2Field, value) <> True) Then
                    Me.CityGavahinameDriver2Field = value
                    Me.RaisePropertyChanged("CityGavahinameDriver2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CityPelakVasile() As String
            Get
                Return Me.CityPelakVasileField
            End Get
            Set
                ' The check looks only at references, so any value gets through, including
                ' whitespace-only text. The field simply takes what it is given.
                If (Object.ReferenceEquals(Me.CityPelakVasileField, value) <> True) Then
                    Me.CityPelakVasileField = value
                    Me.RaisePropertyChanged("CityPelakVasile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CitySend follows CityPelakVasile in the serialized order because "P" sorts before "S".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CitySend() As String
            Get
                Return Me.CitySendField
            End Get
            Set
                ' Only a different reference gets past this check. Once past, the field is
                ' overwritten and exactly one notification follows, with no batching across
                ' several assignments.
                If (Object.ReferenceEquals(Me.CitySendField, value) <> True) Then
                    Me.CitySendField = value
                    Me.RaisePropertyChanged("CitySend")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CodeAnbarSend is the first of the Code members on the wire and comes after all City
        ''' members, because "Ci" sorts before "Co".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeAnbarSend() As String
            Get
                Return Me.CodeAnbarSendField
            End Get
            Set
                ' The field keeps the exact reference passed in. String is immutable, so the
                ' caller's later use of that reference cannot change the stored value.
                If (Object.ReferenceEquals(Me.CodeAnbarSendField, value) <> True) Then
                    Me.CodeAnbarSendField = value
                    Me.RaisePropertyChanged("CodeAnbarSend")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeBargir() As String
            Get
                Return Me.CodeBargirField
            End Get
            Set
                ' Example: assigning "7" and then "7" again from two separately built strings
                ' raises "CodeBargir" twice. Assigning the same variable twice raises it once.
                If (Object.ReferenceEquals(Me.CodeBargirField, value) <> True) Then
                    Me.CodeBargirField = value
                    Me.RaisePropertyChanged("CodeBargir")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CodeBargir sorts before the CodeCity members because "B" precedes "C", so they follow it
        ''' on the wire in the order declared here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeCityGavahinameDriver1() As String
            Get
                Return Me.CodeCityGavahinameDriver1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeCityGavahinameDriver1Field, value) <> True) Then
                    Me.CodeCityGavahinameDriver1Field = value
                    Me.RaisePropertyChanged("CodeCityGavahinameDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeCityGavahinameDriver2() As String
            Get
                Return Me.CodeCityGavahinameDriver2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeCityGavahinameDriver2Field, value) <> True) Then
                    Me.CodeCityGavahinameDriver2Field = value
                    Me.RaisePropertyChanged("CodeCityGavahinameDriver2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeCityPelakVasile() As String
            Get
                Return Me.CodeCityPelakVasileField
            End Get
            Set
                ' CityPelakVasile and CodeCityPelakVasile are stored independently. Setting one
                ' neither fills nor checks the other, so a mismatched pair is sent exactly as set.
                If (Object.ReferenceEquals(Me.CodeCityPelakVasileField, value) <> True) Then
                    Me.CodeCityPelakVasileField = value
                    Me.RaisePropertyChanged("CodeCityPelakVasile")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeCitySend() As String
            Get
                Return Me.CodeCitySendField
            End Get
            Set
                ' A handler that writes CodeCitySend back during its own notification re-enters
                ' this setter. The recursion ends once the handler writes the instance already
                ' stored.
                If (Object.ReferenceEquals(Me.CodeCitySendField, value) <> True) Then
                    Me.CodeCitySendField = value
                    Me.RaisePropertyChanged("CodeCitySend")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CodeGomrok follows the CodeCity members on the wire, because "G" sorts after "C".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeGomrok() As String
            Get
                Return Me.CodeGomrokField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeGomrokField, value) <> True) Then
                    Me.CodeGomrokField = value
                    Me.RaisePropertyChanged("CodeGomrok")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeMelliDriver1() As String
            Get
                Return Me.CodeMelliDriver1Field
            End Get
            Set
                ' Text such as "0012" is stored with its leading zeros. This comparison never
                ' looks at characters, only at which instance is held.
                If (Object.ReferenceEquals(Me.CodeMelliDriver1Field, value) <> True) Then
                    Me.CodeMelliDriver1Field = value
                    Me.RaisePropertyChanged("CodeMelliDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeMelliDriver2() As String
            Get
                Return Me.CodeMelliDriver2Field
            End Get
            Set
                ' When CodeMelliDriver2 is set to the instance already held in CodeMelliDriver1,
                ' it still counts as a change here, because each setter compares only against its
                ' own field.
                If (Object.ReferenceEquals(Me.CodeMelliDriver2Field, value) <> True) Then
                    Me.CodeMelliDriver2Field = value
                    Me.RaisePropertyChanged("CodeMelliDriver2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeMelliSend() As String
            Get
                Return Me.CodeMelliSendField
            End Get
            Set
                ' A value set here is not copied into any driver member. Each of these code
                ' members changes only through its own setter.
                If (Object.ReferenceEquals(Me.CodeMelliSendField, value) <> True) Then
                    Me.CodeMelliSendField = value
                    Me.RaisePropertyChanged("CodeMelliSend")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodePostiSend() As String
            Get
                Return Me.CodePostiSendField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodePostiSendField, value) <> True) Then
                    Me.CodePostiSendField = value
                    Me.RaisePropertyChanged("CodePostiSend")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CodeRahgiriBarnameh precedes CodeRahgiriBime on the wire, because "Ba" sorts before
        ''' "Bi".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeRahgiriBarnameh() As String
            Get
                Return Me.CodeRahgiriBarnamehField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeRahgiriBarnamehField, value) <> True) Then
                    Me.CodeRahgiriBarnamehField = value
                    Me.RaisePropertyChanged("CodeRahgiriBarnameh")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeRahgiriBime() As String
            Get
                Return Me.CodeRahgiriBimeField
            End Get
            Set
                ' Example: assigning a new reference raises "CodeRahgiriBime". Any handler then
                ' reads the new value through the getter, because the field already holds it.
                If (Object.ReferenceEquals(Me.CodeRahgiriBimeField, value) <> True) Then
                    Me.CodeRahgiriBimeField = value
                    Me.RaisePropertyChanged("CodeRahgiriBime")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' CodeVasile is the last of the Code members in the serialized order, because "V" sorts
        ''' after "R".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodeVasile() As String
            Get
                Return Me.CodeVasileField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CodeVasileField, value) <> True) Then
                    Me.CodeVasileField = value
                    Me.RaisePropertyChanged("CodeVasile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EbtalSystemMalek precedes EbtalSystemsherkat because ordinal comparison puts "M" before
        ''' "s". Every uppercase letter ranks before every lowercase one.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EbtalSystemMalek() As Boolean
            Get
                ' The flag is returned by value, so callers get a copy. Changing the result never
                ' touches the stored field.
                Return Me.EbtalSystemMalekField
            End Get
            Set
                ' Value types compare by value through Equals, so assigning the current value
                ' again is skipped. For example, setting True over True raises nothing, while True
                ' over False raises "EbtalSystemMalek".
                If (Me.EbtalSystemMalekField.Equals(value) <> True) Then
                    Me.EbtalSystemMalekField = value
                    Me.RaisePropertyChanged("EbtalSystemMalek")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EbtalSystemsherkat() As Boolean
            Get
                Return Me.EbtalSystemsherkatField
            End Get
            Set
                ' This overload of Equals takes a Boolean, so the comparison runs without boxing.
                ' Assigning False to a fresh instance raises nothing, because the field already
                ' holds False.
                If (Me.EbtalSystemsherkatField.Equals(value) <> True) Then
                    Me.EbtalSystemsherkatField = value
                    Me.RaisePropertyChanged("EbtalSystemsherkat")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' FamilyDriver1, FamilyDriver2 and FamilySend sort in that order, because the digits "1"
        ''' and "2" rank before the letter "S".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FamilyDriver1() As String
            Get
                Return Me.FamilyDriver1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.FamilyDriver1Field, value) <> True) Then
                    Me.FamilyDriver1Field = value
                    Me.RaisePropertyChanged("FamilyDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FamilyDriver2() As String
            Get
                Return Me.FamilyDriver2Field
            End Get
            Set
                ' Example: FamilyDriver2 holding Nothing and assigned an empty string raises
                ' "FamilyDriver2". Assigning Nothing back raises it again, since the two
                ' references differ.
                If (Object.ReferenceEquals(Me.FamilyDriver2Field, value) <> True) Then
                    Me.FamilyDriver2Field = value
                    Me.RaisePropertyChanged("FamilyDriver2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FamilySend() As String
            Get
                Return Me.FamilySendField
            End Get
            Set
                ' The setter neither trims nor checks for blank text. A value consisting only of
                ' spaces is stored and triggers the notification like any other new reference.
                If (Object.ReferenceEquals(Me.FamilySendField, value) <> True) Then
                    Me.FamilySendField = value
                    Me.RaisePropertyChanged("FamilySend")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HooshmandDriver1() As String
            Get
                Return Me.HooshmandDriver1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.HooshmandDriver1Field, value) <> True) Then
                    Me.HooshmandDriver1Field = value
                    Me.RaisePropertyChanged("HooshmandDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HooshmandDriver2() As String
            Get
                Return Me.HooshmandDriver2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.HooshmandDriver2Field, value) <> True) Then
                    Me.HooshmandDriver2Field = value
                    Me.RaisePropertyChanged("HooshmandDriver2")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' HooshmandVasile follows HooshmandDriver2 on the wire, because "D" sorts before "V".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property HooshmandVasile() As String
            Get
                Return Me.HooshmandVasileField
            End Get
            Set
                If (Object.ReferenceEquals(Me.HooshmandVasileField, value) <> True) Then
                    Me.HooshmandVasileField = value
                    Me.RaisePropertyChanged("HooshmandVasile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' KerayePasAzResid precedes KerayePaye, because after "KerayePa" the letter "s" sorts
        ''' before "y".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KerayePasAzResid() As Boolean
            Get
                Return Me.KerayePasAzResidField
            End Get
            Set
                ' Example: with KerayePasAzResid at False, assigning True stores it and raises the
                ' name once. Assigning True again raises nothing.
                If (Me.KerayePasAzResidField.Equals(value) <> True) Then
                    Me.KerayePasAzResidField = value
                    Me.RaisePropertyChanged("KerayePasAzResid")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' KolKeraye follows this member on the wire, because "Ker" sorts before "Kol".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KerayePaye() As Long
            Get
                ' The 64-bit value is returned as a copy. Reading it never allocates and never
                ' involves listeners.
                Return Me.KerayePayeField
            End Get
            Set
                ' Example: with KerayePaye at 1500000, assigning 1500000 again raises nothing.
                ' Assigning 1600000 stores the value and raises "KerayePaye". The full Long range
                ' is accepted, including negative values.
                If (Me.KerayePayeField.Equals(value) <> True) Then
                    Me.KerayePayeField = value
                    Me.RaisePropertyChanged("KerayePaye")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This class keeps no relation between KolKeraye, KerayePaye and PishKeraye. Each is
        ''' stored and sent exactly as assigned, so any sum or consistency check among them happens
        ''' outside this class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KolKeraye() As Long
            Get
                Return Me.KolKerayeField
            End Get
            Set
                ' Example: KolKeraye is 0 on a new instance, so assigning 0 raises nothing. A
                ' binding that waits for this event never learns that a zero was set on purpose.
                If (Me.KolKerayeField.Equals(value) <> True) Then
                    Me.KolKerayeField = value
                    Me.RaisePropertyChanged("KolKeraye")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' KootajNumber follows KolKeraye because "Kol" sorts before "Koo". KootajTarikh follows
        ''' KootajNumber because "N" sorts before "T".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KootajNumber() As String
            Get
                Return Me.KootajNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.KootajNumberField, value) <> True) Then
                    Me.KootajNumberField = value
                    Me.RaisePropertyChanged("KootajNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as a string. No date format is parsed or checked here, so the text is sent exactly
        ''' as set. The same holds for TarikhSodoor and saat.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property KootajTarikh() As String
            Get
                Return Me.KootajTarikhField
            End Get
            Set
                ' The same date written in two different formats gives two different texts and two
                ' references, so each assignment notifies. No comparison by date is made here.
                If (Object.ReferenceEquals(Me.KootajTarikhField, value) <> True) Then
                    Me.KootajTarikhField = value
                    Me.RaisePropertyChanged("KootajTarikh")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MobileDriver1() As String
            Get
                Return Me.MobileDriver1Field
            End Get
            Set
                ' MobileDriver1 changes independently of MobileDriver2 and MobileSend. No member
                ' here copies one phone value into another.
                If (Object.ReferenceEquals(Me.MobileDriver1Field, value) <> True) Then
                    Me.MobileDriver1Field = value
                    Me.RaisePropertyChanged("MobileDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MobileDriver2() As String
            Get
                Return Me.MobileDriver2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.MobileDriver2Field, value) <> True) Then
                    Me.MobileDriver2Field = value
                    Me.RaisePropertyChanged("MobileDriver2")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' MobileSend sorts after MobileDriver2, because "D" ranks before "S".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MobileSend() As String
            Get
                Return Me.MobileSendField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MobileSendField, value) <> True) Then
                    Me.MobileSendField = value
                    Me.RaisePropertyChanged("MobileSend")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' NameBargir heads the Name members on the wire, because "Ba" sorts before "Bi", "Dr",
        ''' "Se" and "Va".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameBargir() As String
            Get
                Return Me.NameBargirField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameBargirField, value) <> True) Then
                    Me.NameBargirField = value
                    Me.RaisePropertyChanged("NameBargir")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameBimeGar() As String
            Get
                Return Me.NameBimeGarField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameBimeGarField, value) <> True) Then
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
                ' Example: assigning the reference held in NameSend to NameDriver1 still raises
                ' "NameDriver1" if this field held something else. Only this property's own field
                ' is compared.
                If (Object.ReferenceEquals(Me.NameDriver1Field, value) <> True) Then
                    Me.NameDriver1Field = value
                    Me.RaisePropertyChanged("NameDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameDriver2() As String
            Get
                Return Me.NameDriver2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameDriver2Field, value) <> True) Then
                    Me.NameDriver2Field = value
                    Me.RaisePropertyChanged("NameDriver2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameSend() As String
            Get
                Return Me.NameSendField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameSendField, value) <> True) Then
                    Me.NameSendField = value
                    Me.RaisePropertyChanged("NameSend")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NameVasileKarkhane() As String
            Get
                Return Me.NameVasileKarkhaneField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameVasileKarkhaneField, value) <> True) Then
                    Me.NameVasileKarkhaneField = value
                    Me.RaisePropertyChanged("NameVasileKarkhane")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' OstanSendCode precedes OstanSendName, because "C" sorts before "N".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OstanSendCode() As String
            Get
                Return Me.OstanSendCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OstanSendCodeField, value) <> True) Then
                    Me.OstanSendCodeField = value
                    Me.RaisePropertyChanged("OstanSendCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OstanSendName() As String
            Get
                Return Me.OstanSendNameField
            End Get
            Set
                ' A name can be replaced without touching OstanSendCode. Listeners receive only
                ' "OstanSendName", so anything derived from both must re-read the code itself.
                If (Object.ReferenceEquals(Me.OstanSendNameField, value) <> True) Then
                    Me.OstanSendNameField = value
                    Me.RaisePropertyChanged("OstanSendName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PelakVasile() As String
            Get
                Return Me.PelakVasileField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PelakVasileField, value) <> True) Then
                    Me.PelakVasileField = value
                    Me.RaisePropertyChanged("PelakVasile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' PishKeraye comes after PelakVasile on the wire, because "e" sorts before "i".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PishKeraye() As Long
            Get
                Return Me.PishKerayeField
            End Get
            Set
                ' Example: with PishKeraye at 200000, assigning 200000 raises nothing. Assigning
                ' 250000 stores it and raises "PishKeraye" once, whatever KolKeraye holds.
                If (Me.PishKerayeField.Equals(value) <> True) Then
                    Me.PishKerayeField = value
                    Me.RaisePropertyChanged("PishKeraye")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SazmanCodeSherkat() As String
            Get
                Return Me.SazmanCodeSherkatField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SazmanCodeSherkatField, value) <> True) Then
                    Me.SazmanCodeSherkatField = value
                    Me.RaisePropertyChanged("SazmanCodeSherkat")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' SerialBarnameh precedes SerialVasile because "B" sorts before "V". Both precede
        ''' ShGavahinameDriver1 because "Se" sorts before "Sh".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SerialBarnameh() As String
            Get
                Return Me.SerialBarnamehField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SerialBarnamehField, value) <> True) Then
                    Me.SerialBarnamehField = value
                    Me.RaisePropertyChanged("SerialBarnameh")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SerialVasile() As String
            Get
                Return Me.SerialVasileField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SerialVasileField, value) <> True) Then
                    Me.SerialVasileField = value
                    Me.RaisePropertyChanged("SerialVasile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The ShGavahiname members come before SherkatName, because under ordinal comparison the
        ''' uppercase "G" sorts before the lowercase "e".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShGavahinameDriver1() As String
            Get
                Return Me.ShGavahinameDriver1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShGavahinameDriver1Field, value) <> True) Then
                    Me.ShGavahinameDriver1Field = value
                    Me.RaisePropertyChanged("ShGavahinameDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShGavahinameDriver2() As String
            Get
                Return Me.ShGavahinameDriver2Field
            End Get
            Set
                ' When the driver 2 members are cleared to Nothing one at a time, each cleared
                ' property raises its own notification, and each clear is a separate event.
                If (Object.ReferenceEquals(Me.ShGavahinameDriver2Field, value) <> True) Then
                    Me.ShGavahinameDriver2Field = value
                    Me.RaisePropertyChanged("ShGavahinameDriver2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SherkatName() As String
            Get
                Return Me.SherkatNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SherkatNameField, value) <> True) Then
                    Me.SherkatNameField = value
                    Me.RaisePropertyChanged("SherkatName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' SherkatVasile follows SherkatName, because "N" sorts before "V".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SherkatVasile() As Boolean
            Get
                Return Me.SherkatVasileField
            End Get
            Set
                ' Example: toggling SherkatVasile from False to True and back raises
                ' "SherkatVasile" twice, once per real change. Each notification carries only the
                ' name, not the old or new value.
                If (Me.SherkatVasileField.Equals(value) <> True) Then
                    Me.SherkatVasileField = value
                    Me.RaisePropertyChanged("SherkatVasile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ShomareBarnameh follows SherkatVasile and comes before ShomareGharardadBimegar, because
        ''' "Sho" follows "She" and "B" sorts before "G".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareBarnameh() As String
            Get
                Return Me.ShomareBarnamehField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShomareBarnamehField, value) <> True) Then
                    Me.ShomareBarnamehField = value
                    Me.RaisePropertyChanged("ShomareBarnameh")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareGharardadBimegar() As String
            Get
                Return Me.ShomareGharardadBimegarField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ShomareGharardadBimegarField, value) <> True) Then
                    Me.ShomareGharardadBimegarField = value
                    Me.RaisePropertyChanged("ShomareGharardadBimegar")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ShomareShabaDriver1() As String
            Get
                Return Me.ShomareShabaDriver1Field
            End Get
            Set
                ' The text is kept exactly as given, including any spaces or letter case. Nothing
                ' here normalises it before it is sent.
                If (Object.ReferenceEquals(Me.ShomareShabaDriver1Field, value) <> True) Then
                    Me.ShomareShabaDriver1Field = value
                    Me.RaisePropertyChanged("ShomareShabaDriver1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TarikhSodoor() As String
            Get
                Return Me.TarikhSodoorField
            End Get
            Set
                ' TarikhSodoor is not checked against KootajTarikh or saat. Each date-like member
                ' is set and notified on its own.
                If (Object.ReferenceEquals(Me.TarikhSodoorField, value) <> True) Then
                    Me.TarikhSodoorField = value
                    Me.RaisePropertyChanged("TarikhSodoor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TelSend() As String
            Get
                Return Me.TelSendField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TelSendField, value) <> True) Then
                    Me.TelSendField = value
                    Me.RaisePropertyChanged("TelSend")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TozihBarnameh() As String
            Get
                Return Me.TozihBarnamehField
            End Get
            Set
                ' Free text of any length is stored here, including line breaks. The reference
                ' check does not depend on the size of the string.
                If (Object.ReferenceEquals(Me.TozihBarnamehField, value) <> True) Then
                    Me.TozihBarnamehField = value
                    Me.RaisePropertyChanged("TozihBarnameh")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VinVasile is the last member whose name starts with an uppercase letter.
        ''' codeEghtesadiSherkat and saat follow it because lowercase letters rank after all
        ''' uppercase ones.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VinVasile() As String
            Get
                Return Me.VinVasileField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VinVasileField, value) <> True) Then
                    Me.VinVasileField = value
                    Me.RaisePropertyChanged("VinVasile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The lowercase initial is part of the wire name. Changing its case changes both the
        ''' element name and its position in the serialized order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property codeEghtesadiSherkat() As String
            Get
                Return Me.codeEghtesadiSherkatField
            End Get
            Set
                ' Example: with the field holding Nothing, assigning a value raises
                ' "codeEghtesadiSherkat" in its lowercase form. A listener comparing against a
                ' capitalised name would not match it.
                If (Object.ReferenceEquals(Me.codeEghtesadiSherkatField, value) <> True) Then
                    Me.codeEghtesadiSherkatField = value
                    Me.RaisePropertyChanged("codeEghtesadiSherkat")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Last member in the serialized order. Like the date members, it is a plain string with no
        ''' format check.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property saat() As String
            Get
                ' The stored text is returned as is. An empty string and Nothing stay distinct, so
                ' callers must treat them separately.
                Return Me.saatField
            End Get
            Set
                ' Example: with saat holding Nothing, assigning "" raises "saat". Assigning
                ' Nothing back raises it again.
                If (Object.ReferenceEquals(Me.saatField, value) <> True) Then
                    Me.saatField = value
                    ' Each notification builds a new PropertyChangedEventArgs in
                    ' RaisePropertyChanged, so a burst of assignments allocates one argument
                    ' object per real change.
                    Me.RaisePropertyChanged("saat")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised synchronously on whichever thread runs a setter. This class does not marshal the
        ''' notification to any other thread, so handlers bound to a user interface see it on the
        ''' setter's thread.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can notify for its own members. A Nothing or empty name is
        ''' passed through unchanged. By the INotifyPropertyChanged convention, listeners read that
        ''' as all properties changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no null check is needed.
            ' Handlers run one after another before the setter returns. An exception from a
            ' handler propagates out of the setter after the field has already changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
