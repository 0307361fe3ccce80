''' <summary>
''' Sends one-time codes by text message through the program's SMS service, the one Csms uses.
''' </summary>
Public Class Payamak3

    ''' <summary>
    ''' Sends the code to the mobile number in the service's template; the template's {1} is
    ''' replaced by the code. True when the service reports the message sent, False on a refusal
    ''' or any failure to reach it.
    ''' </summary>
    Public Function sendtokenPayamakNew(ByVal key As String, ByVal mobile As String, ByVal template As String, ByVal code As String) As Boolean
        Try
            Dim str As String = "action=send_token&key=" & Uri.EscapeDataString(key) &
                                "&mobile=" & Uri.EscapeDataString(mobile) &
                                "&template=" & Uri.EscapeDataString(template) &
                                "&code=" & Uri.EscapeDataString(code)
            Dim data = System.Text.Encoding.ASCII.GetBytes(str)
            Dim req As Net.HttpWebRequest = CType(Net.WebRequest.Create(New Uri("http://sms-service.example/app/sms.php")), Net.HttpWebRequest)
            req.Method = "POST"
            req.ContentType = "application/x-www-form-urlencoded"
            req.ContentLength = data.Length
            Using stream = req.GetRequestStream()
                stream.Write(data, 0, data.Length)
            End Using
            Using res As Net.HttpWebResponse = CType(req.GetResponse(), Net.HttpWebResponse)
                Dim sr As New IO.StreamReader(res.GetResponseStream)
                Dim answer = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Csms.sms_class_result)(sr.ReadToEnd())
                Return answer IsNot Nothing AndAlso answer.success
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
