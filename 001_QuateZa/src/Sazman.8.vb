' Looks up one bill of lading on the remote TRN service by a code and an attachment ID, and turns
' the returned record into a single readable text report. The shared method opens a service client
' with credentials decrypted from the co settings and awaits one lookup call. It then walks the
' late-bound result section by section (driver, issue date, modifier, goods, identity, vehicle,
' origin, loading, destination and Shenavar), appending a label, a value and the closing text 5623
' for each field. Each field has its own Try, so a missing member or a Nothing sub-object only
' swaps that line for a fallback text. The caller gets a tuple of the report and an accumulated
' error text, and the client is closed or aborted in Finally whenever it was created.
Imports Newtonsoft.Json
Imports Stimulsoft.Report
Imports System.ServiceModel
Imports System.Text
Imports System.Xml.Serialization
Imports QuateZa.SazmanService
Imports Stimulsoft.Base.Drawing
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.Management
Imports HtmlAgilityPack

Partial Public Class Sazman

#Region "bill of lading -> ???????? ??? ?????????"
    ''' <summary>
    ''' Returns a tuple whose Item1 is the report and whose Item2 is the error text, and both start
    ''' empty. Being Shared, it relies on the class-level binding, adress and co values rather than
    ''' on any instance state.
    ''' </summary>
    Private Shared Async Function ModifyIrisLogAsync(attachmentID As Integer, BillOfLadingCode As String) As Task(Of Tuple(Of String, String))
        ' Collects error text only in the early-return path and in the outer Catch blocks, so an
        ' empty Item2 means no outer handler was reached.
        Dim MassageErr As String = ""
        ' Grows by string concatenation across the whole method, and the section headers are added
        ' outside any Try, so they appear even when every field in their section fails.
        Dim Result As String = ""
        ' Declared outside the Try so Finally can reach it; it stays Nothing if the constructor
        ' throws, which is why Finally checks it before closing.
        Dim TRNServiceObject As SazmanService.TRNServiceClient = Nothing
        Try

            ' Runs on every call before any client exists, so the message shows even when the
            ' lookup later fails.
            MessageHelper.Messagebox(Texts.Get(4452))
            ' A new client is built for each call from the shared binding and address, so no
            ' connection is reused between calls.
            TRNServiceObject = New SazmanService.TRNServiceClient(binding, adress)
            ' The user name and password are decrypted on each call, and an exception from
            ' decryption lands in the final general Catch, which appends its message to the error
            ' text.
            TRNServiceObject.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            TRNServiceObject.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            ' Opening before the call means connection failures such as an unreachable endpoint
            ' surface here, and they are not service faults, so they reach the general Exception
            ' handler.
            TRNServiceObject.Open()
            ' Typed As Object, so every member access below is late-bound and resolved at run
            ' time; a missing member or a Nothing anywhere in a chain throws and is caught by that
            ' field's own Try.
            Dim result2 As Object
            ' Any exception from the call other than a service fault ends the lookup here with
            ' only this message and an empty report. Service faults go to the fault handlers at
            ' the bottom.
            Try
                ' The code is passed first and the attachment ID second.
                result2 = Await TRNServiceObject.GetBillOfLadingByPlaqueAsync(BillOfLadingCode, attachmentID)
            Catch ex As Exception When Not TypeOf ex Is FaultException
                ' Result is still empty at this point, so the caller gets an empty report; the
                ' Return still runs Finally, which closes the client.
                MassageErr += Texts.Get(204605)
                Return New Tuple(Of String, String)(Result, MassageErr)
            End Try

            Result += Texts.Get(199459)
            ' A Nothing Driver appends this line's label with an empty value.
            Try
                ' Every field line has the shape label, value, closing text 5623; calling ToString
                ' on a Nothing Number throws and falls to the Catch.
                Result = Result & Texts.Get(199488) & result2.Driver.Number.ToString() & Texts.Get(5623)
            Catch ex As Exception
                Result = Result & Texts.Get(199488) & Texts.Get(5623)
            End Try
            Try
                Result = Result & Texts.Get(199509) & result2.Driver.Name & Texts.Get(5623)
            Catch ex As Exception
                ' Here and in most fields, a single fallback text id replaces the whole label,
                ' value and closing line instead of leaving the label with an empty value.
                Result += Texts.Get(199532)
            End Try
            Try
                Result = Result & Texts.Get(199569) & result2.Driver.FullName.ToString() & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(199616)
            End Try
            Try
                Result = Result & Texts.Get(199677) & result2.Driver.Code.ToString() & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(199696)
            End Try
            Try
                ' Reaches two levels down through Driver.Mobile.Name, so a Nothing at either level
                ' ends in the fallback.
                Result = Result & Texts.Get(196537) &
                    result2.Driver.Mobile.Name.ToString() & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(199729)
            End Try
            Result += Texts.Get(199766)
            Try
                ' The day, month and year are copied into a fresh PersianDate and then written
                ' year first, then month, then day, joined by text 5787; CStr adds no zero
                ' padding, so a numeric month 5 prints as 5.
                Dim BarnamehSodoor As New SazmanService.PersianDate
                BarnamehSodoor.Day = result2.PayanBarnamehSodoor_pDate.Day
                BarnamehSodoor.Month = result2.PayanBarnamehSodoor_pDate.Month
                BarnamehSodoor.Year = result2.PayanBarnamehSodoor_pDate.Year
                Result = Result & Texts.Get(199801) & CStr(BarnamehSodoor.Year) & Texts.Get(5787) & CStr(BarnamehSodoor.Month) & Texts.Get(5787) & CStr(BarnamehSodoor.Day) & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(199844)
            End Try
            Try
                Result = Result & Texts.Get(59383) & result2.ModifierId & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(199901)
            End Try
            Try
                Result = Result & Texts.Get(199948) & result2.ModifierName & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(199981)
            End Try
            Try
                Dim MosharakatEstelamType As SazmanService.BillOfLadingStatus
                ' CType to the enum does not check that the number is defined, and an undefined
                ' value's ToString gives its digits, which then reach the Else branch and are
                ' printed after label 200096.
                MosharakatEstelamType = CType((result2.ModifierOrganType), BillOfLadingStatus)
                ' When the enum name equals text 200028, a fixed text is appended instead of the
                ' name.
                If MosharakatEstelamType.ToString = Texts.Get(200028) Then
                    Result += Texts.Get(200047)
                Else
                    Result = Result & Texts.Get(200096) & MosharakatEstelamType.ToString & Texts.Get(5623)
                End If
            Catch ex As Exception
                Result += Texts.Get(200129)
            End Try
            Try
                Result = Result & Texts.Get(200176) & result2.REGISTERCODE & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(200217)
            End Try
            Try
                Result = Result & Texts.Get(200272) & result2.MosharakatEstelamType.ToString() & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(200297)
            End Try
            Result += Texts.Get(200336)
            Try
                Result = Result & Texts.Get(200365) & result2.GoodsType & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(200404)
            End Try
            Try
                Result = Result & Texts.Get(200457) & result2.PackagingType & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(200490)
            End Try
            Try
                ' AddRange throws if Goods is Nothing, and the outer empty Catch then skips the
                ' whole goods block without adding any fallback text.
                Dim GoodList As New List(Of SazmanService.GoodFullInfo)
                GoodList.AddRange(result2.Goods)
                ' Goods are numbered from one in the output through Z + 1, so three goods print as
                ' 1, 2 and 3.
                For Z = 0 To GoodList.Count - 1
                    Try
                        ' Each good's lines are wrapped in closing text 5623 before and after,
                        ' which separates one good's block from the next.
                        Result += Texts.Get(5623)

                        Result = Result & Texts.Get(200537) & (Z + 1).ToString & Texts.Get(200572)
                        Result = Result & Texts.Get(200587) & GoodList(Z).GoodTypeCode.ToString & Texts.Get(5623)
                        Result = Result & Texts.Get(200622) & GoodList(Z).GoodTitle.ToString & Texts.Get(5623)
                        Result = Result & Texts.Get(200659) & GoodList(Z).Weight.ToString & Texts.Get(5623)
                        Result = Result & Texts.Get(200678) & GoodList(Z).PackingTypeCode.ToString & Texts.Get(5623)
                        Result = Result & Texts.Get(200723) & GoodList(Z).PackingTitle.ToString & Texts.Get(5623)
                        Result = Result & Texts.Get(200762) & System.Convert.ToString(GoodList(Z).Value.ToString()) & Texts.Get(5623)

                        Result += Texts.Get(5623)

                    Catch
                        ' A Nothing or missing field stops the loop: lines already appended for
                        ' that good stay in the report, and later goods are not listed.
                        Exit For
                    End Try

                Next

            Catch ex As Exception
            End Try
            Try
                Result = Result & Texts.Get(200793) & result2.IdentyInfo.Number & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(200814)
            End Try
            Try
                Result = Result & Texts.Get(200849) & result2.IdentyInfo.IdentyType & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(200878)
            End Try
            Try
                ' Read straight from IdentyTypDate without a PersianDate copy, but it keeps the
                ' same year, month, day order and the 5787 joiner.
                Result = Result & Texts.Get(200921) & result2.IdentyInfo.IdentyTypDate.Year.ToString() & Texts.Get(5787) & result2.IdentyInfo.IdentyTypDate.Month.ToString() & Texts.Get(5787) & result2.IdentyInfo.IdentyTypDate.Day.ToString() & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(200950)
            End Try
            Result += Texts.Get(200993)
            Try
                Result = Result & Texts.Get(201034) & result2.EngineType & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201063)
            End Try
            Try
                Result = Result & Texts.Get(201106) & result2.ChasesNumber & Texts.Get(5623)
            Catch ex As Exception


                Result += Texts.Get(201137)
            End Try
            Try
                Result = Result & Texts.Get(201182) & result2.Vehicle.Name & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201219)
            End Try
            Try
                Result = Result & Texts.Get(201270) & result2.Vehicle.Code & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201311)
            End Try
            Try
                Result = Result & Texts.Get(201366) & result2.Vehicle.Letter & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201409)
            End Try
            Result += Texts.Get(201466)

            Try
                Result = Result & Texts.Get(201509) & result2.SerialBarnameh & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201538)
            End Try
            Try
                Result = Result & Texts.Get(201581) & result2.OriginName & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201612)
            End Try
            Try
                ' OriginName and Origin.Name are separate members, and both are printed when
                ' present.
                Result = Result & Texts.Get(201657) & result2.Origin.Name & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201696)
            End Try
            Try
                Result = Result & Texts.Get(201749) & result2.Origin.Code & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201792)
            End Try
            Try
                Result = Result & Texts.Get(201849) & result2.Origin.Letter & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201894)
            End Try
            Result += Texts.Get(201953)
            Try
                ' Reuses the label and fallback ids of the driver code line for the loading city.
                Result = Result & Texts.Get(199677) & result2.Loading.City & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(199696)
            End Try
            Try
                ' On failure the Catch appends the label with an empty value.
                Result = Result & Texts.Get(39225) & result2.Loading.Name & Texts.Get(5623)
            Catch ex As Exception
                Result = Result & Texts.Get(39225) & Texts.Get(5623)
            End Try
            Try
                Result = Result & Texts.Get(39189) & result2.Loading.Region & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(201992)
            End Try
            Try
                Result = Result & Texts.Get(202049) & result2.Loading.Tariff & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(202070)
            End Try
            Try
                Result = Result & Texts.Get(202105) & result2.Loading.TariffRetarf & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(202134)
            End Try
            Try
                Result = Result & Texts.Get(202177) & result2.Loading.Vahed & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(202232)
            End Try
            Try
                Result = Result & Texts.Get(202301) & result2.Loading.TariffOther & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(202338)
            End Try
            Try
                Dim Bargiri As New SazmanService.PersianDate
                Bargiri.Day = result2.Loading.LastLocationDatePersion.Day
                Bargiri.Month = result2.Loading.LastLocationDatePersion.Month
                Bargiri.Year = result2.Loading.LastLocationDatePersion.Year
                Result = Result & Texts.Get(202389) & Convert.ToString(CStr(Bargiri.Year) & Texts.Get(5787) & CStr(Bargiri.Month) & Texts.Get(5787) & CStr(Bargiri.Day)) & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(202432)
            End Try
            Try
                Result = Result & Texts.Get(202489) & result2.Loading.LastLocationOperator & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(202540)
            End Try
            Try
                ' Select Case compares the status text with texts looked up at run time: two ids
                ' map to text 202618, two to 202659, and any other value is printed after label
                ' 202706.
                Dim Status As String = Convert.ToString(result2.Loading.Status)
                Select Case Status
                    Case Texts.Get(4633)
                        Result += Texts.Get(202618)
                    Case Texts.Get(41437)
                        Result += Texts.Get(202618)
                    Case Texts.Get(202605)
                        Result += Texts.Get(202659)
                    Case Texts.Get(48263)
                        Result += Texts.Get(202659)
                    Case Else
                        Result = Result & Texts.Get(202706) & Convert.ToString(result2.Loading.Status) & Texts.Get(5623)
                End Select
            Catch ex As Exception

                Result += Texts.Get(202737)
            End Try
            Try
                ' Values 1 to 4 map to four fixed texts, so a 3 appends text 202860, while a 7
                ' appends label 202948, then 7, then the closing text; a Nothing converts to an
                ' empty string and also falls to Case Else.
                Dim TozeninTakhlieh As String = Convert.ToString(result2.Loading.TozeninTakhlieh)
                Select Case TozeninTakhlieh
                    Case CStr(1)
                        Result += Texts.Get(202782)
                    Case CStr(2)
                        Result += Texts.Get(202823)
                    Case CStr(3)
                        Result += Texts.Get(202860)
                    Case CStr(4)
                        Result += Texts.Get(202905)
                    Case Else
                        Result = Result & Texts.Get(202948) & Convert.ToString(result2.Loading.TozeninTakhlieh) & Texts.Get(5623)

                End Select
            Catch ex As Exception

                Result += Texts.Get(202975)
            End Try
            Try
                Result = Result & Texts.Get(203016) & Convert.ToString(result2.Loading.PostCode) & Texts.Get(5623)
            Catch ex As Exception

                Result += Texts.Get(203049)
            End Try
            Try
                ' tarikhSplit formats the estimated arrival date, and any exception it raises
                ' gives fallback 203137.
                Result = Result & Texts.Get(203096) & Convert.ToString(tarikhSplit(result2.Loading.EstimatedArrivalDate_pDate)) & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(203137)
            End Try

            Result += Texts.Get(203192)
            ' Unlike the loading section, destination sits inside one outer Try: if Destination is
            ' Nothing, the city line throws and the whole section becomes text 203451, but once
            ' the city succeeds the remaining fields fail one at a time.
            Try
                Result = Result & Texts.Get(199677) & result2.Destination.City & Texts.Get(5623)
                Try
                    ' As in the loading section, a failure here appends the label with an empty
                    ' value.
                    Result = Result & Texts.Get(39225) & result2.Destination.Name & Texts.Get(5623)
                Catch ex As Exception
                    Result = Result & Texts.Get(39225) & Texts.Get(5623)
                End Try
                Try
                    Result = Result & Texts.Get(39189) & result2.Destination.Region & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(201992)
                End Try
                Try
                    Result = Result & Texts.Get(202049) & result2.Destination.Tariff & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(202070)
                End Try
                Try
                    Result = Result & Texts.Get(202105) & result2.Destination.TariffRetarf & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(202134)
                End Try
                Try
                    ' Destination Vahed uses its own label and fallback ids, while the other
                    ' destination lines reuse the loading ids.
                    Result = Result & Texts.Get(203231) & result2.Destination.Vahed & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(203274)
                End Try
                Try
                    Result = Result & Texts.Get(202301) & result2.Destination.TariffOther & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(202338)
                End Try
                Try
                    Dim BarnamehSodoor3 As New SazmanService.PersianDate
                    BarnamehSodoor3.Day = result2.Destination.LastLocationDatePersion.Day
                    BarnamehSodoor3.Month = result2.Destination.LastLocationDatePersion.Month
                    BarnamehSodoor3.Year = result2.Destination.LastLocationDatePersion.Year
                    Result = Result & Texts.Get(202389) & Convert.ToString(CStr(BarnamehSodoor3.Year) & Texts.Get(5787) & CStr(BarnamehSodoor3.Month) & Texts.Get(5787) & CStr(BarnamehSodoor3.Day)) & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(202432)
                End Try
                Try
                    Result = Result & Texts.Get(202489) & result2.Destination.LastLocationOperator & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(202540)
                End Try
                Try
                    ' Uses the same status mapping as the loading section.
                    Dim Status As String = Convert.ToString(result2.Destination.Status)
                    Select Case Status
                        Case Texts.Get(4633)
                            Result += Texts.Get(202618)
                        Case Texts.Get(41437)
                            Result += Texts.Get(202618)
                        Case Texts.Get(202605)
                            Result += Texts.Get(202659)
                        Case Texts.Get(48263)
                            Result += Texts.Get(202659)
                        Case Else
                            Result = Result & Texts.Get(202706) & Convert.ToString(result2.Destination.Status) & Texts.Get(5623)
                    End Select
                Catch ex As Exception
                    Result += Texts.Get(202737)
                End Try
                Try
                    Dim TozeninTakhlieh As String = Convert.ToString(result2.Destination.TozeninTakhlieh)
                    Select Case TozeninTakhlieh
                        Case CStr(1)
                            Result += Texts.Get(202782)
                        Case CStr(2)
                            Result += Texts.Get(202823)
                        Case CStr(3)
                            Result += Texts.Get(202860)
                        Case CStr(4)
                            Result += Texts.Get(202905)
                        Case Else
                            Result = Result & Texts.Get(202948) & Convert.ToString(result2.Destination.TozeninTakhlieh) & Texts.Get(5623)
                    End Select
                Catch ex As Exception
                    Result += Texts.Get(202975)
                End Try
                Try
                    Result = Result & Texts.Get(203016) & Convert.ToString(result2.Destination.PostCode) & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(203049)
                End Try
                Try
                    Result = Result & Texts.Get(203331) & Convert.ToString(tarikhSplit(result2.Destination.EstimatedArrivalDate_pDate)) & Texts.Get(5623)
                Catch ex As Exception
                    Result += Texts.Get(203384)
                End Try
            Catch
                Result += Texts.Get(203451)
            End Try
            Result += Texts.Get(203460)
            Try
                Result = Result & Texts.Get(203491) & result2.Shenavar.Vahed & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(203534)
            End Try
            Try
                Result = Result & Texts.Get(59648) & result2.Shenavar.TellComAddress & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(203591)
            End Try
            Try
                Result = Result & Texts.Get(203632) & result2.Shenavar.Address & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(203659)
            End Try
            Try
                Result = Result & Texts.Get(203700) & Convert.ToString(result2.Shenavar.FullAddress.ToString()) & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(203745)
            End Try
            Try
                ' An empty FullAddress, or one equal to text 6705, appends fixed text 203804
                ' instead of CompleteAddress; Or evaluates both sides, so FullAddress is read
                ' twice, and a Nothing FullAddress throws into fallback 203916.
                If Convert.ToString(result2.Shenavar.FullAddress.ToString()) = Texts.Get(6705) Or Convert.ToString(result2.Shenavar.FullAddress.ToString()) = "" Then
                    Result += Texts.Get(203804)
                Else
                    Result = Result & Texts.Get(203867) & Convert.ToString(result2.Shenavar.CompleteAddress.ToString()) & Texts.Get(5623)
                End If
            Catch ex As Exception

                Result += Texts.Get(203916)
            End Try
            Try
                Result = Result & Texts.Get(203979) & result2.Shenavar.PostCode & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(204034)
            End Try
            Try
                Dim Darkhst As String = Convert.ToString(result2.Shenavar.Status)
                ' Matches four status texts like the loading section does, but with id 44512 in
                ' place of 202605, and maps them to texts 204103 and 204142.
                Select Case Darkhst
                    Case Texts.Get(4633)
                        Result += Texts.Get(204103)
                    Case Texts.Get(41437)
                        Result += Texts.Get(204103)
                    Case Texts.Get(44512)
                        Result += Texts.Get(204142)
                    Case Texts.Get(48263)
                        Result += Texts.Get(204142)
                    Case Else
                        Result = Result & Texts.Get(204187) & result2.Shenavar.Status.ToString() & Texts.Get(5623)

                End Select

            Catch ex As Exception
                Result += Texts.Get(204216)
            End Try
            Try
                Result = Result & Texts.Get(204259) & result2.Shenavar.CellPhoneNumber & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(204294)
            End Try
            Try
                Result = Result & Texts.Get(204343) & tarikhSplit(result2.Shenavar.PartCreation_PDate) & Texts.Get(5623)
            Catch ex As Exception
                Result += Texts.Get(204396)
            End Try
            Try
                ' Puts the expiration date first with no leading label, then text 204463.
                Result = Result & tarikhSplit(result2.Shenavar.ExpirationDate_PDate) & Texts.Get(204463)
            Catch ex As Exception
                Result += Texts.Get(204484)
            End Try
        Catch ex As FaultException(Of ValidationFault)

            ' Faults come only from the lookup call, before any report text is added, so Item1
            ' stays empty; each validation item appends its code, text 198342, its description and
            ' text 199123, and an empty array adds nothing.
            Dim faults() As ValidationItem = ex.Detail.ValidaitonFaultItems

            For Each validationItem As ValidationItem In faults
                MassageErr = MassageErr & CStr(validationItem.ErrorCode) & Texts.Get(198342) & validationItem.ErrorDescription.ToString() & Texts.Get(199123)
            Next

        Catch ex As FaultException(Of AccessControlFault)

            ' The typed fault handlers must stay ahead of the plain FaultException handler,
            ' because FaultException(Of T) derives from it and the first matching Catch wins.
            MassageErr = MassageErr & ex.Message & Texts.Get(17628)

        Catch ex As FaultException(Of ServiceInternalFault)

            MassageErr = MassageErr & ex.Message & Texts.Get(17628)

        Catch ex As FaultException

            MassageErr = MassageErr & ex.Message & Texts.Get(17628)

        Catch ex As Exception
            ' Catches everything else, such as constructor, decryption or Open failures; any
            ' report text built before the exception is kept.
            MassageErr = MassageErr & ex.Message & Texts.Get(17628)
        Finally
            ' Close can throw on a faulted channel, and Abort then releases the channel, so a
            ' failed close never replaces the value being returned.
            If TRNServiceObject IsNot Nothing Then
                Try
                    TRNServiceObject.Close()
                Catch
                    TRNServiceObject.Abort()
                End Try
            End If
        End Try

        ' Reached after normal completion or any outer handler; the early return on a failed call
        ' returns from inside the Try instead.
        Return New Tuple(Of String, String)(Result, MassageErr)
    End Function
#End Region

End Class
