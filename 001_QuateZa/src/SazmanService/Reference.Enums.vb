' Declares the enumerations that a WCF client exchanges with a remote service through
' DataContractSerializer: insurance companies, Persian calendar months, response status, receipt
' kind, person kind and postal code inquiry result. Each enum is bound to a fixed data contract
' name and XML namespace. Every member carries EnumMemberAttribute, so the serializer writes and
' reads the member name rather than its number. Any value the service sends must match a member
' name here, or deserialization of the message fails.
Namespace SazmanService
    
    ''' <summary>
    ''' The contract name is split over two string literals, which join to InsuranceCompanyEnum.
    ''' That name, together with the namespace, must equal what the service publishes, or the type
    ''' will not be matched on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Common.Entities", Name:="InsuranceCompan"& _ 
        "yEnum")>  _
    Public Enum InsuranceCompanyEnum
        
        ''' <summary>
        ''' No member has the value 0. A field of this type left at its default therefore holds a
        ''' value outside the contract, and DataContractSerializer throws when asked to write it.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Iran = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Asia = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Dana = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Moealem = 6
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Alborz = 7
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_KarAfarin = 8
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Parsian = 9
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Toseeh = 10
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Sina = 11
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Saman = 12
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Rzai = 13
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Novin = 14
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Dey = 15
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Mihan = 16
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Mellat = 17
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Hafez = 18
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Etekayi_Amin = 19
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Iran_Moein = 20
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Omid = 21
        
        ''' <summary>
        ''' The numbers are not contiguous: 22 and 24 are skipped here, as are 1, 3, 27 to 31 and 37
        ''' elsewhere. Casting one of those integers to this enum yields an unnamed value that will
        ''' not serialize.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Pasargad = 23
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Etekayi_Iranian = 25
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Kosar = 26
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Teavon = 32
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Ma = 33
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Asmari = 34
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Sarmad = 35
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Arman = 36
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Faghed_Bimeh = 38
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Tejarat_No = 39
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Motaghabel_Etminan_Motahed_Gheshm = 40
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Motaghabel_Kish = 41
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Sherkathaye_Edghami_Dana = 42
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Etekayi_Bimeh_Markazi_IRR = 43
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Hesab_Etekayi_Vijeh = 44
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Hekmat_Saba = 45
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Zendagi_Khavarmiyaneh = 46
        
        ''' <summary>
        ''' Adding or renaming a member changes the text on the wire, so the service must use the
        ''' same name. A name the client lacks, arriving from the service, makes the whole message
        ''' fail to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bimeh_Zendagi_Baran = 47
    End Enum
    
    '''<summary>
    '''Describes the Persian Calendar months.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="Persian"& _ 
        "Month")>  _
    Public Enum PersianMonth
        
        ''' <summary>
        ''' Numbering starts at 1, so an integer from 1 to 12 casts straight to the member with that
        ''' number. Values such as 0 and 13 have no member and cannot be serialized.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Farvardin = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Ordibehesht = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Khordaad = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Tir = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Mordaad = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Shahrivar = 6
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Mehr = 7
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Abban = 8
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Aazar = 9
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Day = 10
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Bahman = 11
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Esfand = 12
    End Enum
    
    ''' <summary>
    ''' Valid is the 0 member, so a ResponseType field that is never assigned reads as Valid.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Response", Name:="Res"& _ 
        "ponseType")>  _
    Public Enum ResponseType
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Valid = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Invalid = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        WaitingForResponseFromOtherOrganizations = 2
        
        ''' <summary>
        ''' Member names are serialized exactly as written, so Vriant and ValidaitonError must keep
        ''' this spelling to match the service's data.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Vriant = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ValidaitonError = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        NotSupported = 5
    End Enum
    
    ''' <summary>
    ''' The kind of a receipt: the receipt window tags cash deposit 0 and other 1.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="ReceiptType")>  _
    Public Enum ReceiptType
        
        ''' <summary>
        ''' CashDeposit is the 0 member, so an unassigned ReceiptType defaults to it.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        CashDeposit = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Other = 1
    End Enum
    
    ''' <summary>
    ''' The kind of a person: real or legal, as the RealPerson and LegalPerson contracts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Response", Name:="PersonType")>  _
    Public Enum PersonType
        
        ''' <summary>
        ''' Real is the 0 member, so an unassigned PersonType defaults to Real.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Real = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Legal = 1
    End Enum
    
    ''' <summary>
    ''' Whether a postal code inquiry found the code valid.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Namespace:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data.Response", Name:="PostalCodeInquiryResponseType")>  _
    Public Enum PostalCodeInquiryResponseType
        
        ''' <summary>
        ''' Valid is 0 here as well, so an unassigned result reads as Valid. This type is a separate
        ''' data contract from ResponseType, even though both have Valid and Invalid members.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Valid = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Invalid = 1
    End Enum
    
End Namespace
