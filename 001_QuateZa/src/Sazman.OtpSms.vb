' Sends a one-time payment code and looks up a service price through a WCF client. Each call
' builds its own TRNServiceClient from the shared binding, adress and co values, sets a decrypted
' user name and password, opens the client, awaits one operation and closes it. AbortUnlessClosed
' runs in Finally whatever happened. Results come back as a tuple of (result text, error text)
' rather than as exceptions.
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Partial Public Class Sazman

    ''' <summary>
    ''' ارسال کد یکبار مصرف برای پرداخت
    ''' </summary>
    ''' <param name="mobilNo">شماره موبایل</param>
    ''' <param name="bedehkarId">وامخواه ملی</param>
    ''' <returns>محتوا پیغام و در صورت بروز خطا متن خطا را برمی گرداند</returns>
    Public Shared Async Function otpSMS(mobilNo As String, bedehkarId As Integer) As Task(Of Tuple(Of String, String))
        ' Kept as an Object holding "", so the ToString at the return yields an empty first item
        ' when setup fails before the call.
        Dim recivedOtp As Object = ""
        Dim innerExMessage As String = ""
        ' Starts as Nothing so the Finally block can run even when the constructor itself throws.
        Dim ts As SazmanService.TRNServiceClient = Nothing
        Try
            ts = New SazmanService.TRNServiceClient(binding, adress)

            ' Credentials are set before Open because a WCF client's credentials cannot be changed
            ' once its channel is open.
            ts.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            ts.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            ts.Open()
            ' This inner Catch takes every exception from the call, including service faults, and
            ' turns it into the first tuple item. The outer fault handlers therefore only see
            ' failures from creating, opening or closing the client.
            Try
                Await ts.SendOTPAsync(mobilNo, bedehkarId)
                recivedOtp = "کد یکبار مصرف ارسال شد"
            Catch ex As Exception
                recivedOtp = "پیغام خطا : " & ex.Message.ToString
            End Try
            ' If Close throws, the first item keeps the success text while the second item gets
            ' the error, so callers can receive both.
            ts.Close()

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim faultEx As FaultException(Of SazmanService.ValidationFault) = ex
            ' Each validation item adds one line, so a fault with two items gives two "code :
            ' description" lines, each ending in CRLF.
            For Each vItem In faultEx.Detail.ValidaitonFaultItems
                innerExMessage = innerExMessage & vItem.ErrorCode & " : " & vItem.ErrorDescription.ToString & vbCrLf
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            Dim faultEx As FaultException(Of SazmanService.AccessControlFault) = ex
            innerExMessage = innerExMessage & (faultEx.Message & vbCrLf)

        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            Dim faultEx As FaultException(Of SazmanService.ServiceInternalFault) = ex
            innerExMessage = innerExMessage & (faultEx.Message & vbCrLf)
        Catch ex As FaultException
            Dim faultEx As FaultException = ex
            innerExMessage = innerExMessage & (faultEx.Message & vbCrLf)
        Catch exc As Exception
            innerExMessage = innerExMessage & (exc.Message & vbCrLf)
        Finally
            AbortUnlessClosed(ts)
        End Try

        ' An empty second item means no failure outside the call itself.
        Return New Tuple(Of String, String)(recivedOtp.ToString, innerExMessage)

    End Function
    ''' <summary>
    ''' استعلام قیمت خدمت
    ''' </summary>
    ''' <param name="TakingServiceCode">کد خدمت</param>
    ''' <param name="TakingServiceRelNo">نوع دریافت (شاخص سازمان)</param>
    ''' <param name="BedehkarId">وامخواه (شاخص سازمانی)</param>
    ''' <param name="Year">سال مراجعه (شاخص سازمانی)</param>
    ''' <param name="Quantity">تعداد یا مساحت</param>
    ''' <returns>کد قیمت، متن خطا</returns>
    Private Shared Async Function Inquiry_OrfOstanPriceAsync(TakingServiceCode As Integer, TakingServiceRelNo As Integer, BedehkarId As Long, Year As Integer, Quantity As Double, visitCaseDataGridCorrect As Boolean) As Task(Of Tuple(Of String, String))
        Dim innerExMessage As String = ""
        Dim KeyPriceCode As String = ""
        ' Same client lifecycle as otpSMS; here the whole call result is reduced to its Price
        ' converted to text.
        Dim ts As SazmanService.TRNServiceClient = Nothing
        Try
            ts = New SazmanService.TRNServiceClient(binding, adress)

            ts.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            ts.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            ts.Open()
            Try
                ' The call is awaited until the service answers. On any failure KeyPriceCode stays
                ' empty.
                KeyPriceCode = (Await ts.Inquiry_OrfOstanPriceAsync(TakingServiceCode, TakingServiceRelNo, BedehkarId, Year, Quantity, Nothing, visitCaseDataGridCorrect)).Price.ToString
            Catch ex As Exception
                ' Unlike otpSMS, a call failure here goes into the second tuple item.
                innerExMessage = "پیغام خطا : " & ex.Message.ToString
            End Try
            ' A Close failure after a successful call leaves a price in the first item and an
            ' error in the second.
            ts.Close()

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim faultEx As FaultException(Of SazmanService.ValidationFault) = ex
            For Each vItem In faultEx.Detail.ValidaitonFaultItems
                innerExMessage = innerExMessage & vItem.ErrorCode & " : " & vItem.ErrorDescription.ToString & vbCrLf
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            Dim faultEx As FaultException(Of SazmanService.AccessControlFault) = ex
            innerExMessage = innerExMessage & (faultEx.Message & vbCrLf)

        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            Dim faultEx As FaultException(Of SazmanService.ServiceInternalFault) = ex
            innerExMessage = innerExMessage & (faultEx.Message & vbCrLf)
        Catch ex As FaultException
            Dim faultEx As FaultException = ex
            innerExMessage = innerExMessage & (faultEx.Message & vbCrLf)
        Catch exc As Exception
            innerExMessage = innerExMessage & (exc.Message & vbCrLf)
        Finally
            AbortUnlessClosed(ts)
        End Try

        ' Callers get "" as the price whenever the call did not return.
        Return New Tuple(Of String, String)(KeyPriceCode, innerExMessage)

    End Function
End Class
