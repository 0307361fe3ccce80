' Declares the WCF client contract for a remote service with two operations, InsertBarname and
' ReadKala, each offered both as a blocking call and as a Task-returning call. ConfigurationName
' ties the contract to the client endpoint entry for syrerioOnline.IService in configuration. Both
' forms of an operation share one SOAP action, so they are a single operation on the wire.
Namespace syrerioOnline
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="syrerioOnline.IService")>  _
    Public Interface IService
        
        ''' <summary>
        ''' Credentials travel as ordinary parameters on every call. Parameter names become message
        ''' element names, so their case here must match what the service expects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/InsertBarname", ReplyAction:="http://tempuri.org/IService/InsertB"& _ 
            "arnameResponse")>  _
        Function InsertBarname(ByVal Username As String, ByVal Password As String, ByVal a As Barname, ByVal b() As Barname_kala) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/InsertBarname", ReplyAction:="http://tempuri.org/IService/InsertB"& _ 
            "arnameResponse")>  _
        Function InsertBarnameAsync(ByVal Username As String, ByVal Password As String, ByVal a As Barname, ByVal b() As Barname_kala) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' Three results come back in one Tuple, serialized as a single value. The lowercase
        ''' parameter names differ from those of InsertBarname and must likewise stay as written.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ReadKala", ReplyAction:="http://tempuri.org/IService/ReadKalaRespo"& _ 
            "nse")>  _
        Function ReadKala(ByVal username As String, ByVal password As String, ByVal radifbarbari As String) As System.Tuple(Of ListUserReadKala, Barnameh_Girande(), String)
        
        ''' <summary>
        ''' Awaiting this call keeps the calling thread free, and it completes with the same Tuple
        ''' as ReadKala.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ReadKala", ReplyAction:="http://tempuri.org/IService/ReadKalaRespo"& _ 
            "nse")>  _
        Function ReadKalaAsync(ByVal username As String, ByVal password As String, ByVal radifbarbari As String) As System.Threading.Tasks.Task(Of System.Tuple(Of ListUserReadKala, Barnameh_Girande(), String))
        
    End Interface
    
End Namespace
