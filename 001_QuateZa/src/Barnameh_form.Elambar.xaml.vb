' Handles the button that fetches a freight permit or assignment by a code the user types, from
' one of several remote services chosen by the company setting nobatdehi_elambar, and then fills
' the bill form with the result. The setting is split on '*': the first segment picks the mode and
' later segments supply URLs and login values. Each mode copies the response into the elambar
' members. One shared step after the branches reads those members into the form's own fields,
' exits if no license number came back, and then drives the driver, vehicle and goods add-handlers
' in turn. Every exit path ends with Sazman.Abort and busyIndicator cleared.
Imports System.Windows
Imports QuateZa.Barnameh_form
Imports QuateZa.DataEntranceProvider
Imports QuateZa.DbDataProvider
Imports QuateZa.SazmanService
Imports System.Web.Services.Protocols
Imports QuateZa.elambar
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

Partial Public Class Barnameh_form


    ''' <summary>
    ''' Declared Async Sub so the GET_AUTOM_GULF calls can be awaited on the UI thread. Several
    ''' other branches read Task.Result instead, which blocks until the request finishes.
    ''' </summary>
    Private Async Sub btnElambar_Click(sender As Object, e As RoutedEventArgs)
        ' The outer Catch swallows any exception without a message and only resets Sazman and the
        ' busy indicator. An unhandled index, parse or null error anywhere below therefore ends
        ' the click silently.
        Try

            ' Only the first CompanyInf row is read. If the table is empty, companyOptions is
            ' Nothing, the next line throws, and the outer Catch resets the form.
            Dim companyOptions As CompanyInf = dbEntities.CompanyInf.Select(Function(c) c).FirstOrDefault()

            ' The whole lookup runs only when the setting holds text. Because And does not
            ' short-circuit, both sides are evaluated.
            If companyOptions.nobatdehi_elambar <> "" And (Not IsNothing(companyOptions.nobatdehi_elambar)) Then
                Dim elambar1 As New elambar
                Dim asas As String

                ' elambar1 is shown only in the two dialog modes near the end. The other modes
                ' talk to the services directly and never display it.
                elambar1.Tag = "حمل"

                ' The setting has the form mode*segment1*segment2*... . A mode that reads a
                ' segment the setting lacks raises IndexOutOfRangeException, which the outer Catch
                ' absorbs.
                Dim parts As String() = companyOptions.nobatdehi_elambar.Split("*"c)

                If parts(0) = "GET_AUTOM_GULF" Then
                    Dim txtInput As New DialogInput
                    Dim msgg As String = ""
                    ' The entered text comes back through msgg. The returned DialogResult is never
                    ' consulted, so the text alone decides whether the lookup continues.
                    Dim result As System.Windows.Forms.DialogResult = txtInput.ShowDialog("ورود کد معرفی صفحه",
                                                                "کد شناسه الکترونیکی یا شماره مجوز را وارد نمایید",
                                                                "کد",
                                                                msgg, ".مثال: 123456", msgg)

                    ' Empty input clears the permit box and leaves before busyIndicator is set, so
                    ' nothing needs resetting on this path.
                    If msgg = "" Then
                        txtelambar_sh.Text = ""
                        Exit Sub

                    ElseIf msgg <> "" Then
                        ' Spaces are removed from the code, so "123 456" is sent as "123456".
                        msgg = msgg.Replace(" ", "")

                        ' From here on, every exit path must clear busyIndicator and call
                        ' Sazman.Abort, or the form stays busy.
                        busyIndicator.IsBusy = True


                        ' Takes the first two characters of SazmanCode, appends five zeros and
                        ' converts to a number. For SazmanCode "2134567" this gives "2100000" →
                        ' 2100000, stored back as the string "2100000". Non-numeric leading
                        ' characters throw into the outer Catch.
                        Dim saz As String = Convert.ToInt32(Mid(companyOptions.SazmanCode, 1, 2) & "00000")

                        ' Normalises SazmanCode to exactly seven characters. "12345" is padded to
                        ' "0012345"; "123456789" is cut to "1234567".
                        Dim input2 As String = companyOptions.SazmanCode.ToString().PadLeft(7, "0"c) _
                                                                       .Substring(0, 7) _
                                                                       .ToString()

                        ' The host in parts(1) decides which service is used. A matching URL calls
                        ' BarPinNew_waybillPermit with parts(1) and parts(2) plus the two derived
                        ' codes. Any other URL falls through to Sazman.CheckWaybillAssign, which
                        ' needs only the entered code.
                        If parts(1).Contains("http://www.gsx-eb.ir") Then
                            Dim ans As New elambar.BarpinNew_waybillPermitReturn
                            ans = Await elambar.BarPinNew_waybillPermit((parts(1)), (parts(2)), msgg, saz, input2)

                            ' A Nothing response and a message other than the success text both
                            ' stop the lookup. Neither case copies any field into elambar.
                            If IsNothing(ans) Then
                                PersianMessageBox_Mhclass.Show("خطا در دریافت کد معرفی", "", MsgMhButton.OK, MsgMhIcon.Error)
                                Sazman.Abort()
                                busyIndicator.IsBusy = False
                                Exit Sub
                            Else
                                If ans.message <> "موفق" Then
                                    PersianMessageBox_Mhclass.Show("خطا در دریافت کد معرفی :" & ans.message.ToString, "", MsgMhButton.OK, MsgMhIcon.Error)
                                    Sazman.Abort()
                                    busyIndicator.IsBusy = False
                                    Exit Sub
                                Else
                                    ' Without a trCode nothing is assigned here, and the lookup
                                    ' stops.
                                    If Not IsNothing(ans.trCode) Then
                                        txtelambar_sh.Text = msgg
                                        elambar.licenseNr = msgg
                                        Try
                                            ' Each field is copied inside its own Try. A missing
                                            ' response member then leaves only that elambar field
                                            ' at its previous value, and the remaining fields
                                            ' still copy.
                                            elambar.driverInfo_nationalCode = ans.driverNationalId
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            elambar.driver2NationalCode = ans.secondDriverNationalId
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            elambar.weightKala = ans.weight
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            elambar.vehicleInfo_smartCard = ans.fleetCardNo
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            Dim goods As String = ""
                                            ' Goods codes of exactly seven characters get three
                                            ' leading zeros, so "1234567" becomes "0001234567";
                                            ' other lengths pass through unchanged. If ans.goods
                                            ' is Nothing, the Try leaves the goods code untouched.
                                            If ans.goods.goodTypeCode.Length = 7 Then
                                                goods = "000" & ans.goods.goodTypeCode
                                            Else
                                                goods = ans.goods.goodTypeCode
                                            End If
                                            elambar.orderInfo_goodsInfo_code = goods
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            ' This service supplies no goods value or city names,
                                            ' so those members are explicitly cleared.
                                            elambar.orderInfo_goodsCost = ""
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            elambar.orderInfo_senderAddress_cityCode = ans.originCityCode
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            elambar.orderInfo_receiverAddress_cityCode = ans.destinationCityCode
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            elambar.orderInfo_senderAddress_CityName = ""
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            elambar.orderInfo_receiverAddress_CityName = ""

                                        Catch ex As Exception
                                        End Try
                                    Else
                                        PersianMessageBox_Mhclass.Show("خطا در دریافت کد معرفی", "", MsgMhButton.OK, MsgMhIcon.Error)
                                        Sazman.Abort()
                                        busyIndicator.IsBusy = False
                                        Exit Sub
                                    End If

                                End If
                            End If
                        Else
                            ' Only Item1 of the returned tuple is used. Whether DriverNationalId
                            ' is present decides success or failure.
                            Dim ans As Tuple(Of CheckWaybillAssignCnt, String) = Await Sazman.CheckWaybillAssign(msgg)

                            If IsNothing(ans) Then
                                PersianMessageBox_Mhclass.Show("خطا در دریافت کد معرفی", "", MsgMhButton.OK, MsgMhIcon.Error)
                                Sazman.Abort()
                                busyIndicator.IsBusy = False
                                Exit Sub
                            Else
                                If Not IsNothing(ans.Item1.DriverNationalId) Then
                                    txtelambar_sh.Text = msgg
                                    elambar.licenseNr = msgg
                                    Try
                                        elambar.driverInfo_nationalCode = ans.Item1.DriverNationalId
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.driver2NationalCode = ans.Item1.SecondDriverNationalId
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.weightKala = ans.Item1.Weight
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.vehicleInfo_smartCard = ans.Item1.FleetCardNo

                                    Catch ex As Exception
                                    End Try

                                    Try
                                        Dim goods As String = ""
                                        ' GoodTypeCode is converted to text before its length is
                                        ' checked, so a seven-digit numeric code is zero-padded to
                                        ' ten characters in the same way as the other service.
                                        If ans.Item1.GoodTypeCode.ToString.Length = 7 Then
                                            goods = "000" & ans.Item1.GoodTypeCode.ToString
                                        Else
                                            goods = ans.Item1.GoodTypeCode.ToString
                                        End If
                                        elambar.orderInfo_goodsInfo_code = goods

                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_goodsCost = ""
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_senderAddress_cityCode = ans.Item1.OriginCityCode
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_receiverAddress_cityCode = ans.Item1.DestinationCityCode

                                    Catch ex As Exception
                                    End Try

                                    Try
                                        elambar.orderInfo_senderAddress_CityName = ""

                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_receiverAddress_CityName = ""
                                    Catch ex As Exception
                                    End Try
                                Else
                                    PersianMessageBox_Mhclass.Show("خطا در دریافت کد معرفی", "", MsgMhButton.OK, MsgMhIcon.Error)
                                    Sazman.Abort()
                                    busyIndicator.IsBusy = False
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' This is the success exit for GET_AUTOM_GULF. The shared copy step below
                        ' then reads the elambar members filled above.
                        Sazman.Abort()


                        busyIndicator.IsBusy = False


                    End If
                ElseIf parts(0) = "" Then
                    Dim txtInput As New DialogInput
                    Dim msgg As String = ""
                    Dim result As System.Windows.Forms.DialogResult = txtInput.ShowDialog("ورود کد معرفی صفحه",
                                                                "",
                                                                "کد",
                                                                msgg, ".مثال: 123456", msgg)

                    If msgg = "" Then
                        txtelambar_sh.Text = ""
                        Exit Sub

                    ElseIf msgg <> "" Then
                        msgg = msgg.Replace(" ", "")
                        busyIndicator.IsBusy = True
                        Dim kalaCode As String = ""
                        ' maxValue starts at 0, so kalaCode stays at its initial value unless some
                        ' row parses above zero.
                        Dim maxValue As Integer = 0
                        Try
                            ' Finds the bill row with the largest numeric value and keeps that
                            ' row's goods code. For rows 300, 1200 and 800, maxValue ends at 1200
                            ' with kalaCode from the second row. A parse failure, or a value too
                            ' large for CInt, ends the loop at that row, keeping the maximum found
                            ' so far.
                            For Each row In dt_Barnameh.Rows
                                If Long.Parse(row("")) > maxValue Then
                                    maxValue = CInt(Long.Parse(row("")))
                                    kalaCode = row("")
                                End If
                            Next
                        Catch ex As Exception
                        End Try

                        ' If no Kala matches kalaCode, selectedKala is Nothing and the Split below
                        ' throws into the outer Catch.
                        Dim selectedKala As Kala = dbEntities.Kala.Where(Function(c) c.Code = kalaCode).FirstOrDefault()
                        Dim ostanParts As String() = selectedKala.elambar_ostan.Split("".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

                        ' ostanParts(2) is converted implicitly from text to a number for this
                        ' comparison. A setting with fewer than three parts throws
                        ' IndexOutOfRangeException, which the outer Catch handles.
                        If maxValue >= ostanParts(2) Then
                            Dim nonceUrl As String = parts(1) & ""
                            Dim userName As String = parts(2)
                            Dim password As String = parts(3)
                            ' The nonce request is started here, and its Result is read in the
                            ' permission call below. The permission request therefore waits for
                            ' the nonce.
                            Dim nonce = elambar.GetNonce_atis(nonceUrl, userName)
                            Dim permissionUrl As String = parts(1) & ""

                            If Not IsNothing(selectedKala.elambar_ostan) And selectedKala.elambar_ostan <> "" Then
                                If selectedKala.elambar_ostan.Contains("") Then
                                    ' The organisation code is normalised to seven characters here
                                    ' as well. Reading answer.Result blocks until the service
                                    ' replies.
                                    Dim answer = elambar.HaveLoadingPermission(permissionUrl, userName, password, msgg, companyOptions.SazmanCode.ToString().PadLeft(7, "0"c).Substring(0, 7).ToString(), nonce.Result)

                                    ' The response text is checked in order: an error marker with
                                    ' a message in the second ';' segment, then a second marker,
                                    ' then an empty reply, then the status in segment 0. Only a
                                    ' response passing all four checks reaches the field copy.
                                    If answer.Result.Contains("") Then
                                        Dim errorText As String = ""
                                        Try
                                            ' If the response has no ';', reading errorParts(1)
                                            ' throws and errorText keeps its initial value.
                                            Dim errorParts As String() = answer.Result.Split(";"c)
                                            errorText = errorParts(1)
                                        Catch ex As Exception
                                        End Try
                                        PersianMessageBox_Mhclass.Show("" & errorText, "", MsgMhButton.OK, MsgMhIcon.Error)
                                        Sazman.Abort()
                                        busyIndicator.IsBusy = False
                                        Exit Sub
                                    End If

                                    If answer.Result.Contains("") Then
                                        PersianMessageBox_Mhclass.Show(answer.Result, "", MsgMhButton.OK, MsgMhIcon.Error)
                                        Sazman.Abort()
                                        busyIndicator.IsBusy = False
                                        Exit Sub
                                    End If

                                    If answer.Result = "" Then
                                        PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Error)
                                        Sazman.Abort()
                                        busyIndicator.IsBusy = False
                                        Exit Sub
                                    End If

                                    ' The success response is positional. Segment 1 is the driver
                                    ' national code, 2 the smart card, 3 the sender city, 4 the
                                    ' receiver city and 5 the goods code. A short response leaves
                                    ' the missing fields at their previous values through the
                                    ' individual Try blocks.
                                    Dim resultParts As String() = answer.Result.Split(";"c)
                                    Dim status As String = resultParts(0).Replace("", "")
                                    If status <> "" Then
                                        PersianMessageBox_Mhclass.Show("" & answer.Result.ToString, "", MsgMhButton.OK, MsgMhIcon.Error)
                                        Sazman.Abort()
                                        busyIndicator.IsBusy = False
                                        Exit Sub
                                    End If

                                    txtelambar_sh.Text = msgg
                                    PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Information)
                                    elambar.licenseNr = msgg
                                    Try
                                        elambar.driverInfo_nationalCode = resultParts(1).Replace("", "")
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.driver2NationalCode = ""
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.weightKala = ""
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.vehicleInfo_smartCard = resultParts(2).Replace("", "")
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_goodsInfo_code = resultParts(5).Replace("", "")
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_goodsCost = ""
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_senderAddress_cityCode = resultParts(3).Replace("", "")
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_receiverAddress_cityCode = resultParts(4).Replace("", "")
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_senderAddress_CityName = ""
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        elambar.orderInfo_receiverAddress_CityName = ""
                                    Catch ex As Exception
                                    End Try
                                    ' This is the success exit for this mode. The other-city
                                    ' warning branches below stop without copying any fields.
                                    Sazman.Abort()
                                    busyIndicator.IsBusy = False
                                Else
                                    PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Warning)
                                    Sazman.Abort()
                                    busyIndicator.IsBusy = False
                                    Exit Sub
                                End If
                            Else
                                PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Warning)
                                Sazman.Abort()
                                busyIndicator.IsBusy = False
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf parts(0) = "PERMIT_CARRIAGE_POST" Then
                    Dim txtInput As New DialogInput
                    Dim msgg As String = ""
                    Dim result As System.Windows.Forms.DialogResult = txtInput.ShowDialog("ورود کد معرفی صفحه",
                                                               "شماره مجوز را وارد نمایید",
                                                               "کد",
                                                                msgg, ".مثال: 123456", msgg)

                    If msgg = "" Then
                        txtelambar_sh.Text = ""
                        Exit Sub

                    ElseIf msgg <> "" Then
                        msgg = msgg.Replace(" ", "")
                        busyIndicator.IsBusy = True
                        ' The inquiry receives parts(3) before parts(2), so swapping those two
                        ' segments in the setting swaps the values passed. The path is appended to
                        ' the base URL held in parts(1).
                        Dim answ1 = elambar.permit_carriage_inquiry(parts(1) + "/FleetMgr/PermitDrivers/CheckDriver", msgg, parts(3), parts(2)).Result
                        ' On failure the message is shown, no fields are copied, and the lookup
                        ' stops.
                        If answ1.isSuccess = False Then
                            PersianMessageBox_Mhclass.Show("خطا در بافت اطلاعات از سامانه راهور :" & answ1.Message, "", MsgMhButton.OK, MsgMhIcon.Error)
                            Sazman.Abort()
                            busyIndicator.IsBusy = False
                            Exit Sub
                        Else

                            ' The presence of CarriagePermitId is what counts as success here,
                            ' even when isSuccess is true.
                            If Not IsNothing(answ1.CarriagePermitId) Then
                                txtelambar_sh.Text = msgg
                                elambar.licenseNr = msgg
                                Try
                                    elambar.driverInfo_nationalCode = answ1.DriverNationalityId.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.driver2NationalCode = ""
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.weightKala = ""
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.vehicleInfo_smartCard = answ1.VehicleSmartNo.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_goodsInfo_code = answ1.ProductId.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_goodsCost = ""
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_senderAddress_cityCode = answ1.SourceId.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_receiverAddress_cityCode = answ1.DestinationId.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_senderAddress_CityName = answ1.SourceName.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_receiverAddress_CityName = answ1.DestinationName.ToString
                                Catch ex As Exception
                                End Try
                                ' A positive fee is reported to the user. For example, Fee
                                ' "1500000" is shown as "1,500,000" under the current culture's N0
                                ' format. If Decimal.Parse fails, the raw text is shown. Fee text
                                ' that Convert.ToInt64 cannot read throws into the outer Catch,
                                ' which skips the shared copy step.
                                If Convert.ToInt64(answ1.Fee) > 0 Then
                                    Dim payment As String = ""
                                    Try
                                        payment = Decimal.Parse(answ1.Fee).ToString("N0")
                                    Catch ex As Exception
                                        payment = answ1.Fee
                                    End Try
                                    PersianMessageBox_Mhclass.Show("هزینه پرداختی حمل از " & payment.ToString & " ریال " & " بین مبدا " & answ1.SourceId.ToString & " تا مقصد " & answ1.DestinationId.ToString, " می باشد.", MsgMhButton.OK, MsgMhIcon.Information)


                                End If
                            Else
                                PersianMessageBox_Mhclass.Show("خطا در دریافت کد معرفی", "", MsgMhButton.OK, MsgMhIcon.Error)
                                Sazman.Abort()
                                busyIndicator.IsBusy = False
                                Exit Sub
                            End If
                            Sazman.Abort()
                            busyIndicator.IsBusy = False
                        End If
                    End If

                ElseIf parts(0) = "DATLP_GET_OAD" Then
                    Dim txtInput As New DialogInput
                    Dim msgg As String = ""
                    Dim result As System.Windows.Forms.DialogResult = txtInput.ShowDialog("ورود کد معرفی صفحه",
                                                                "شناسه اختصاص را وارد نمایید",
                                                                "کد",
                                                                msgg, ".مثال: 123456", msgg)

                    If msgg = "" Then
                        txtelambar_sh.Text = ""
                        Exit Sub

                    ElseIf msgg <> "" Then
                        msgg = msgg.Replace(" ", "")
                        busyIndicator.IsBusy = True
                        ' The request object carries fixed login values and the entered allocation
                        ' ID.
                        Dim post As New elambar.getOneAllocationForCompany
                        post.username = "sample_user"
                        post.token = "YOUR_API_TOKEN"
                        post.User = "sample_login"
                        post.Password = "YOUR_PASSWORD"
                        post.AllocationID = msgg

                        ' Reading .Result blocks the handler until the service answers. Any status
                        ' other than 200 shows the Response text and stops the lookup.
                        Dim answ1 = elambar.naver_getOneAllocationForCompany(post).Result
                        If Not answ1.Status = 200 Then
                            PersianMessageBox_Mhclass.Show("خطا در بافت اطلاعات از سامانه راهور :" & answ1.Response, "", MsgMhButton.OK, MsgMhIcon.Error)
                            Sazman.Abort()
                            busyIndicator.IsBusy = False
                            Exit Sub
                        Else
                            ' All fields come from Response2. If Response2 is Nothing, each Try
                            ' leaves its elambar member unchanged rather than stopping.
                            If Not IsNothing(answ1) Then
                                txtelambar_sh.Text = msgg
                                elambar.licenseNr = msgg
                                Try
                                    elambar.driverInfo_nationalCode = answ1.Response2.DriverMelliCode.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.driver2NationalCode = ""
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.weightKala = answ1.Response2.Weight.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.vehicleInfo_smartCard = answ1.Response2.VehicleSmartNumber.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_goodsInfo_code = answ1.Response2.GoodxID.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_goodsCost = ""
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_senderAddress_cityCode = answ1.Response2.CityCode.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_receiverAddress_cityCode = answ1.Response2.TargetCityCode.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_senderAddress_CityName = answ1.Response2.CityName.ToString
                                Catch ex As Exception
                                End Try
                                Try
                                    elambar.orderInfo_receiverAddress_CityName = answ1.Response2.TargetCityName.ToString
                                Catch ex As Exception
                                End Try


                            End If
                            Sazman.Abort()
                            busyIndicator.IsBusy = False
                        End If
                    End If
                ElseIf companyOptions.nobatdehi_elambar.Contains("GET_AUTOM_MHAML") Then
                    With elambar1
                        .ShowDialog(asas)
                    End With
                ElseIf companyOptions.nobatdehi_elambar.Contains("200001") Then
                    With elambar1
                        .ShowDialog("1")
                    End With
                End If

                ' This copy step runs after any mode, including when no mode matched. The form's
                ' fields then take whatever the elambar members currently hold, which can be
                ' values left over from an earlier lookup.
                licenseNr = elambar.licenseNr
                driverInfo_nationalCode = elambar.driverInfo_nationalCode
                vehicleInfo_smartCard = elambar.vehicleInfo_smartCard
                orderInfo_goodsInfo_code = elambar.orderInfo_goodsInfo_code
                orderInfo_goodsCost = elambar.orderInfo_goodsCost
                orderInfo_senderAddress_cityCode = elambar.orderInfo_senderAddress_cityCode
                orderInfo_receiverAddress_cityCode = elambar.orderInfo_receiverAddress_cityCode
                orderInfo_senderAddress_CityName = elambar.orderInfo_senderAddress_CityName
                orderInfo_receiverAddress_CityName = elambar.orderInfo_receiverAddress_CityName
                driver2NationalCode = elambar.driver2NationalCode
                weightKala = elambar.weightKala


                ' Both branches stop when no license number came back. Only GET_AUTOM_MHAML also
                ' clears the permit box.
                If companyOptions.nobatdehi_elambar.Contains("GET_AUTOM_MHAML") Then
                    If licenseNr = "" Then
                        txtelambar_sh.Text = ""

                        Sazman.Abort()
                        busyIndicator.IsBusy = False

                        Exit Sub
                    End If
                Else
                    If licenseNr = "" Then

                        Sazman.Abort()
                        busyIndicator.IsBusy = False

                        Exit Sub
                    End If
                End If


                ' Reaching this line means a license number exists, so the permit box always shows
                ' the value that will drive the following steps.
                txtelambar_sh.Text = licenseNr

                Try
                    If driverInfo_nationalCode <> "" Then

                        Try
                            ' If no Driver has this national code, FirstOrDefault returns Nothing
                            ' and reading .ID throws. The Catch then stores the raw national code
                            ' in the Tag instead of a driver ID.
                            btnAddDriver1.Tag = dbEntities.Driver.Where(Function(c) c.CodeMelli = driverInfo_nationalCode).Select(Function(c) c).FirstOrDefault.ID.ToString
                        Catch ex As Exception
                            btnAddDriver1.Tag = driverInfo_nationalCode
                        End Try

                    End If

                    ' vaziatElambar is set before each add-handler is called directly with this
                    ' click's sender and e. Even if the lookup fails, the outer Catch still calls
                    ' btnAddDriver1_Click.
                    vaziatElambar = True
                    btnAddDriver1_Click(sender, e)


                Catch ex As Exception

                    btnAddDriver1_Click(sender, e)
                End Try

                Try
                    ' The second driver is added only when a code exists. Unlike the first driver,
                    ' a failure here skips its handler entirely.
                    If driver2NationalCode <> "" And Not IsNothing(driver2NationalCode) Then

                        Try
                            btnAddDriver2.Tag = dbEntities.Driver.Where(Function(c) c.CodeMelli = driver2NationalCode).Select(Function(c) c).FirstOrDefault.ID.ToString
                        Catch ex As Exception
                            btnAddDriver2.Tag = driver2NationalCode
                        End Try

                        vaziatElambar = True
                        btnAddDriver2_Click(sender, e)

                    End If


                Catch ex As Exception

                End Try

                Try

                    ' The vehicle Tag receives the smart-card number unchanged. The handler is
                    ' called on both the success and the failure path.
                    btnAddNavgan.Tag = vehicleInfo_smartCard


                    vaziatElambar = True
                    btnAddNavgan_Click(sender, e)

                Catch ex As Exception
                    btnAddNavgan_Click(sender, e)
                End Try

                Try

                    ' The goods code and cost are passed to the goods handler through the
                    ' isElamBar fields rather than through the Tag.
                    isElamBar = orderInfo_goodsInfo_code
                    isElamBar_arzesh = orderInfo_goodsCost

                    ' Because of Or, this condition holds whenever weightKala is not Nothing, so
                    ' an empty weight is still copied.
                    If weightKala <> "" Or Not IsNothing(weightKala) Then
                        isElamBar_aweight = weightKala
                    End If


                    btnDarjKala_Click(sender, e)


                Catch ex As Exception

                    btnDarjKala_Click(sender, e)
                End Try

            End If

            ' This is the common exit for the success path and for a blank setting. It repeats the
            ' reset that the early exits perform themselves.
            Sazman.Abort()
            busyIndicator.IsBusy = False

        Catch ex As Exception

            ' Any exception is swallowed here. The same reset runs, but no message is shown and no
            ' further steps take place.
            Sazman.Abort()
            busyIndicator.IsBusy = False

        End Try

    End Sub
End Class
