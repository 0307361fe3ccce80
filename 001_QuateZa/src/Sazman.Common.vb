Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports QuateZa.SazmanService

' The state of Sazman (database, settings, binding, log) and its inquiries of persons, waybills
' and trade documents.
Partial Public Class Sazman

    Private Shared _db As QuateZaEntities
    Private Shared _co As ConfigApp

    ''' <summary>
    ''' The program's database, opened on first use.
    ''' </summary>
    Public Shared ReadOnly Property db As QuateZaEntities
        Get
            If _db Is Nothing Then _db = New QuateZaEntities
            Return _db
        End Get
    End Property

    ''' <summary>
    ''' The settings row: the service address and the encrypted user name and password.
    ''' </summary>
    Public Shared Property co As ConfigApp
        Get
            If _co Is Nothing Then _co = db.ConfigApp.FirstOrDefault()
            Return _co
        End Get
        Set(value As ConfigApp)
            _co = value
        End Set
    End Property

    ''' <summary>
    ''' The address of the organisation's bill-of-lading service, as stored in the settings.
    ''' </summary>
    Public Shared ReadOnly Property adress As EndpointAddress
        Get
            Return New EndpointAddress(co.SazmanBarnameOnlineWebserviceAddress)
        End Get
    End Property

    ''' <summary>
    ''' SOAP over HTTP. Over https the user name and password travel in the message, under the
    ''' transport's protection, which is what ClientCredentials.UserName needs.
    ''' </summary>
    Public Shared ReadOnly Property binding As Binding
        Get
            Dim b As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue}
            If adress.Uri.Scheme = Uri.UriSchemeHttps Then b.Security.Mode = BasicHttpSecurityMode.TransportWithMessageCredential
            Return b
        End Get
    End Property

    ''' <summary>
    ''' The name under which an order's online owner is this organisation (Barnameh_list.ViewKalaChilds tests
    ''' the same field against the same text).
    ''' </summary>
    Public Shared Name As String = "SahebOnline"

    ''' <summary>
    ''' Drops the connection of the service client made last, so a call still waiting ends with its
    ''' error text.
    ''' </summary>
    Public Shared Sub Abort()
        Dim client = TRNServiceClient.Last
        If client IsNot Nothing Then client.Abort()
    End Sub

    ''' <summary>
    ''' Lets go a service client that a call left open or faulted; one that closed normally, or
    ''' none at all, stays as it is.
    ''' </summary>
    Friend Shared Sub AbortUnlessClosed(client As ICommunicationObject)
        If client IsNot Nothing AndAlso client.State <> CommunicationState.Closed Then client.Abort()
    End Sub

    ''' <summary>
    ''' The trace line each service call writes before it connects.
    ''' </summary>
    Private Shared Sub Log(text As String)
        Console.WriteLine(text)
    End Sub

    ''' <summary>
    ''' The answer the error table holds for a service error code, or "" when it holds none.
    ''' </summary>
    Private Shared Function khataFuc(errorCode As String) As String
        Dim row = db.BarnameError.FirstOrDefault(Function(x) x.ErrorCode = errorCode)
        If row Is Nothing Then Return ""
        Return row.ErrorPasokh
    End Function

    ''' <summary>
    ''' Name, family and address the organisation holds for a sender or receiver: the national code
    ''' (eleven digits for a company) gives the name, the postal code the address. A lookup that
    ''' fails leaves its items empty and adds its error text to the fourth item, "" when both
    ''' lookups answered.
    ''' </summary>
    Public Shared Async Function EstelamReceiveSend(codeMelli As String, codePosti As String) As Task(Of Tuple(Of String, String, String, String))
        Dim person = If(Len(codeMelli) = 11, Await Inquiry_LegalPerson2(codeMelli), Await Inquiry_RealPerson2(codeMelli))
        Dim address As String = ""
        Dim err As String = person.Item3
        Dim client As TRNServiceClient = Nothing
        Try
            client = New TRNServiceClient(binding, adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()
            Dim r = Await client.Inquiry_PostalCodeAsync(codePosti)
            client.Close()
            address = Convert.ToString(r.FullAddress)
        Catch ex As Exception
            Log(ex.Message)
            err &= ex.Message & vbCrLf
        Finally
            AbortUnlessClosed(client)
        End Try
        Return New Tuple(Of String, String, String, String)(person.Item1, person.Item2, address, err)
    End Function

    ''' <summary>
    ''' The assignment recorded for an introduction (trace) code. On failure the first item is an
    ''' empty record and the second holds the error text.
    ''' </summary>
    Public Shared Async Function CheckWaybillAssign(trCode As String) As Task(Of Tuple(Of CheckWaybillAssignCnt, String))
        Dim result As CheckWaybillAssignCnt = Nothing
        Dim err As String = ""
        Dim client As TRNServiceClient = Nothing
        Try
            client = New TRNServiceClient(binding, adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()
            result = Await client.Inquiry_CheckWaybillAssignAsync(CLng(trCode))
            client.Close()
        Catch ex As FaultException(Of ValidationFault)
            For Each item In ex.Detail.ValidaitonFaultItems
                err &= item.ErrorCode & " : " & item.ErrorDescription & vbCrLf
            Next
        Catch ex As Exception
            err &= ex.Message & vbCrLf
        Finally
            AbortUnlessClosed(client)
        End Try
        If result Is Nothing Then result = New CheckWaybillAssignCnt
        Return New Tuple(Of CheckWaybillAssignCnt, String)(result, err)
    End Function

    ''' <summary>
    ''' The trade document (customs declaration and the like) of a reference number, as text, with
    ''' the error text second.
    ''' </summary>
    Public Shared Async Function TradeDocInformation(ReferenceDocumentNumber As String, DocumentType As Integer) As Task(Of Tuple(Of String, String))
        Dim text As String = ""
        Dim err As String = ""
        Dim client As TRNServiceClient = Nothing
        Try
            client = New TRNServiceClient(binding, adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()
            Dim doc = Await client.Inquiry_TradeDocInformationAsync(ReferenceDocumentNumber, DocumentType)
            client.Close()
            text &= "فرستنده : " & doc.SenderName & " - " & doc.SenderNationalCode & vbCrLf
            text &= "گیرنده : " & doc.ReceiverName & " - " & doc.ReceiverNationalCode & vbCrLf
            text &= "راننده : " & doc.DriverName & " - " & doc.DriverNationalCode & vbCrLf
            text &= "کد پستی بارگیری : " & doc.LoadingPostalCode & vbCrLf
            text &= "کد پستی تخلیه : " & doc.DischargePostalCode & vbCrLf
            text &= "وزن ناخالص : " & doc.GrossWeight & vbCrLf
            text &= "وزن خالص : " & doc.NetWeight & vbCrLf
            text &= "تعداد بسته : " & doc.PackageCount & vbCrLf
            text &= "ارزش کالا : " & doc.GoodsValue & vbCrLf
            text &= "تعداد کانتینر : " & doc.ContainersCount & vbCrLf
            text &= "شماره ثبت وسیله : " & doc.VesselRegistrationNumber & vbCrLf
            If doc.Error_Message <> "" Then text &= doc.Error_Message & vbCrLf
        Catch ex As FaultException(Of ValidationFault)
            For Each item In ex.Detail.ValidaitonFaultItems
                err &= item.ErrorCode & " : " & item.ErrorDescription & vbCrLf
            Next
        Catch ex As Exception
            err &= ex.Message & vbCrLf
        Finally
            AbortUnlessClosed(client)
        End Try
        Return New Tuple(Of String, String)(text, err)
    End Function

End Class
