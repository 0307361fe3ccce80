Namespace syrerioOnline
    
    ''' <summary>
    ''' Client for the IService contract; each method hands its arguments to the WCF channel.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class ServiceClient
        Inherits System.ServiceModel.ClientBase(Of QuateZa.syrerioOnline.IService)
        Implements QuateZa.syrerioOnline.IService
        
        ''' <summary>
        ''' The binding and address are passed in rather than read from the configuration file.
        ''' ssddcoonlineClass builds both from its stored settings.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocking form of the call; it holds the calling thread until the service replies.
        ''' </summary>
        Public Function InsertBarname(ByVal Username As String, ByVal Password As String, ByVal a As QuateZa.syrerioOnline.Barname, ByVal b() As QuateZa.syrerioOnline.Barname_kala) As String Implements QuateZa.syrerioOnline.IService.InsertBarname
            Return MyBase.Channel.InsertBarname(Username, Password, a, b)
        End Function
        
        ''' <summary>
        ''' Task form of InsertBarname. This is the form ssddcoonlineClass awaits.
        ''' </summary>
        Public Function InsertBarnameAsync(ByVal Username As String, ByVal Password As String, ByVal a As QuateZa.syrerioOnline.Barname, ByVal b() As QuateZa.syrerioOnline.Barname_kala) As System.Threading.Tasks.Task(Of String) Implements QuateZa.syrerioOnline.IService.InsertBarnameAsync
            Return MyBase.Channel.InsertBarnameAsync(Username, Password, a, b)
        End Function
        
        ''' <summary>
        ''' Returns three values in one Tuple: a ListUserReadKala, an array of Barnameh_Girande and
        ''' a String, read through Item1 to Item3.
        ''' </summary>
        Public Function ReadKala(ByVal username As String, ByVal password As String, ByVal radifbarbari As String) As System.Tuple(Of QuateZa.syrerioOnline.ListUserReadKala, QuateZa.syrerioOnline.Barnameh_Girande(), String) Implements QuateZa.syrerioOnline.IService.ReadKala
            Return MyBase.Channel.ReadKala(username, password, radifbarbari)
        End Function
        
        ''' <summary>
        ''' Task form of ReadKala, with the same three-part Tuple as its result.
        ''' </summary>
        Public Function ReadKalaAsync(ByVal username As String, ByVal password As String, ByVal radifbarbari As String) As System.Threading.Tasks.Task(Of System.Tuple(Of QuateZa.syrerioOnline.ListUserReadKala, QuateZa.syrerioOnline.Barnameh_Girande(), String)) Implements QuateZa.syrerioOnline.IService.ReadKalaAsync
            Return MyBase.Channel.ReadKalaAsync(username, password, radifbarbari)
        End Function
    End Class
    
End Namespace
