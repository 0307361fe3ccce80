' Provides a typed client for a SOAP service contract by building on the framework's ClientBase,
' which owns the connection and the channel. The constructors only decide how the endpoint is
' found: from application configuration, from configuration with a replacement address, or from a
' binding and address given in code. Each operation comes as a blocking method and a
' Task-returning method, and every one passes its arguments unchanged to the shared Channel and
' returns whatever comes back. Every operation takes the user ID and password as its first two
' arguments, so credentials travel with each call rather than being held by the client.
Namespace HavaleSazman
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these pass-through members, so breakpoints
    ''' placed inside them are not reached by stepping.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class WSCompanySoapClient
        Inherits System.ServiceModel.ClientBase(Of QuateZa.HavaleSazman.WSCompanySoap)
        Implements QuateZa.HavaleSazman.WSCompanySoap
        
        ''' <summary>
        ''' Reads the endpoint for this contract from the application's configuration file, so
        ''' construction fails when there is no matching endpoint or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects one named endpoint from configuration, which is the way to choose when several
        ''' endpoints serve the same contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviours of the named configuration entry but sends calls to the
        ''' given address string instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but the address comes as an EndpointAddress object.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file at all, because the binding and the address are both
        ''' supplied in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Channel is created on first use and shared by every later call on this instance, so once
        ''' the channel faults this client cannot be reused and a new one must be made.
        ''' </summary>
        Public Function InsertIntroduce(ByVal UserID As String, ByVal Password As String, ByVal h As QuateZa.HavaleSazman.RcwIntroduceInfoCnt) As String Implements QuateZa.HavaleSazman.WSCompanySoap.InsertIntroduce
            Return MyBase.Channel.InsertIntroduce(UserID, Password, h)
        End Function
        
        ''' <summary>
        ''' Returns at once, and a service fault or transport error is raised only when the returned
        ''' task is awaited.
        ''' </summary>
        Public Function InsertIntroduceAsync(ByVal UserID As String, ByVal Password As String, ByVal h As QuateZa.HavaleSazman.RcwIntroduceInfoCnt) As System.Threading.Tasks.Task(Of String) Implements QuateZa.HavaleSazman.WSCompanySoap.InsertIntroduceAsync
            Return MyBase.Channel.InsertIntroduceAsync(UserID, Password, h)
        End Function
        
        ''' <summary>
        ''' Has no return value, so the caller learns of a failure only through an exception.
        ''' </summary>
        Public Sub CancelIntroduce(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) Implements QuateZa.HavaleSazman.WSCompanySoap.CancelIntroduce
            MyBase.Channel.CancelIntroduce(UserID, Password, traceCode)
        End Sub
        
        ''' <summary>
        ''' The returned Task carries no result and only signals completion or failure of the cancel
        ''' call.
        ''' </summary>
        Public Function CancelIntroduceAsync(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task Implements QuateZa.HavaleSazman.WSCompanySoap.CancelIntroduceAsync
            Return MyBase.Channel.CancelIntroduceAsync(UserID, Password, traceCode)
        End Function
        
        ''' <summary>
        ''' Returns an array of records for the given trace code, and the method itself does no
        ''' filtering or checking of the result.
        ''' </summary>
        Public Function GetBijakInfo(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As QuateZa.HavaleSazman.BijakInfoCnt() Implements QuateZa.HavaleSazman.WSCompanySoap.GetBijakInfo
            Return MyBase.Channel.GetBijakInfo(UserID, Password, traceCode)
        End Function
        
        Public Function GetBijakInfoAsync(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task(Of QuateZa.HavaleSazman.BijakInfoCnt()) Implements QuateZa.HavaleSazman.WSCompanySoap.GetBijakInfoAsync
            Return MyBase.Channel.GetBijakInfoAsync(UserID, Password, traceCode)
        End Function
        
        ''' <summary>
        ''' Takes the same three arguments as GetBijakInfo but returns the BijakInfoCnt2 record type
        ''' in place of BijakInfoCnt.
        ''' </summary>
        Public Function GetBijakInfo2(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As QuateZa.HavaleSazman.BijakInfoCnt2() Implements QuateZa.HavaleSazman.WSCompanySoap.GetBijakInfo2
            Return MyBase.Channel.GetBijakInfo2(UserID, Password, traceCode)
        End Function
        
        Public Function GetBijakInfo2Async(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task(Of QuateZa.HavaleSazman.BijakInfoCnt2()) Implements QuateZa.HavaleSazman.WSCompanySoap.GetBijakInfo2Async
            Return MyBase.Channel.GetBijakInfo2Async(UserID, Password, traceCode)
        End Function
        
        ''' <summary>
        ''' Returns the service's integer unchanged, and this class attaches no meaning to its
        ''' values.
        ''' </summary>
        Public Function GetCurrentState(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As Integer Implements QuateZa.HavaleSazman.WSCompanySoap.GetCurrentState
            Return MyBase.Channel.GetCurrentState(UserID, Password, traceCode)
        End Function
        
        Public Function GetCurrentStateAsync(ByVal UserID As String, ByVal Password As String, ByVal traceCode As String) As System.Threading.Tasks.Task(Of Integer) Implements QuateZa.HavaleSazman.WSCompanySoap.GetCurrentStateAsync
            Return MyBase.Channel.GetCurrentStateAsync(UserID, Password, traceCode)
        End Function
        
        ''' <summary>
        ''' Unlike the other operations this one takes a post code string together with an integer
        ''' city code.
        ''' </summary>
        Public Function GetSourcePlaceName(ByVal UserID As String, ByVal Password As String, ByVal postCode As String, ByVal cityCode As Integer) As String Implements QuateZa.HavaleSazman.WSCompanySoap.GetSourcePlaceName
            Return MyBase.Channel.GetSourcePlaceName(UserID, Password, postCode, cityCode)
        End Function
        
        Public Function GetSourcePlaceNameAsync(ByVal UserID As String, ByVal Password As String, ByVal postCode As String, ByVal cityCode As Integer) As System.Threading.Tasks.Task(Of String) Implements QuateZa.HavaleSazman.WSCompanySoap.GetSourcePlaceNameAsync
            Return MyBase.Channel.GetSourcePlaceNameAsync(UserID, Password, postCode, cityCode)
        End Function
        
        ''' <summary>
        ''' The Boolean comes straight from the service, and a transport or service failure surfaces
        ''' as an exception rather than as False.
        ''' </summary>
        Public Function SendPasswordForDriverBySmartCardNo(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As Boolean Implements QuateZa.HavaleSazman.WSCompanySoap.SendPasswordForDriverBySmartCardNo
            Return MyBase.Channel.SendPasswordForDriverBySmartCardNo(UserID, Password, CardNo)
        End Function
        
        Public Function SendPasswordForDriverBySmartCardNoAsync(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As System.Threading.Tasks.Task(Of Boolean) Implements QuateZa.HavaleSazman.WSCompanySoap.SendPasswordForDriverBySmartCardNoAsync
            Return MyBase.Channel.SendPasswordForDriverBySmartCardNoAsync(UserID, Password, CardNo)
        End Function
        
        ''' <summary>
        ''' Same request as the smart card version, but the driver is identified by national ID.
        ''' </summary>
        Public Function SendPasswordForDriverByNationalID(ByVal UserID As String, ByVal Password As String, ByVal NationalID As String) As Boolean Implements QuateZa.HavaleSazman.WSCompanySoap.SendPasswordForDriverByNationalID
            Return MyBase.Channel.SendPasswordForDriverByNationalID(UserID, Password, NationalID)
        End Function
        
        Public Function SendPasswordForDriverByNationalIDAsync(ByVal UserID As String, ByVal Password As String, ByVal NationalID As String) As System.Threading.Tasks.Task(Of Boolean) Implements QuateZa.HavaleSazman.WSCompanySoap.SendPasswordForDriverByNationalIDAsync
            Return MyBase.Channel.SendPasswordForDriverByNationalIDAsync(UserID, Password, NationalID)
        End Function
        
        ''' <summary>
        ''' Targets freighters rather than drivers, with the card number as the identifier.
        ''' </summary>
        Public Function SendPasswordForFreighterBySmartCardNo(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As Boolean Implements QuateZa.HavaleSazman.WSCompanySoap.SendPasswordForFreighterBySmartCardNo
            Return MyBase.Channel.SendPasswordForFreighterBySmartCardNo(UserID, Password, CardNo)
        End Function
        
        ''' <summary>
        ''' Task-based form of the freighter request, which completes with the service's Boolean
        ''' once the reply arrives.
        ''' </summary>
        Public Function SendPasswordForFreighterBySmartCardNoAsync(ByVal UserID As String, ByVal Password As String, ByVal CardNo As String) As System.Threading.Tasks.Task(Of Boolean) Implements QuateZa.HavaleSazman.WSCompanySoap.SendPasswordForFreighterBySmartCardNoAsync
            Return MyBase.Channel.SendPasswordForFreighterBySmartCardNoAsync(UserID, Password, CardNo)
        End Function
    End Class
End Namespace
