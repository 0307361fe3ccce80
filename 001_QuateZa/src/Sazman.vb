' Wraps calls to a remote transport web service for a fare inquiry, a bill-of-lading trace-code
' lookup and a bill-of-lading insert, and formats eight-character dates. The two methods that open
' their own client first run the same gate. A value derived from co.ActiveDate and the first
' CompanyInf record must not be below today's Persian date as an integer, or they return the lock
' notice without any network call. Each then builds a TRNServiceClient from the shared binding and
' adress, sets decrypted credentials from co, and opens, calls and closes it. Faults are turned
' into text, and results come back as (value, message) tuples in which a non-empty message means
' failure.
Imports System.ServiceModel
Imports System.Text
Imports System.Windows
Imports QuateZa.SazmanService
Imports MhclassLib
Imports NobatClient

Partial Public Class Sazman


    ''' <summary>
    ''' Returns (price, error text). The price is filled only when the status is "OK", that is when
    ''' the inquiry brought no error text; otherwise the price is empty and the error text comes
    ''' back.
    ''' </summary>
    Public Shared Async Function OrfOstanPrice_Inquiry(OriginCode As Integer, DestCode As Integer, BargirCode As Long, KalaCode As Integer, weight As Double, isteraffic As Boolean) As Task(Of Tuple(Of String, String))
        Dim Result As Tuple(Of String, String)
        Dim r1 As String, r2 As String, r3 As String
        Dim r = Await Inquiry_OrfOstanPriceAsync(OriginCode, DestCode, BargirCode, KalaCode, weight, isteraffic)
        r1 = r.Item1
        r2 = r.Item2
        ' An empty error text becomes "OK". For example, ("1200000", "") gives ("1200000", "") and
        ' ("", "timeout") gives ("", "timeout"). An error text that is literally "OK" is also
        ' treated as success and returned as an empty error.
        r3 = If(r2 = "", "OK", r2)
        If r3 = "OK" Then
            Result = New Tuple(Of String, String)(r1, "")
        Else
            Result = New Tuple(Of String, String)("", r3)
        End If
        Return Result
    End Function


    Public Shared Async Function Inquiry_BarnamehTraceCode(shomarebarnameh As String, serialbarnameh As String) As Task(Of Tuple(Of String, String))
        Dim Result As Tuple(Of String, String)
        Dim str As String = ""
        Dim bl As New BillOfLading
        Dim r As String = ""
        Dim list = db.CompanyInf
        Dim item As CompanyInf = list.FirstOrDefault()
        Dim p = New MD.PersianDateTime.PersianDateTime(Now)
        Dim yearSazman As String = ""
        '------------------------------------------------------------------------------------------------------------------
        Try
            ' If no CompanyInf row exists or the conversion throws, the user is shown a message
            ' and the application is asked to shut down.
            yearSazman = Convert.ToInt32(co.ActiveDate / 2 - item.SazmanCode)
        Catch ex As Exception
            PersianMessageBox.Show("خطای سطح دسترسی" & co.ActiveDate & "نرم افزار بسته می شود." + vbCrLf + "لطفا با پشتیبان sellavio نت تماس بگیرید", "",,)
            Application.Current.Shutdown()
        End Try
        '------------------------------------------------------------------------------------------------------------------
        If Convert.ToInt32(yearSazman) < Convert.ToInt32(p.ToShortDateInt()) Then
            str = "اطلاعیه :سیستم قفل می باشد !!"
            Result = New Tuple(Of String, String)(r.ToString(), str)
            Return Result
        End If
        '--------------------------------------------
#Region "Service Call"
        Dim v As TRNServiceClient = Nothing
Innercall:
        Try


            Log("" & "-> مراجعه به وب سرویس استعلام آدرس دهی بارنامه توسط سازمان ")
            Dim strAdress = adress
            Dim b = binding
            v = New TRNServiceClient(b, strAdress)
            v.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            v.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            v.Open()
            ' CInt throws on a non-numeric bill number, and that lands in the general Exception
            ' catch, whose message becomes the returned text.
            r = Await v.Inquiry_BarnamehTraceCodeAsync(CInt(shomarebarnameh), serialbarnameh)
            v.Close()
        Catch ex As FaultException(Of ValidationFault)
            Dim fault = ex

            Dim sb = New StringBuilder()

            sb.AppendLine(fault.Message)

            ' Each validation item becomes one line "code | description". When khataFuc returns an
            ' interpretation, it is appended to that line and a header line is written before it,
            ' so the header repeats for every interpreted item.
            For Each item3 As ValidaitonFaultItem In fault.Detail.ValidaitonFaultItems

                Dim Result1 As String = khataFuc(item3.ErrorCode.ToString())
                If Result1 <> "" Then
                    sb.AppendLine("تفسیر کد خطا")
                    sb.AppendLine((item3.ErrorCode.ToString() & Constants.vbTab + "|") + Constants.vbTab + item3.ErrorDescription.ToString() & Constants.vbTab + "|" & Constants.vbTab & Result1)
                Else
                    sb.AppendLine((item3.ErrorCode.ToString() & Constants.vbTab + "|") + Constants.vbTab + item3.ErrorDescription.ToString())
                End If
            Next

            str += sb.ToString()

        Catch ex As FaultException(Of AccessControlFault)

            str += ex.Message.ToString()
        Catch ex As FaultException(Of ServiceInternalFault)

            str += ex.Message.ToString()
        Catch ex As FaultException(Of PersonInquiryFault)
            str += ex.Message.ToString()

        Catch exx2 As Exception
            str += exx2.Message.ToString()

        Finally
            ' This runs on every path, success included, and v is still Nothing when the failure
            ' happened before the client was constructed.
            AbortUnlessClosed(v)
        End Try
#End Region
        ' If the call failed, r is still empty. Callers must check the message text to tell
        ' failure from success.
        Result = New Tuple(Of String, String)(r.ToString(), str)
        Return Result

    End Function


    Public Shared Async Function InsertBillOfLading(bl As BillOfLading) As Task(Of Tuple(Of InquiryResponse, String))
        Dim str As String = ""
        ' Starting from an empty InquiryResponse means callers get a response object even on lock
        ' or failure, and they must read the message text to tell the cases apart.
        Dim r As InquiryResponse = New InquiryResponse
        Dim item As CompanyInf = (From c In db.CompanyInf Select c).FirstOrDefault()
        Dim p = New MD.PersianDateTime.PersianDateTime(Now)
        Dim yearSazman As String = ""
        '------------------------------------------------------------------------------------------------------------------
        Try
            yearSazman = Convert.ToInt32(co.ActiveDate / 2 - item.SazmanCode)
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطای سطح دسترسی" & 2 & 2 & "نرم افزار بسته می شود." + vbCrLf + "لطفا با پشتیبان sellavio نت تماس بگیرید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Application.Current.Shutdown()
        End Try
        '------------------------------------------------------------------------------------------------------------------
        If Convert.ToInt32(yearSazman) < Convert.ToInt32(p.ToShortDateInt()) Then
            str = "اطلاعیه :سیستم قفل می باشد !!"
            Return New Tuple(Of InquiryResponse, String)(r, str)
        End If
        '--------------------------------------------
        Dim v As TRNServiceClient = Nothing
        Try
            Log("" & "-> مراجعه به وب سرویس استعلام آدرس دهی بارنامه توسط سازمان ")
            v = New TRNServiceClient(binding, adress)
            v.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            v.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            v.Open()
            ' The BillOfLading is passed to the service as given, and any fault text builds up in
            ' str in the same way as in the trace-code inquiry.
            r = Await v.InsertBillOfLadingAsync(bl)
            v.Close()
        Catch fault As FaultException(Of ValidationFault)

            Dim sb = New StringBuilder()

            sb.AppendLine(fault.Message)

            For Each item3 As ValidaitonFaultItem In fault.Detail.ValidaitonFaultItems

                Dim Result1 As String = khataFuc(item3.ErrorCode.ToString())
                If Result1 <> "" Then
                    sb.AppendLine("تفسیر کد خطا")
                    sb.AppendLine((item3.ErrorCode.ToString() & Constants.vbTab + "|") + Constants.vbTab + item3.ErrorDescription.ToString() & Constants.vbTab + "|" & Constants.vbTab & Result1)
                Else
                    sb.AppendLine((item3.ErrorCode.ToString() & Constants.vbTab + "|") + Constants.vbTab + item3.ErrorDescription.ToString())
                End If
            Next

            str += sb.ToString()

        Catch ex As FaultException(Of AccessControlFault)

            str += ex.Message.ToString()
        Catch ex As FaultException(Of ServiceInternalFault)

            str += ex.Message.ToString()
        Catch ex As FaultException(Of PersonInquiryFault)
            str += ex.Message.ToString()

        Catch exx2 As Exception
            str += exx2.Message.ToString()

        Finally
            AbortUnlessClosed(v)
        End Try
        Return New Tuple(Of InquiryResponse, String)(r, str)

    End Function

    ''' <summary>
    ''' Turns an eight-character string into dot-separated groups of four, two and two characters,
    ''' so "14020315" becomes "1402.03.15". Any other length, including Nothing (for which Len gives
    ''' 0), is returned unchanged.
    ''' </summary>
    Public Shared Function tarikhSplit(text As String) As String

        If Len(text) = 8 Then
            Dim Result(2) As String
            Dim value = text
            Dim str As String = ""
            ' Characters are added to a buffer one at a time, and the buffer is moved into the
            ' next slot at indexes 3, 5 and 7, which end the three groups.
            For i = 0 To 7
                str += value(i)
                If i = 3 Then
                    Result(0) = str
                    str = ""
                End If
                If i = 5 Then
                    Result(1) = str
                    str = ""
                End If
                If i = 7 Then
                    Result(2) = str
                    str = ""
                End If
            Next
            Return Result(0) + "." + Result(1) + "." + Result(2)
        Else
            Return text
        End If
    End Function


End Class
