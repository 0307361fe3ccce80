''' <summary>
''' Wraps a remote SMS web service: it reads the account balance, opens a top-up page and submits
''' send requests, each keyed by the id transformed through hash. get_balance and sendsms build a
''' form-style query string, send it both in the URL and as the POST body, and deserialize the JSON
''' reply with Newtonsoft.Json into balance or sms_class_result. add_balance hands a URL to the
''' system's default handler instead of sending a request. split_type turns a comma-separated flag
''' string into a type_sms.
''' </summary>
Public Class Csms
    Public Shared db As New QuateZaEntities
    Class betweenform_sms
        Public tarikhsodoor As String
        Public tarikhsodoor_link As String
        Public hooshmanVasile As String
        Public codemellidriver1 As String
        Public SazmanCode As String
        Public type As String
        Public mob_f As String
        Public mob_g As String
        Public mob_d1 As String
        Public mob_d2 As String
        Public nameSender As String
        Public namegirande As String
        Public NameDriver1 As String
        Public NameDriver2 As String
        Public ShomareBarname As String
        Public companyname As String
        Public mob2 As String
        Public idbarnameh As String
        Public text As String
    End Class

    ''' <summary>
    ''' Filled from the service's JSON reply by Newtonsoft.Json, which matches member names without
    ''' regard to case; any field missing from the reply keeps its default of False, 0 or Nothing.
    ''' </summary>
    Class sms_class_result
        Public success As Boolean
        Public message As String
        Public success_f As Boolean
        Public success_g As Boolean
        Public success_d1 As Boolean
        Public success_d2 As Boolean
        Public pricekol As Decimal
        Public countpage As Integer
    End Class
    ''' <summary>
    ''' Built only by split_type, whose fallback for bad input is every flag False except confirm.
    ''' </summary>
    Class type_sms
        Public sabtnahai As Boolean
        Public ebtal As Boolean
        Public f As Boolean
        Public g As Boolean
        Public d1 As Boolean
        Public d2 As Boolean
        Public confirm As Boolean
    End Class

    ''' <summary>
    ''' Filled from the get_balance JSON reply; fq arrives as a string and is not parsed here.
    ''' </summary>
    Class balance
        Public success As Boolean
        Public fq As String
    End Class

    Public Shared Function split_type(ByVal type As String) As type_sms
        Dim c As New type_sms

        Try
            ' RemoveEmptyEntries shifts positions, so "True,,False" puts False at index 1; at
            ' least seven entries are needed, e.g. "True,False,True,True,False,False,False".
            Dim cs() As String = type.Split(",".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            c.sabtnahai = CBool(cs(0))
            c.ebtal = CBool(cs(1))
            c.f = CBool(cs(2))
            c.g = CBool(cs(3))
            c.d1 = CBool(cs(4))
            c.d2 = CBool(cs(5))
            c.confirm = CBool(cs(6))
            Return c
        Catch ex As Exception
            c.sabtnahai = False
            c.ebtal = False
            c.f = False
            c.g = False
            c.d1 = False
            c.d2 = False
            c.confirm = True
            Return c
        End Try
    End Function
    Public Shared Function get_balance(ByVal id As String) As balance
        Dim str As String = "action=get_balance&id=" + hash(id)
        Dim data = System.Text.Encoding.ASCII.GetBytes(str)
        ' The same query string is both the URL query and the POST body written below.
        Dim URL As New Uri("http://sms-service.example/app/sms.php?" + str)

        Dim req As Net.HttpWebRequest = CType(Net.WebRequest.Create(URL), Net.HttpWebRequest)
        req.Method = "POST"
        req.ContentType = "application/x-www-form-urlencoded"

        req.ContentLength = data.Length
        Using stream = req.GetRequestStream()
            stream.Write(data, 0, data.Length)
        End Using

        ' Connection and HTTP errors raised by GetResponse are not caught here and reach the
        ' caller.
        Using res As Net.HttpWebResponse = CType(req.GetResponse(), Net.HttpWebResponse)
            Using sr As New IO.StreamReader(res.GetResponseStream)
                Dim _responseText As String = sr.ReadToEnd()
                Dim temp = Newtonsoft.Json.JsonConvert.DeserializeObject(Of balance)(_responseText)
                Return temp
            End Using
        End Using
    End Function

    Public Shared Function add_balance(ByVal id As String, ByVal mablagh As Decimal) As Boolean
        ' mablagh goes in through Decimal.ToString, so its format follows the current culture.
        Dim str As String = "http://sms-service.example/?id=" + hash(id) + "&mablagh=" + mablagh.ToString
        Try
            System.Diagnostics.Process.Start(str)
            Return True
        Catch ex As ComponentModel.Win32Exception
            ' Only this Win32 error code shows the Persian no-internet message; other Win32 errors
            ' return False silently, and exceptions of any other type propagate.
            If ex.ErrorCode = -2147467259 Then
                MhclassLib.PersianMessageBox_Mhclass.Show("شما به اینترنت متصل نمی باشید ،لطفا با اینترنت متصل شوید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Return False
            End If
        End Try
        Return False
    End Function

    Public Shared Function sendsms(ByVal token As String, ByVal action As String, ByVal person_f As String, ByVal person_g As String, ByVal person_d1 As String, ByVal person_d2 As String, ByVal p_s As String, ByVal p_g As String, ByVal p_d1 As String, ByVal p_d2 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String) As sms_class_result

        ' The string begins with the same prefix as get_balance; the caller's action is then
        ' appended as a second action parameter.
        Dim str As String = "action=get_balance&id=" + hash(token)
        str += "&action=" + action

        ' In VB, Nothing compares equal to "", so a Nothing or empty recipient is left out of the
        ' query entirely.
        If person_f <> "" Then str += "&person_f=" + Uri.EscapeDataString(person_f)
        If person_g <> "" Then str += "&person_g=" + Uri.EscapeDataString(person_g)
        If person_d1 <> "" Then str += "&person_d1=" + Uri.EscapeDataString(person_d1)
        If person_d2 <> "" Then str += "&person_d2=" + Uri.EscapeDataString(person_d2)

        ' Unlike the recipients, every p_ and p parameter is always sent, with Nothing turned into
        ' an empty value before escaping.
        str += "&p_s=" + Uri.EscapeDataString(If(p_s, ""))
        str += "&p_g=" + Uri.EscapeDataString(If(p_g, ""))
        str += "&p_d1=" + Uri.EscapeDataString(If(p_d1, ""))
        str += "&p_d2=" + Uri.EscapeDataString(If(p_d2, ""))

        str += "&p2=" + Uri.EscapeDataString(If(p2, ""))
        str += "&p3=" + Uri.EscapeDataString(If(p3, ""))
        str += "&p4=" + Uri.EscapeDataString(If(p4, ""))
        str += "&p5=" + Uri.EscapeDataString(If(p5, ""))
        str += "&p6=" + Uri.EscapeDataString(If(p6, ""))
        str += "&p7=" + Uri.EscapeDataString(If(p7, ""))

        ' ASCII is enough for the escaped values because Uri.EscapeDataString percent-encodes any
        ' non-ASCII text.
        Dim data = System.Text.Encoding.ASCII.GetBytes(str)
        Dim URL As New Uri("http://sms-service.example/app/sms.php?" + str)

        Dim req As Net.HttpWebRequest = CType(Net.WebRequest.Create(URL), Net.HttpWebRequest)
        req.Method = "POST"
        req.ContentType = "application/x-www-form-urlencoded"

        req.ContentLength = data.Length
        Using stream = req.GetRequestStream()
            stream.Write(data, 0, data.Length)
        End Using

        Using res As Net.HttpWebResponse = CType(req.GetResponse(), Net.HttpWebResponse)
            Using sr As New IO.StreamReader(res.GetResponseStream)
                Dim _responseText As String = sr.ReadToEnd()
                Dim temp = Newtonsoft.Json.JsonConvert.DeserializeObject(Of sms_class_result)(_responseText)
                Return temp
            End Using
        End Using

    End Function

    Public Shared Function hash(ByVal id As String) As String
        Try
            ' Only the first seven characters are used; a shorter id makes Substring throw, and a
            ' non-numeric one makes ToInt64 throw, so both return "".
            id = id.Substring(0, 7)
            Dim idd As Int64 = Convert.ToInt64(id)
            ' Net change is −357, e.g. id "12345678" → "1234567" → 1234567 + 2 − 365 + 6 =
            ' 1234210, whose text is then UTF-8 encoded and Base64'd.
            idd = idd + 2
            idd = idd - 365
            idd = idd + 6
            Dim a As String = idd.ToString
            Dim b As Byte() = System.Text.Encoding.UTF8.GetBytes(a)
            Dim c As String = Convert.ToBase64String(b)
            Return c

        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
