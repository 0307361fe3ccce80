' Asks a remote WCF transport service for the bill of lading tied to a vehicle plaque number and
' serial, then flattens the reply into one text report. The result is a tuple: Item1 holds the
' report and Item2 holds error text. The report is split into sections headed by a title wrapped
' in '@', and each entry is "label : value" ending in '#'. Nearly every field is read in its own
' Try, so a missing part of the reply writes the placeholder "نامشخص" and the report carries on.
' Service faults and other failures go into the error text, and the Finally block closes or aborts
' the client on every exit path.
Imports System.ServiceModel

Partial Public Class Sazman

    ''' <summary>
    ''' Item2 stays empty unless one of the Catch blocks runs. Item2 can hold an error while Item1
    ''' also holds a partial report, for example when the unguarded company-code line throws after
    ''' the first section header has been written.
    ''' </summary>
    Public Shared Async Function GetBillOfLadingByPlaque(plaqueNumber As String, plaqueSerial As String) As Task(Of Tuple(Of String, String))
        Dim errorString As String = ""
        Dim res As String = ""
        ' The client starts as Nothing so that Finally can tell when construction itself failed
        ' and there is no client to close.
        Dim cli As SazmanService.TRNServiceClient = Nothing
        ' Declared without a type, so data is Object and every member access below is late-bound.
        ' A missing member, or a Nothing parent object, throws at run time, and the Try around
        ' each field turns that into the placeholder.
        Dim data
        Try
            ' Built from the shared binding and adress members of the class, so every call targets
            ' the same endpoint.
            cli = New SazmanService.TRNServiceClient(binding, adress)
            ' The user name and password have to be set before Open, because WCF makes client
            ' credentials read-only once the channel is opened.
            cli.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            cli.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            ' An exception from Open is not a fault from the operation, so it goes to the last
            ' generic Catch and its message becomes the error text.
            cli.Open()
            Try
                ' Any failure of this call other than a service fault gets this one generic
                ' message and an empty report. Service faults go to the typed fault handlers at
                ' the end.
                data = Await cli.GetBillOfLadingByPlaqueAsync(plaqueNumber, plaqueSerial)
            Catch ex As Exception When Not TypeOf ex Is FaultException
                errorString += " خطایی در عملیات وجود دارد یا ناوگان غیر فعال است " & vbCrLf
                ' Returning from inside the outer Try still runs Finally, so the client is closed
                ' or aborted on this early exit too. Item1 is empty here.
                Return New Tuple(Of String, String)(res, errorString)
            End Try

            ' The report format is a section title wrapped in '@' followed by entries that each
            ' end with '#'. A consumer that splits on these characters depends on the exact order
            ' and labels written below.
            res += "@اطلاعات شرکت@"
            ' Unlike the other fields, this line has no Try of its own. If Company is Nothing, the
            ' exception skips the rest of the report and reaches the outer generic Catch, and the
            ' caller gets only the first section header plus an error message.
            res += "کد شرکت : " & data.Company.Code.ToString() & "#"
            Try
                ' Concatenating with & turns a Nothing Name into an empty string, so the
                ' placeholder appears only when Company itself is missing. Fields that call
                ' .ToString(), like the next ones, get the placeholder even when only the leaf
                ' value is Nothing.
                res = res & "نام شرکت" & " : " & data.Company.Name & "#"
            Catch ex As Exception
                res += "نام شرکت : نامشخص#"
            End Try
            Try
                res += "کد شهر قرارگیری شرکت : " & data.Company.LOCATION.ToString() & "#"
            Catch ex As Exception
                res += "کد شهر قرارگیری شرکت : نامشخص#"
            End Try
            Try
                res += "کد ملی : " & data.Company.NationalCode.ToString() & "#"
            Catch ex As Exception
                res += "کد ملی : نامشخص#"
            End Try
            Try
                res += "نام بیمه : " & data.Company.Branch.Name.ToString() & "#"
            Catch ex As Exception
                res += "نام بیمه : نامشخص#"
            End Try

            res += "@اطلاعات بارنامه@"
            Try
                ' Day, month and year are copied into a fresh PersianDate. If IssuDate is Nothing,
                ' the first read throws and the placeholder is written instead.
                Dim issueDate As New SazmanService.PersianDate()
                issueDate.Day = data.IssuDate.Day
                issueDate.Month = data.IssuDate.Month
                issueDate.Year = data.IssuDate.Year
                ' CInt makes the month print as a number. The parts are joined with no zero
                ' padding, so month 5 prints as "5", not "05".
                res = res & "تاریخ صدور بارنامه : " & issueDate.Year & "/" & CInt(issueDate.Month) & "/" & issueDate.Day & "#"
            Catch ex As Exception
                res += "تاریخ صدور بارنامه : نامشخص#"
            End Try
            Try
                res = res & "شماره بارنامه" & " : " & data.Number & "#"
            Catch ex As Exception
                res += "شماره بارنامه : نامشخص#"
            End Try
            Try
                res = res & "سریال بارنامه" & " : " & data.Serial & "#"
            Catch ex As Exception
                res += "سریال بارنامه : نامشخص#"
            End Try
            Try
                Dim status As SazmanService.BillOfLadingStatus = Nothing
                status = data.Status
                ' The status is compared by its text form. Only the value named "Registerd" gets a
                ' translated label; every other status prints its own name unchanged.
                If status.ToString() = "Registerd" Then
                    res += "وضعیت بارنامه : ثبت شده#"
                Else
                    res += "وضعیت بارنامه : " & status.ToString() & "#"
                End If
            Catch ex As Exception
                res += "وضعیت بارنامه : نامشخص#"
            End Try
            Try
                res = res & "کد رهگیری بارنامه" & " : " & data.TraceCode & "#"
            Catch ex As Exception
                res += "کد رهگیری بارنامه : نامشخص#"
            End Try
            Try
                res += "هزینه حمل : " & data.Cost.ToString() & "#"
            Catch ex As Exception
                res += "هزینه حمل : نامشخص#"
            End Try

            res += "@اطلاعات کالا@"
            Try
                res = res & "کد نوع حمل و نقل" & " : " & data.TransitTypecode & "#"
            Catch ex As Exception
                res += "کد نوع حمل و نقل : نامشخص#"
            End Try
            Try
                res = res & "نوع حمل و نقل" & " : " & data.TransitTypeTitle & "#"
            Catch ex As Exception
                res += "نوع حمل و نقل : نامشخص#"
            End Try
            ' This block has an empty Catch. If GoodInfoList is Nothing or cannot be added to a
            ' List(Of GoodFullInfo), no goods lines are written at all, not even a placeholder.
            Try
                Dim goods As New List(Of SazmanService.GoodFullInfo)
                goods.AddRange(data.GoodInfoList)
                ' Goods are numbered from 1 in their headers. Each good is framed by extra '#'
                ' separators, which leave empty entries between goods.
                For i As Integer = 0 To goods.Count - 1
                    Try
                        res += "#"
                        res += "----- کالا شماره " & (i + 1).ToString() & " -----#"
                        res += "کد نوع کالا :    " & goods(i).GoodTypeCode.ToString() & "#"
                        res += "نام نوع کالا :    " & goods(i).GoodTitle.ToString() & "#"
                        res += "وزن :    " & goods(i).Weight.ToString() & "#"
                        res += "کد نوع بسته بندی :    " & goods(i).PackingTypeCode.ToString() & "#"
                        res += "نام بسته بندی :    " & goods(i).PackingTitle.ToString() & "#"
                        res += "ارزش کالا :    " & Convert.ToString(goods(i).Value.ToString()) & "#"
                        res += "#"
                    Catch ex As Exception
                        ' A failure on any field of a good stops the whole loop. The lines already
                        ' written for that good stay, and later goods are not listed.
                        Exit For
                    End Try
                Next
            Catch ex As Exception
            End Try
            Try
                res = res & "کد گمرک" & " : " & data.CustomInfo.Code & "#"
            Catch ex As Exception
                res += "کد گمرک : نامشخص#"
            End Try
            Try
                res = res & "شماره کوتاژ" & " : " & data.CustomInfo.KootajNo & "#"
            Catch ex As Exception
                res += "شماره کوتاژ : نامشخص#"
            End Try
            Try
                ' The customs date parts are joined directly, as year/month/day with no padding. A
                ' Nothing CustomInfo or KootajDate throws and gives the placeholder.
                res = res & "تاریخ کوتاژ : " & data.CustomInfo.KootajDate.Year.ToString() & "/" & data.CustomInfo.KootajDate.Month.ToString() & "/" & data.CustomInfo.KootajDate.Day.ToString() & "#"
            Catch ex As Exception
                res += "تاریخ کوتاژ : نامشخص#"
            End Try

            res += "@مبدا و ارسال کننده@"
            Try
                res = res & "کد شهر مبدا" & " : " & data.OriginCityCode & "#"
            Catch ex As Exception
                res += "کد شهر مبدا : نامشخص#"
            End Try
            Try
                res = res & "نام شهر مبدا" & " : " & data.OriginCityName & "#"
            Catch ex As Exception
                res += "نام شهر مبدا : نامشخص#"
            End Try
            Try
                res = res & "نام ارسال کننده" & " : " & data.Sender.Name & "#"
            Catch ex As Exception
                res += "نام ارسال کننده : نامشخص#"
            End Try
            Try
                res = res & "کدملی ارسال کننده" & " : " & data.Sender.NationalCode & "#"
            Catch ex As Exception
                res += "کدملی ارسال کننده : نامشخص#"
            End Try
            Try
                res = res & "کدپستی ارسال کننده" & " : " & data.Sender.PostalCode & "#"
            Catch ex As Exception
                res += "کدپستی ارسال کننده : نامشخص#"
            End Try

            res += "@مقصد و دریافت کننده@"
            Try
                res = res & "کد شهر مقصد" & " : " & data.DestinationCityCode & "#"
            Catch ex As Exception
                res += "کد شهر مقصد : نامشخص#"
            End Try
            Try
                res = res & "نام شهر مقصد" & " : " & data.DestinationCityName & "#"
            Catch ex As Exception
                res += "نام شهر مقصد : نامشخص#"
            End Try
            Try
                res = res & "نام دریافت کننده" & " : " & data.Receiver.Name & "#"
            Catch ex As Exception
                res += "نام دریافت کننده : نامشخص#"
            End Try
            Try
                res = res & "کدملی دریافت کننده" & " : " & data.Receiver.NationalCode & "#"
            Catch ex As Exception
                res += "کدملی دریافت کننده : نامشخص#"
            End Try
            Try
                res = res & "کدپستی دریافت کننده" & " : " & data.Receiver.PostalCode & "#"
            Catch ex As Exception
                res += "کدپستی دریافت کننده : نامشخص#"
            End Try

            res += "@مشخصات راننده اول@"
            Try
                res = res & "کد ملی" & " : " & data.FirstDriver.NationalId & "#"
            Catch ex As Exception
                res += "کد ملی : نامشخص#"
            End Try
            Try
                res = res & "نام" & " : " & data.FirstDriver.Name & "#"
            Catch ex As Exception
                res += "نام : نامشخص#"
            End Try
            Try
                res = res & "نام خانوادگی" & " : " & data.FirstDriver.Family & "#"
            Catch ex As Exception
                res += "نام خانوادگی : نامشخص#"
            End Try
            Try
                res = res & "نام پدر" & " : " & data.FirstDriver.FatherName & "#"
            Catch ex As Exception
                res += "نام پدر : نامشخص#"
            End Try
            Try
                res = res & "شهرمحل تولد" & " : " & data.FirstDriver.BirthCityName & "#"
            Catch ex As Exception
                res += "شهرمحل تولد : نامشخص#"
            End Try
            Try
                res = res & "شماره کارت هوشمند راننده" & " : " & data.FirstDriver.CardNumber & "#"
            Catch ex As Exception
                res += "شماره کارت هوشمند راننده : نامشخص#"
            End Try
            Try
                res = res & "شماره گواهینامه" & " : " & data.FirstDriver.CertifcateNumber & "#"
            Catch ex As Exception
                res += "شماره گواهینامه : نامشخص#"
            End Try
            Try
                Dim firstCardDate As New SazmanService.PersianDate()
                firstCardDate.Day = data.FirstDriver.CardValidationDate.Day
                firstCardDate.Month = data.FirstDriver.CardValidationDate.Month
                firstCardDate.Year = data.FirstDriver.CardValidationDate.Year
                res += "اعتبار کارت هوشمند : " & Convert.ToString(firstCardDate.Year & "/" & CInt(firstCardDate.Month) & "/" & firstCardDate.Day) & "#"
            Catch ex As Exception
                res += "اعتبار کارت هوشمند : نامشخص#"
            End Try
            Try
                res = res & "شهر محل صدور گواهینامه" & " : " & data.FirstDriver.CertifcateIssueCityName & "#"
            Catch ex As Exception
                res += "شهر محل صدور گواهینامه : نامشخص#"
            End Try
            Try
                ' A Boolean converts to "True" or "False", and the lowercase cases also catch
                ' string values. Anything else, including the empty string Convert.ToString
                ' returns for Nothing, is printed as it is.
                Select Case Convert.ToString(data.FirstDriver.IsActive)
                    Case "true"
                        res += "وضعیت راننده : فعال#"
                    Case "True"
                        res += "وضعیت راننده : فعال#"
                    Case "False"
                        res += "وضعیت راننده : غیرفعال#"
                    Case "false"
                        res += "وضعیت راننده : غیرفعال#"
                    Case Else
                        res += "وضعیت راننده : " & Convert.ToString(data.FirstDriver.IsActive) & "#"
                End Select
            Catch ex As Exception
                res += "وضعیت راننده : نامشخص#"
            End Try
            Try
                ' A String test value is compared against Integer cases, so with late binding the
                ' text is converted to a number: "2" matches Case 2. Text that cannot be
                ' converted, such as the empty string from Nothing, throws and writes the
                ' placeholder.
                Select Case Convert.ToString(data.FirstDriver.Driver_Type)
                    Case 1
                        res += "نوع راننده : مسافری#"
                    Case 2
                        res += "نوع راننده : باری#"
                    Case 3
                        res += "نوع راننده : وانت بار#"
                    Case 4
                        res += "نوع راننده : روستایی#"
                    Case Else
                        res += "نوع راننده : " & Convert.ToString(data.FirstDriver.Driver_Type) & "#"
                End Select
            Catch ex As Exception
                res += "نوع راننده : نامشخص#"
            End Try
            Try
                ' Convert.ToString turns a Nothing value into an empty string, so this entry shows
                ' a blank value rather than the placeholder unless FirstDriver itself is missing.
                res += "نوع گواهینامه : " & Convert.ToString(data.FirstDriver.NOVE_GAVAHINAMEH) & "#"
            Catch ex As Exception
                res += "نوع گواهینامه : نامشخص#"
            End Try
            Try
                ' Any exception from the string conversion or from tarikhSplit falls to the
                ' placeholder.
                res += "اعتبار کارت سلامت : " & Convert.ToString(tarikhSplit(CStr(data.FirstDriver.TARIKH_ETEBAR_KART_SALAMAT))) & "#"
            Catch ex As Exception
                res += "اعتبار کارت سلامت : نامشخص#"
            End Try

            res += "@مشخصات راننده دوم@"
            Try
                ' This first access sits in the section-wide Try. If secondDriver is Nothing, it
                ' throws before any entry is written, and the whole section becomes "---". Once it
                ' succeeds, each remaining field has its own Try as in the first-driver section.
                res = res & "کد ملی" & " : " & data.secondDriver.NationalId & "#"
                Try
                    res = res & "نام" & " : " & data.secondDriver.Name & "#"
                Catch ex As Exception
                    res += "نام : نامشخص#"
                End Try
                Try
                    res = res & "نام خانوادگی" & " : " & data.secondDriver.Family & "#"
                Catch ex As Exception
                    res += "نام خانوادگی : نامشخص#"
                End Try
                Try
                    res = res & "نام پدر" & " : " & data.secondDriver.FatherName & "#"
                Catch ex As Exception
                    res += "نام پدر : نامشخص#"
                End Try
                Try
                    res = res & "شهرمحل تولد" & " : " & data.secondDriver.BirthCityName & "#"
                Catch ex As Exception
                    res += "شهرمحل تولد : نامشخص#"
                End Try
                Try
                    res = res & "کارت هوشمند راننده" & " : " & data.secondDriver.CardNumber & "#"
                Catch ex As Exception
                    res += "کارت هوشمند راننده : نامشخص#"
                End Try
                Try
                    res = res & "شماره گواهینامه" & " : " & data.secondDriver.CertifcateNumber & "#"
                Catch ex As Exception
                    res += "شماره گواهینامه : نامشخص#"
                End Try
                Try
                    Dim secondCardDate As New SazmanService.PersianDate()
                    secondCardDate.Day = data.secondDriver.CardValidationDate.Day
                    secondCardDate.Month = data.secondDriver.CardValidationDate.Month
                    secondCardDate.Year = data.secondDriver.CardValidationDate.Year
                    res += "اعتبار کارت هوشمند : " & Convert.ToString(secondCardDate.Year & "/" & CInt(secondCardDate.Month) & "/" & secondCardDate.Day) & "#"
                Catch ex As Exception
                    res += "اعتبار کارت هوشمند : نامشخص#"
                End Try
                Try
                    res = res & "شهر محل صدور گواهینامه" & " : " & data.secondDriver.CertifcateIssueCityName & "#"
                Catch ex As Exception
                    res += "شهر محل صدور گواهینامه : نامشخص#"
                End Try
                Try
                    Select Case Convert.ToString(data.secondDriver.IsActive)
                        Case "true"
                            res += "وضعیت راننده : فعال#"
                        Case "True"
                            res += "وضعیت راننده : فعال#"
                        Case "False"
                            res += "وضعیت راننده : غیرفعال#"
                        Case "false"
                            res += "وضعیت راننده : غیرفعال#"
                        Case Else
                            res += "وضعیت راننده : " & Convert.ToString(data.secondDriver.IsActive) & "#"
                    End Select
                Catch ex As Exception
                    res += "وضعیت راننده : نامشخص#"
                End Try
                Try
                    Select Case Convert.ToString(data.secondDriver.Driver_Type)
                        Case 1
                            res += "نوع راننده : مسافری#"
                        Case 2
                            res += "نوع راننده : باری#"
                        Case 3
                            res += "نوع راننده : وانت بار#"
                        Case 4
                            res += "نوع راننده : روستایی#"
                        Case Else
                            res += "نوع راننده : " & Convert.ToString(data.secondDriver.Driver_Type) & "#"
                    End Select
                Catch ex As Exception
                    res += "نوع راننده : نامشخص#"
                End Try
                Try
                    res += "نوع گواهینامه : " & Convert.ToString(data.secondDriver.NOVE_GAVAHINAMEH) & "#"
                Catch ex As Exception
                    res += "نوع گواهینامه : نامشخص#"
                End Try
                Try
                    res += "تاریخ اعتبار کارت سلامت : " & Convert.ToString(tarikhSplit(CStr(data.secondDriver.TARIKH_ETEBAR_KART_SALAMAT))) & "#"
                Catch ex As Exception
                    res += "تاریخ اعتبار کارت سلامت : نامشخص#"
                End Try
            Catch ex As Exception
                ' A lone "---" under the second-driver header therefore means the reply's second
                ' driver, or its national ID access, failed.
                res += "---#"
            End Try

            res += "@مشخصات ناوگان@"
            Try
                res = res & "شماره هوشمند وسیله" & " : " & data.FreighterFullInfo.CardNumber & "#"
            Catch ex As Exception
                res += "شماره هوشمند وسیله : نامشخص#"
            End Try
            Try
                res = res & "شماره پلاک" & " : " & data.FreighterFullInfo.PlaqueNumber & "#"
            Catch ex As Exception
                res += "شماره پلاک : نامشخص#"
            End Try
            Try
                res = res & "سریال پلاک" & " : " & data.FreighterFullInfo.PlaqueSerialNumber & "#"
            Catch ex As Exception
                res += "سریال پلاک : نامشخص#"
            End Try
            Try
                ' ToString() on a Nothing code throws and writes the placeholder. A zero code
                ' still prints as "0".
                res += "کدشهر محل صدور پلاک : " & Convert.ToString(data.FreighterFullInfo.PlaqueCityCode.ToString()) & "#"
            Catch ex As Exception
                res += "کدشهر محل صدور پلاک : نامشخص#"
            End Try
            Try
                ' A code of "0" or an empty code gets a fixed city name in place of
                ' PlaqueCityName. If the code is Nothing, ToString() throws, so this entry also
                ' falls to the placeholder.
                If Convert.ToString(data.FreighterFullInfo.PlaqueCityCode.ToString()) = "0" Or Convert.ToString(data.FreighterFullInfo.PlaqueCityCode.ToString()) = "" Then
                    res += "نام شهر محل صدور پلاک :  ایران#"
                Else
                    res += "نام شهر محل صدور پلاک : " & Convert.ToString(data.FreighterFullInfo.PlaqueCityName.ToString()) & "#"
                End If
            Catch ex As Exception
                res += "نام شهر محل صدور پلاک : نامشخص#"
            End Try
            Try
                res = res & "نوع گواهینامه برای وسیله" & " : " & data.FreighterFullInfo.NOVE_GAVAHINAMEH & "#"
            Catch ex As Exception
                res += "نوع گواهینامه برای وسیله : نامشخص#"
            End Try
            Try
                Select Case Convert.ToString(data.FreighterFullInfo.IsActive)
                    Case "true"
                        res += "وضعیت وسیله : فعال#"
                    Case "True"
                        res += "وضعیت وسیله : فعال#"
                    Case "False"
                        res += "وضعیت وسیله : غیرفعال#"
                    Case "false"
                        res += "وضعیت وسیله : غیرفعال#"
                    Case Else
                        res += "وضعیت وسیله : " & data.FreighterFullInfo.IsActive.ToString() & "#"
                End Select
            Catch ex As Exception
                res += "وضعیت وسیله : نامشخص#"
            End Try
            Try
                res = res & "سال ساخت وسیله" & " : " & data.FreighterFullInfo.MadeYear & "#"
            Catch ex As Exception
                res += "سال ساخت وسیله : نامشخص#"
            End Try
            Try
                res += "تاریخ اعتبار معاینه فنی : " & tarikhSplit(CStr(data.FreighterFullInfo.TARIKH_ETEBAR_MOAYENE_FANI)) & "#"
            Catch ex As Exception
                res += "تاریخ اعتبار معاینه فنی : نامشخص#"
            End Try
            Try
                ' The value comes before its label here, unlike every other entry.
                res += CStr(data.FreighterFullInfo.VINCode) & " : VIN کد#"
            Catch ex As Exception
                res += "نامشخص : VIN#"
            End Try
        Catch ex As FaultException(Of SazmanService.ValidationFault)
            ' Each validation item is written as "code :  description , ", so the error text ends
            ' with a trailing separator.
            For Each item In ex.Detail.ValidaitonFaultItems
                errorString = errorString & item.ErrorCode & " :  " & item.ErrorDescription.ToString() & " , "
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            errorString += ex.Message & vbCrLf
        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            errorString += ex.Message & vbCrLf
        Catch ex As FaultException
            ' The typed FaultException(Of T) handlers come before this one because they derive
            ' from FaultException. In the other order they would never be reached.
            errorString += ex.Message & vbCrLf
        Catch ex As Exception
            ' This catches failures in construction, credential decryption, Open, and the
            ' unguarded report lines. Any report text built so far is still returned.
            errorString += ex.Message & vbCrLf
        Finally
            If cli IsNot Nothing Then
                ' Calling Close on a faulted channel throws, so a faulted client is aborted
                ' straight away.
                If cli.State = CommunicationState.Faulted Then
                    cli.Abort()
                Else
                    Try
                        ' Close can still fail, for example on a timeout or a communication error.
                        ' Aborting then releases the channel without letting that exception hide
                        ' the result.
                        cli.Close()
                    Catch
                        cli.Abort()
                    End Try
                End If
            End If
        End Try

        ' The report and error text are returned together, whether the report is complete, partial
        ' or empty.
        Return New Tuple(Of String, String)(res, errorString)
    End Function

End Class
