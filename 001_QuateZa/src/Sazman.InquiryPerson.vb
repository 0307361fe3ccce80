' Queries a remote WCF service for the registration details of a real person by national code, or
' of a legal entity by national ID. Each of the two shared async functions builds its own
' TRNServiceClient from the shared binding and adress values and sets credentials decrypted from
' settings on co. It then opens the channel, awaits one inquiry call, closes the channel and reads
' the returned InquiryResultCnt. Every failure is turned into text rather than rethrown, so
' callers must check the Boolean and the message in the returned tuple.
Imports Microsoft.VisualBasic.CompilerServices



Imports QuateZa.SazmanService
Imports System.ServiceModel

Partial Public Class Sazman


#Region "بررسی اطلاعات شخص حقیقی از سازمان برنامه"

#Enable Warning BC42105 ' تابعی که قسمتی از کد آن یک مقدار برمی‌گرداند

    ''' <summary>
    ''' Returns Item1 = name, Item2 = last name, Item3 = exception messages and Item4 = whether the
    ''' service reported success; Item3 stays empty unless an exception was caught.
    ''' </summary>
    Public Shared Async Function Inquiry_RealPerson2(NatCode As String) As Task(Of Tuple(Of String, String, String, Boolean))
        Dim msg As String = "", msgReport As String = "", active As String = "", LName As String = ""
        Dim Shode As Boolean = False
        Dim res As InquiryResultCnt



        Try
            ' A new client is built for each call, so concurrent inquiries share only binding,
            ' adress and the credential settings.
            Dim trnSvc As New TRNServiceClient(binding, adress) 'تعریف کردن سرویس من

            ' The credentials must be set before Open, because WCF client credentials become
            ' read-only once the channel is opened.
            trnSvc.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True) 'باز کردن یوزرنیم و پسورد من
            trnSvc.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            Try
                trnSvc.Open() 'باز کردن ارتباط با سرویس 
                res = New InquiryResultCnt
                res = Await trnSvc.Inquiry_RealPersonAsync(NatCode) 'فراخوانی متد 

                trnSvc.Close() 'بستن ارتباط با سرویس
            Finally
                ' Sits in Finally so it runs whether Open, the awaited call or Close threw, before
                ' the outer Catch blocks turn the error into text.
                AbortUnlessClosed(trnSvc)
            End Try

            ' IsSuccessful alone decides Item4, and the name fields below are read whether or not
            ' it is set.
            If res.IsSuccessful Then
                Shode = True
                msgReport &= "شما با موفقیت احراز اصالت شدید ."
            Else
                Shode = False
                msgReport &= "شما در سربرگ برنامه ملی کسب و کار ها ثبت نشده اید"
            End If
            msgReport &= vbCrLf & "اطلاعات اولیه در زیر آمده است:"

            ' When the name is Nothing the block is skipped and active keeps its initial empty
            ' string, so the caller gets "" either way.
            If Not res.Name = "" Or Not IsNothing(res.Name) Then
                active = res.Name
                msgReport &= vbCrLf & " نام : " & res.Name & vbCrLf
            End If

            ' LName follows the same rule as active, so a missing last name comes back as an empty
            ' string.
            If Not res.LastName = "" Or Not IsNothing(res.LastName) Then
                LName = res.LastName
                msgReport &= vbCrLf & " نام خانوادگی : " & res.LastName & vbCrLf
            End If

            If Not res.FullAddress = "" Or Not IsNothing(res.FullAddress) Then
                msgReport &= res.FullAddress & vbCrLf
            End If

            ' WarningDesc and ErrorDesc go only into the report text, not into msg, so a lookup
            ' that ends with IsSuccessful False still returns an empty Item3.
            If Not res.WarningDesc = "" Then
                msgReport &= res.WarningDesc & vbCrLf
            End If

            If Not res.ErrorDesc = "" Then
                msgReport &= res.ErrorDesc & vbCrLf
            End If

        Catch ex As System.ServiceModel.FaultException(Of ValidationFault)
            Dim fex As FaultException(Of ValidationFault) = ex
            ' Each validation item adds one line of the form code==>description, so a fault with
            ' two items yields two lines.
            For Each fault As ValidaitonFaultItem In fex.Detail.ValidaitonFaultItems
                msg &= fault.ErrorCode & "==>" & fault.ErrorDescription.ToString & vbCrLf
            Next
        Catch ex As System.ServiceModel.FaultException(Of AccessControlFault)
            Dim fex As FaultException(Of AccessControlFault) = ex
            msg &= fex.Message & vbCrLf
        Catch ex As System.ServiceModel.FaultException(Of ServiceInternalFault)
            Dim fex As FaultException(Of ServiceInternalFault) = ex
            msg &= fex.Message & vbCrLf
        Catch ex As System.ServiceModel.FaultException
            ' The untyped FaultException clause follows the three typed ones because VB uses the
            ' first Catch that matches; placed earlier, it would catch the typed faults too.
            Dim fex As FaultException = ex
            msg &= fex.Message & vbCrLf
        Catch ex As System.Exception
            msg &= ex.Message & vbCrLf

        End Try
        ' The tuple is built after the Try, so it is returned on both the success path and every
        ' error path.
        Return New Tuple(Of String, String, String, Boolean)(active, LName, msg, Shode)
    End Function


#Enable Warning BC42105 ' تابعی که قسمتی از کد آن یک مقدار برمی‌گرداند

#End Region

#Region "بررسی اطلاعات شخص حقوقی از سازمان برنامه"
    ''' <summary>
    ''' Mirrors Inquiry_RealPerson2 step for step but calls Inquiry_LegalPersonAsync, so the same
    ''' Name and LastName fields fill Item1 and Item2; a change to the parsing or error handling of
    ''' one function should be made in both.
    ''' </summary>
    Public Shared Async Function Inquiry_LegalPerson2(NationalID As String) As Task(Of Tuple(Of String, String, String, Boolean))
        Dim msg As String = "", msgReport As String = "", active As String = "", LName As String = ""
        Dim Shode As Boolean = False
        Dim res As InquiryResultCnt

#Enable Warning BC42105 ' تابعی که قسمتی از کد آن یک مقدار برمی‌گرداند
        Try
            Dim trnSvc As New TRNServiceClient(binding, adress) 'تعریف کردن سرویس من

            trnSvc.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True) 'باز کردن یوزرنیم و پسورد من
            trnSvc.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            Try
                trnSvc.Open() 'باز کردن ارتباط با سرویس 
                res = Await trnSvc.Inquiry_LegalPersonAsync(NationalID) 'فراخوانی متد 

                trnSvc.Close() 'بستن ارتباط با سرویس
            Finally
                AbortUnlessClosed(trnSvc)
            End Try

            If res.IsSuccessful Then
                Shode = True
                msgReport &= "شما با موفقیت احراز اصالت شدید ."
            Else
                Shode = False
                msgReport &= "شما در سربرگ برنامه ملی کسب و کار ها ثبت نشده اید"
            End If
            msgReport &= vbCrLf & "اطلاعات اولیه در زیر آمده است:"

            If Not res.Name = "" Or Not IsNothing(res.Name) Then
                active = res.Name
                msgReport &= vbCrLf & " نام : " & res.Name & vbCrLf
            End If

            If Not res.LastName = "" Or Not IsNothing(res.LastName) Then
                LName = res.LastName
                msgReport &= vbCrLf & " نام خانوادگی : " & res.LastName & vbCrLf
            End If

            If Not res.FullAddress = "" Or Not IsNothing(res.FullAddress) Then
                msgReport &= res.FullAddress & vbCrLf
            End If

            If Not res.WarningDesc = "" Then
                msgReport &= res.WarningDesc & vbCrLf
            End If

            If Not res.ErrorDesc = "" Then
                msgReport &= res.ErrorDesc & vbCrLf
            End If

        Catch ex As System.ServiceModel.FaultException(Of ValidationFault)
            Dim fex As FaultException(Of ValidationFault) = ex
            For Each fault As ValidaitonFaultItem In fex.Detail.ValidaitonFaultItems
                msg &= fault.ErrorCode & "==>" & fault.ErrorDescription.ToString & vbCrLf
            Next
        Catch ex As System.ServiceModel.FaultException(Of AccessControlFault)
            Dim fex As FaultException(Of AccessControlFault) = ex
            msg &= fex.Message & vbCrLf
        Catch ex As System.ServiceModel.FaultException(Of ServiceInternalFault)
            Dim fex As FaultException(Of ServiceInternalFault) = ex
            msg &= fex.Message & vbCrLf
        Catch ex As System.ServiceModel.FaultException
            Dim fex As FaultException = ex
            msg &= fex.Message & vbCrLf
        Catch ex As System.Exception
            ' As in the real-person function, an exception becomes text in msg and leaves the
            ' success flag False.
            msg &= ex.Message & vbCrLf

        End Try

        Return New Tuple(Of String, String, String, Boolean)(active, LName, msg, Shode)
    End Function

#Enable Warning BC42105 ' تابعی که قسمتی از کد آن یک مقدار برمی‌گرداند

#End Region

End Class
