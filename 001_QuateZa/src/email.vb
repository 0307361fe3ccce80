' Sends an HTML mail over SMTP with SSL and returns a status text for the caller, optionally
' embedding an image in the body. sendemail reads server settings from a four-item array and
' splits a star-separated recipient list. When an image is wanted, it first calls generateChap and
' then links a JPEG from the Export folder into the HTML by content ID.
Imports System.Net.Mail

Public Class email
    Shared Function sendemail(emailaddress() As String, message As String, emails As String, subject As String, bbb As Csms.betweenform_sms) As String

        Dim shakhes As Boolean = False
        ' The image is added only when bbb is given and the message does not already contain an
        ' escaped link tag.
        If Not IsNothing(bbb) And Not message.Contains("&lt;a href") Then
            shakhes = generateChap(bbb)
        End If

        Dim _SmtpClient As New SmtpClient
        _SmtpClient.UseDefaultCredentials = True
        ' The array holds host (0), port (1), the user name, which is also the sender address (2),
        ' and the password (3).
        _SmtpClient.Credentials = New System.Net.NetworkCredential(emailaddress(2), emailaddress(3))
        _SmtpClient.Port = Convert.ToInt32(emailaddress(1))
        _SmtpClient.Host = emailaddress(0)
        _SmtpClient.EnableSsl = True
        Dim _MailMessage As New MailMessage()
        _MailMessage.From = New MailAddress(emailaddress(2), "پشتیبان سامانه")
        Dim emailresult As String = Nothing
        Dim passwoedresult As String = Nothing
        Dim s As String = emails
        Dim a As String()
        Dim emailstring As New List(Of String)
        a = s.Split("*"c)
        For Each elm As String In a
            If elm <> "" Then
                emailstring.Add(elm)
            End If
        Next
        Dim cleannul = (From sp In emailstring.AsEnumerable Where Not String.IsNullOrEmpty(sp)).ToList
        emailstring = emailstring.Distinct.ToList
        For Each eml As String In emailstring
            _MailMessage.To.Add(eml)
        Next
        _MailMessage.Subject = subject

        _MailMessage.IsBodyHtml = True
        If shakhes = True Then
            message = message + "<br>---------------------------<br>" + "<img src='cid:myImageID'>"
            ' The JPEG is expected at BaseDirectory\Export\<ShomareBarname>.jpg by the time this
            ' line runs.
            Dim inline = New LinkedResource(System.AppDomain.CurrentDomain.BaseDirectory + "Export\" + bbb.ShomareBarname.ToString + ".jpg")
            inline.ContentId = "myImageID"
            Dim mediaType As String = "image/jpg"
            inline.ContentType.MediaType = mediaType
            inline.TransferEncoding = System.Net.Mime.TransferEncoding.Base64
            inline.ContentType.Name = inline.ContentId + ".jpg"
            inline.ContentLink = New Uri("cid:" + inline.ContentId)
            Dim av = AlternateView.CreateAlternateViewFromString(message, Nothing, "text/html")
            av.LinkedResources.Add(inline)
            Dim av2 = AlternateView.CreateAlternateViewFromString(message)
            _MailMessage.AlternateViews.Add(av2)
            ' The HTML view carrying the image is added last, so clients that follow MIME
            ' alternative order prefer it over the plain view.
            _MailMessage.AlternateViews.Add(av)
        Else
            _MailMessage.Body = message
        End If

        Try
            _SmtpClient.Send(_MailMessage)
            _MailMessage = Nothing
            _SmtpClient = Nothing
            Return "ایمیل شما با موفقیت ارسال شد."

        Catch ex As SmtpException
            Return "متاسفانه مشکلی در ارسال ایمیل بوجود آمده است لطفا مشخصات مربوط به ایمیل ارسال کننده را کنترل نمایید."

        End Try
    End Function
    Shared Function generateChap(bbb As Csms.betweenform_sms) As Boolean
        Dim company As CompanyInf = (From cp In Csms.db.CompanyInf Select cp).FirstOrDefault
        PrintChap.barnamehSystemi(bbb.idbarnameh, "Export\", company.chapkind, True, True)
        ' Returns True whenever barnamehSystemi returns without throwing.
        Return True
    End Function


End Class
