Option Strict On
Option Explicit On

Imports System
Imports System.Xml.Serialization
Imports System.Runtime.Serialization


Namespace SazmanService
    
    '''<remarks/>
    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/IGS.TRN.Service.Contracts.Data", Name:="BillOfLa"& _ 
        "dingStatus")>  _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Enum BillOfLadingStatus
        
        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Registerd = 0
        
        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        Canceled = 1
    End Enum
    
End Namespace
