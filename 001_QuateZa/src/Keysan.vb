Imports System.Net.Http
Imports System.Net

Public Class Keysan

    ''' <summary>
    ''' Shared credentials that Login serializes into the body of the authenticate request. Setting
    ''' them once here applies to every later Login call in the process.
    ''' </summary>
    Public Shared userName As String = "CHANGE_ME"
    Public Shared password As String = "CHANGE_ME"
    ''' <summary>
    ''' Prefix for every endpoint path below. It must end with a slash, because each method appends
    ''' a relative path such as "api/Users/Authenticate" directly, with no separator.
    ''' </summary>
    Public Shared Baseurl As String = "https://tax-gateway.example:441/infinity/"


#Region "Login"
    ''' <summary>
    ''' Token pair taken from the Data field of the authenticate response. Callers pass Token as the
    ''' bearer value to SendInvoice, EstelamInvoice and Ebtal.
    ''' </summary>
    Public Class AuthenticationModel
        Public Property Token As String
        Public Property RefreshToken As String
    End Class

    Public Class LoginViewModel
        Public Property UserName As String
        Public Property Password As String
    End Class


    Public Class estelam
        Public Property Data As String
    End Class

    ''' <summary>
    ''' Envelope that every endpoint's JSON is deserialized into. The methods below read Error
    ''' first: when it is True they show Message, and only when it is False do they use Data.
    ''' </summary>
    Friend Class Res(Of t)
        Public Property Data As t
        Public Property Message As String
        Public Property [Error] As Boolean
        Public Property Code As Object
        Public Property TraceId As Object

    End Class


    ''' <summary>
    ''' Posts the shared credentials as JSON and returns the token pair. It returns Nothing when the
    ''' request throws, when the HTTP status is not a success, or when the envelope reports Error,
    ''' after showing a message box in the first and last cases.
    ''' </summary>
    Public Shared Async Function Login() As Task(Of AuthenticationModel)

        Dim client As New HttpClient()
        ' This setting is process-wide, so it affects every connection the application opens, not
        ' only this client. Each method sets it again before its request.
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Dim path As String = Baseurl & "api/Users/Authenticate"
        Dim loginModel = New LoginViewModel() With {
            .UserName = userName,
            .Password = password
        }
        Dim value As String = Newtonsoft.Json.JsonConvert.SerializeObject(loginModel)
        Dim byteContent = System.Text.Encoding.UTF8.GetBytes(value)
        Dim content = New ByteArrayContent(byteContent)
        content.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/json")
        ' Declared without a type, so response is Object. The IsSuccessStatusCode and Content
        ' accesses below are then resolved at run time, and it stays Nothing if PostAsync throws.
        Dim response = Nothing
        Try
            ' Result blocks until the request completes. A failure surfaces here as an exception,
            ' which is caught and shown, so execution falls through to Return Nothing.
            response = client.PostAsync(path, content).Result
        Catch ex As Exception
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message.ToString)
        End Try
        If response IsNot Nothing AndAlso response.IsSuccessStatusCode Then
            Dim json As String = Await response.Content.ReadAsStringAsync()
            Dim ee = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Res(Of AuthenticationModel))(json)
            If ee.Error = True Then
                Dim g = MhclassLib.PersianMessageBox_Mhclass.Show("خطا در برقراری ارتباط با پایگاه مرکزی " + ee.Message)
            Else
                Return ee.Data
            End If

        End If
        Return Nothing

    End Function

#End Region

#Region "SendInvoice"
    Public Class InvoiceImportResult
        Public Property Status As Integer
        Public Property Description As String
        Public Property Title As String
        Public Property UniqueId As String
        Public Property TaxSerialNumber As String
        Public Property CommodityCode As String
        Public Property TrackingId As String
    End Class
    Public Class EstelamImportResult
        Public Property UniqueId As String
        Public Property TrackingId As String
        Public Property TaxSerialNumber As String
        Public Property Status As Integer
        Public Property StatusTitle As String
    End Class

    ''' <summary>
    ''' Posts the whole invoice list as one JSON array with the bearer token. On success it returns
    ''' the server's per-invoice results. An envelope error becomes a one-item list, and a
    ''' non-success HTTP status becomes Nothing, so callers must handle both shapes.
    ''' </summary>
    Public Shared Async Function SendInvoice(token As String, inv As List(Of Invoice), nove As String, nove_form As String) As Task(Of List(Of InvoiceImportResult))
        Dim client As New HttpClient()
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Dim invoices As List(Of Invoice) = inv
        Dim path As String = Baseurl & "api/TaxAdvancedInvoices/ImportInvoice"
        Dim value As String = Newtonsoft.Json.JsonConvert.SerializeObject(invoices)
        Dim byteContent = System.Text.Encoding.UTF8.GetBytes(value)
        Dim content = New ByteArrayContent(byteContent)
        content.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/json")
        ' The header is set on this method's own client only, so every call needs a fresh token
        ' argument.
        client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", token)
        Dim response = client.PostAsync(path, content).Result
        If response.IsSuccessStatusCode Then
            Dim json = Await response.Content.ReadAsStringAsync()

            ' Only when both nove is "XLS" and nove_form is "JSON" does a dialog open. It receives
            ' the request JSON, a dashed separator and the raw response through its Tag, and
            ' blocks until closed before parsing continues.
            If nove = "XLS" And nove_form = "JSON" Then
                Dim showjsoni As New showJsonMovadian()
                showjsoni.Tag = value.ToString + "-------------------------------" + json.ToString
                showjsoni.ShowDialog()
            End If

            Dim ee = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Res(Of List(Of InvoiceImportResult)))(json)
            If ee.Error = True Then

                Dim g = MhclassLib.PersianMessageBox_Mhclass.Show("خطا در برقراری ارتباط با پایگاه مرکزی " + ee.Message)
                ' Turns an envelope error into a single result with Status 1 and the server
                ' message as Description. The caller then receives a list instead of Nothing, and
                ' it can tell this case apart by that Status.
                Dim ls = New List(Of InvoiceImportResult)
                Dim result = New InvoiceImportResult
                result.Status = 1
                result.Description = ee.Message
                ls.Add(result)
                Return ls
            Else
                Return ee.Data
            End If
        Else

            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Queries the state of one invoice by its tax serial number. It returns the server's list on
    ''' success. It returns Nothing on a non-success status, and also after showing the message when
    ''' the envelope reports Error.
    ''' </summary>
    Public Shared Async Function EstelamInvoice(token As String, TaxSerialNumber As String) As Task(Of List(Of EstelamImportResult))
        Dim client As New HttpClient()
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Dim path As String = Baseurl & "api/TaxAdvancedInvoices/GetInvoice"
        ' Wraps the serial number in double quotes so the body is a bare JSON string literal, not
        ' an object. For example, ABC123 is sent as the seven-character-plus-quotes text "ABC123".
        Dim mm = "" & """" & TaxSerialNumber & """" & ""
        Dim value As String = mm
        Dim byteContent = System.Text.Encoding.UTF8.GetBytes(value)
        Dim content = New ByteArrayContent(byteContent)
        content.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/json")
        client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", token)
        Dim response = client.PostAsync(path, content).Result
        If response.IsSuccessStatusCode Then
            Dim json = Await response.Content.ReadAsStringAsync()
            Dim ee = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Res(Of List(Of EstelamImportResult)))(json)
            If ee.Error = True Then
                Dim g = MhclassLib.PersianMessageBox_Mhclass.Show("خطا در برقراری ارتباط با پایگاه مرکزی " + ee.Message)
            Else
                Return ee.Data
            End If

        Else

            Return Nothing
        End If

        ' Reached only after the Error branch has shown its message, because the other branches
        ' return earlier.
        Return Nothing
    End Function

#End Region

#Region "ebtal"


    Public Class InvoiceRevok
        Public Property uniqueId As String
        Public Property InvoiceNumber As String
        Public Property InvoiceDate As String
        Public Property invoiceType As Integer
        Public Property invoicePattern As Integer
        Public Property invoiceSubject As Integer
        Public Property ReferenceTaxSerialNumber As String
        Public Property Description As String
    End Class

    Public Class InvoiceRevokResult
        ''' <summary>
        ''' Fields missing from the response JSON keep these empty-string and zero defaults instead
        ''' of Nothing.
        ''' </summary>
        Public Property status As String = ""
        Public Property uniqueId As String = ""
        Public Property trakingId As String = ""
        Public Property invoiceType As Integer = 0
        Public Property taxSerialNumber As String = ""
        Public Property description As String = ""
        Public Property title As String = ""
    End Class

    ''' <summary>
    ''' Posts a list of revocation requests and returns the server's results. It follows the same
    ''' envelope handling as SendInvoice, except that here a non-success HTTP status can still open
    ''' the inspection dialog before Nothing is returned.
    ''' </summary>
    Public Shared Async Function Ebtal(token As String, inv As List(Of InvoiceRevok), nove As String) As Task(Of List(Of InvoiceRevokResult))
        Dim client As New HttpClient()
        System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
        Dim invoices As List(Of InvoiceRevok) = inv
        Dim path As String = Baseurl & "api/TaxAdvancedInvoices/CancellationInvoice"
        Dim value As String = Newtonsoft.Json.JsonConvert.SerializeObject(invoices)
        Dim byteContent = System.Text.Encoding.UTF8.GetBytes(value)
        Dim content = New ByteArrayContent(byteContent)
        content.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/json")
        client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", token)
        Dim response = client.PostAsync(path, content).Result
        If response.IsSuccessStatusCode Then


            Dim json = Await response.Content.ReadAsStringAsync()
            ' Unlike SendInvoice, only nove is checked here, so any "XLS" call shows the request
            ' and response JSON.
            If nove = "XLS" Then
                Dim showjsoni As New showJsonMovadian()
                showjsoni.Tag = value.ToString + "-------------------------------" + json.ToString
                showjsoni.ShowDialog()
            End If
            Dim ee = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Res(Of List(Of InvoiceRevokResult)))(json)
            If ee.Error = True Then
                Dim g = MhclassLib.PersianMessageBox_Mhclass.Show("خطا در برقراری ارتباط با پایگاه مرکزی " + ee.Message)
                Dim ls = New List(Of InvoiceRevokResult)
                Dim result = New InvoiceRevokResult
                ' status is a String property, so the Integer 1 is converted implicitly and
                ' callers see the text "1".
                result.status = 1
                result.description = ee.Message
                ls.Add(result)
                Return ls


            Else
                Return ee.Data
            End If
        Else

            If nove = "XLS" Then
                Dim showjsoni As New showJsonMovadian()
                ' On failure the dialog gets response.ToString, which describes the status code
                ' and headers rather than the body text.
                showjsoni.Tag = value.ToString + "-------------------------------" + response.ToString
                showjsoni.ShowDialog()
            End If
        End If

        Return Nothing
    End Function

#End Region

#Region "class"
    Public Class Invoice
        Public Property UniqueId As String
        Public Property BuyerType As Integer
        Public Property BuyerCompanyName As String
        Public Property BuyerFirstName As String
        Public Property BuyerLastName As String
        Public Property BuyerNationalCode As String
        Public Property BuyerEconomicCode As String
        Public Property BuyerPostalCode As String

        Public Property SaleType As Integer
        Public Property InvoiceNumber As String
        Public Property InvoiceDate As String
        Public Property ReferenceTaxSerialNumber As String
        Public Property InvoicePattern As Integer
        Public Property InvoiceType As Integer
        Public Property InvoiceSubject As Integer
        ''' <summary>
        ''' Newtonsoft serializes a TimeSpan as its standard text form, for example 14:30:00 for
        ''' half past two in the afternoon.
        ''' </summary>
        Public Property InvoiceTime As TimeSpan
        Public Property Description As String
        Public Property HasBuyerPaidTax As Boolean
        ''' <summary>
        ''' Nullable, so it serializes as JSON null when unset rather than 0.
        ''' </summary>
        Public Property FlightType As Integer?
        Public Property SellerCustomsDeclarationNumber As String
        Public Property SellerCustomsLicenseNumber As String
        Public Property SellerContractRegistrationNumber As String

        Public Property BillId As String

        Public Property Tax17 As String

        Public Property CooperationCode As String

        Public Property buyerPassportNumber As String

        Public Property buyerPhoneOrMobileNumber As String

        Public Property paymentType As Integer

        Public Property BuyerBranch As String

        ''' <summary>
        ''' Serialized as nested arrays inside each invoice object, so every item and payment
        ''' travels in the same request as its invoice.
        ''' </summary>
        Public Property InvoiceItems As List(Of InvoiceItem)
        Public Property InvoicePayments As List(Of InvoicePayment)
    End Class
    Public Class InvoicePayment
        ''' <summary>
        ''' Both type fields are nullable, so an unset value goes out as null, while PaymentAmount
        ''' and PaymentDate always carry a value.
        ''' </summary>
        Public Property paymentType As Integer?
        Public Property paymentCreditType As Integer?
        Public Property PaymentAmount As Decimal
        Public Property PaymentDate As Date
        Public Property SwitchNumber As String
        Public Property AcceptanceNumber As String
        Public Property TerminalNumber As String
        Public Property TraceNumber As String
        Public Property PayerCardNumber As String
        Public Property PayerNationalCode As String
        Public Property Description As String
    End Class
    Public Class InvoiceItem
        Public Property CommodityType As Integer
        Public Property CommodityCode As String
        Public Property Amount As Decimal
        Public Property UnitType As Integer
        ''' <summary>
        ''' Nullable, unlike the Decimal EquivalentAmount next to it, which always serializes, as 0
        ''' when not set.
        ''' </summary>
        Public Property EquivalentUnitType As Integer?
        Public Property EquivalentAmount As Decimal
        Public Property MoneyType As Integer
        Public Property EquivalentToRial As Decimal
        Public Property UnitPrice As Decimal
        Public Property Discount As Decimal
        Public Property TaxPercent As Decimal
        Public Property TaxPrice As Decimal
        Public Property DutyPercent As Decimal
        Public Property DutyPrice As Decimal
        Public Property DutyTitle As String
        Public Property CurrencyAmount As Decimal
        Public Property OtherLegalFundsTitle As String
        Public Property OtherLegalFundsPercent As Decimal
        Public Property OtherLegalFundsPrice As Decimal
        Public Property ConstructionWages As Decimal
        Public Property SaleProfit As Decimal
        Public Property BrokerCommission As Decimal
        Public Property BrokerContractNumber As String

    End Class

#End Region
    ''' <summary>
    ''' Matches the shape of a server-certificate validation callback. It returns True only when
    ''' validation reported no policy errors, so any name mismatch, chain problem or missing
    ''' certificate yields False.
    ''' </summary>
    Public Function AcceptAllCertificates(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
End Class
