' Fetches the bill of lading recorded for a driver's national ID from the remote transport service
' and turns it into a multi-line Persian text report. DriverInf10Day opens a service client with
' decrypted stored credentials and awaits one lookup call. It then appends labelled sections for
' the contractor, invoice, transport, goods, customs, origin and destination, both drivers and the
' freighter. Most fields are read in their own Try block, so a missing field writes a dashed
' placeholder instead of stopping the report. Errors from the call go into a separate string, and
' both strings are returned as one tuple.
Imports QuateZa.SazmanService
Imports QuateZa.SolranixDatabaseModel
Imports System.Security.Cryptography.X509Certificates
Imports System.ServiceModel
Imports System.Security.Authentication
Imports System.Net.Security


Partial Public Class Sazman

    ''' <summary>
    ''' Returns a tuple whose Item1 is the report text and whose Item2 is the error text; callers
    ''' must check both, because a failure part way through can leave a partial report in Item1 and
    ''' a message in Item2.
    ''' </summary>
    Public Shared Async Function DriverInf10Day(driverNationalId As String) As Task(Of Tuple(Of String, String))

        Dim NationalCode As String = driverNationalId
        ' Collects error messages only: the early-return path and the fault handlers at the end
        ' append here, never to the report.
        Dim text = ""
        ' Holds the report that is built up section by section; it is still empty when the early
        ' return fires, so that path returns an empty report.
        Dim text_ As String = ""
        ' Starts as Nothing so the cleanup after the outer Try can tell whether construction
        ' succeeded before calling Abort on it.
        Dim client As QuateZa.SazmanService.TRNServiceClient = Nothing
        Try

            ' If the constructor throws, client stays Nothing and control jumps to the generic
            ' handler at the end of the method, which records the message.
            client = New QuateZa.SazmanService.TRNServiceClient(binding, adress)
            ' The user name and password are both produced by CodingWindows.Decrypt from stored
            ' values and must be set before Open, because the credentials are taken when the
            ' channel opens.
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            ' The channel is opened explicitly before the asynchronous lookup, so a connection or
            ' authentication failure surfaces here and goes to the outer handlers rather than to
            ' the inner catch.
            client.Open()
            Dim NewBill As SazmanService.BillOfLadingFullInfo
            Try

                ' Service faults from this call go to the typed fault handlers at the end. Any
                ' other exception is handled by the catch just below with one generic message.
                NewBill = Await client.GetBillOfLadingByDriverNationalIDAsync(NationalCode)

            Catch ex As Exception When Not TypeOf ex Is FaultException
                text += "خطا در دریافت اطلاعات بارنامه " + VBCrLf
                ' Abort tears down the channel at once without a graceful close; the method
                ' returns here and never reaches the shared cleanup at the end.
                client.Abort()
                Return New Tuple(Of String, String)(text_, text)
            End Try

            text_ += "اطلاعات پیمانکار :
................................................
  "
            ' Unlike the fields that follow, this line has no Try of its own: if Company is
            ' Nothing, the NullReferenceException reaches the final generic handler, whose message
            ' goes to the error text, and the report keeps only the section heading.
            text_ += "کد : " & NewBill.Company.Code.ToString & " " + VBCrLf
            Try
                text_ += "نام : " & NewBill.Company.Name & " " + VBCrLf

            Catch ex As Exception
                text_ += "نام : --------"
            End Try

            Try
                text_ += "کمتاژ : " & NewBill.Company.LOCATION.ToString & " " + VBCrLf

            Catch ex As Exception
                text_ += "کمتاژ : --------"
            End Try

            Try
                text_ += "کد عضویت : " & NewBill.Company.NationalCode.ToString & " " + VBCrLf

            Catch ex As Exception
                text_ += "کد عضویت : --------"
            End Try

            Try

                text_ += "رانندگان مجاز : " & NewBill.Company.Branch.Name.ToString & " " + VBCrLf

            Catch ex As Exception
                text_ += "رانندگان مجاز : --------"
            End Try


            text_ += "اطلاعات صورتحساب :
................................................
 " + VBCrLf
            Try
                ' The issue date's day, month and year are copied one by one into a service
                ' PersianDate, then printed year/month/day with no zero padding, so single-digit
                ' months and days appear as one digit.
                Dim NewPersianIssuDateDate As New QuateZa.SazmanService.PersianDate

                NewPersianIssuDateDate.Day = NewBill.IssuDate.Day
                NewPersianIssuDateDate.Month = NewBill.IssuDate.Month
                NewPersianIssuDateDate.Year = NewBill.IssuDate.Year

                text_ += "تاریخ صدور صورتحساب : " & NewPersianIssuDateDate.Year & "/" & NewPersianIssuDateDate.Month & "/" & NewPersianIssuDateDate.Day & " " + VBCrLf

            Catch ex As Exception
                text_ += "تاریخ صدور صورتحساب : ---------"
            End Try

            Try
                text_ += "شماره صورتحساب : " & NewBill.Number & " " + VBCrLf

            Catch ex As Exception
                text_ += "شماره صورتحساب : ---------"
            End Try

            Try
                text_ += "شماره سریال : " & NewBill.Serial & " " + VBCrLf

            Catch ex As Exception
                text_ += "شماره سریال : ---------"
            End Try


            Try
                Dim mystatus = New QuateZa.SazmanService.BillOfLadingStatus

                ' The New on the previous line is replaced straight away; only the value read from
                ' the bill is used.
                mystatus = NewBill.Status
                ' Compares the enum member's name as text, so only a member spelled exactly
                ' "active" gets the translated label; any other status prints its raw member name.
                If mystatus.ToString() = "active" Then

                    text_ += "وضعیت : فعال " + VBCrLf


                Else

                    text_ += "وضعیت : " & mystatus.ToString() & " " + VBCrLf

                End If
            Catch ex As Exception
                text_ += "وضعیت : ---------"
            End Try

            Try
                text_ += "کد ردیابی : " & NewBill.TraceCode.ToString & " " + VBCrLf

            Catch ex As Exception
                text_ += "کد ردیابی : ----------"
            End Try

            Try
                text_ += "هزینه  : " & NewBill.Cost.ToString & " " + VBCrLf
            Catch ex As Exception
                text_ += "هزینه  : ----------"
            End Try

            text_ += "
اطلاعات حمل و نقل:
................................................
 " + VBCrLf
            Try
                text_ += "کد نوع انتقال : " & NewBill.TransitTypecode & " " + VBCrLf

            Catch ex As Exception
                text_ += "کد نوع انتقال : ----------"
            End Try


            Try
                text_ += "نوع انتقال : " & NewBill.TransitTypeTitle & " " + VBCrLf

            Catch ex As Exception
                text_ += "نوع انتقال : ----------"
            End Try


            Try
                ' The service array is copied into a List before looping; a Nothing array makes
                ' AddRange throw, and the empty outer catch then leaves the goods section out with
                ' no placeholder.
                Dim goodInfoList As New List(Of GoodFullInfo)
                goodInfoList.AddRange(NewBill.GoodInfoList)

                ' Items are numbered from 1 in the report by printing i + 1.
                For i As Integer = 0 To goodInfoList.Count - 1
                    Try
                        text_ += " " + VBCrLf
                        text_ += "کالا شماره " & (i + 1).ToString & " : " + VBCrLf
                        text_ += "کد نوع : " & goodInfoList(i).GoodTypeCode.ToString & " " + VBCrLf
                        text_ += "عنوان نوع : " & goodInfoList(i).GoodTitle.ToString & " " + VBCrLf
                        text_ += "وزن : " & goodInfoList(i).Weight.ToString & " " + VBCrLf
                        text_ += "کد نوع بسته بندی : " & goodInfoList(i).PackingTypeCode.ToString & " " + VBCrLf
                        text_ += "عنوان نوع بسته بندی : " & goodInfoList(i).PackingTitle.ToString & " " + VBCrLf
                        text_ += "مقدار : " & Convert.ToString(goodInfoList(i).Value.ToString()) & " " + VBCrLf
                        text_ += " " & vbNewLine


                    Catch
                        ' A failure on any property of an item stops the whole goods loop. Lines
                        ' already appended for that item stay, so with a Nothing title on the
                        ' second item the report keeps its number and type code, and later items
                        ' are not printed.
                        Exit For

                    End Try
                Next


            Catch ex As Exception


            End Try

            Try
                text_ += "کد گمرک : " & NewBill.CustomInfo.Code & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد گمرک : ----------"
            End Try
            Try
                text_ += "شماره کوتاژ : " & NewBill.CustomInfo.KootajNo & " " + VBCrLf
            Catch ex As Exception
                text_ += "شماره کوتاژ : ----------"
            End Try
            Try
                ' The customs date is printed year/month/day straight from the service value, with
                ' no PersianDate copy as used for the other dates.
                text_ += "تاریخ کوتاژ : " & NewBill.CustomInfo.KootajDate.Year.ToString & "/" & NewBill.CustomInfo.KootajDate.Month.ToString & "/" & NewBill.CustomInfo.KootajDate.Day.ToString & " " + VBCrLf
            Catch ex As Exception
                text_ += "تاریخ کوتاژ : ----------"
            End Try

            text_ += "
اطلاعات مبدا/مقصد:
................................................
 " + VBCrLf
            Try
                text_ += "کد شهر مبدا : " & NewBill.OriginCityCode & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد شهر مبدا : ----------"


            End Try

            Try
                text_ += "شهر مبدا : " & NewBill.OriginCityName & " " + VBCrLf
            Catch ex As Exception
                text_ += "شهر مبدا : ----------"
            End Try

            Try
                text_ += "نام فرستنده : " & NewBill.Sender.Name & " " + VBCrLf
            Catch ex As Exception
                text_ += "نام فرستنده : ----------"
            End Try
            Try
                text_ += "کد ملی/کد اقتصادی فرستنده : " & NewBill.Sender.NationalCode & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد ملی/کد اقتصادی فرستنده : ----------"
            End Try

            Try
                text_ += "کد پستی مبدا : " & NewBill.Sender.PostalCode & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد پستی مبدا : ----------"
            End Try

            ' A plain divider separates the origin fields from the destination fields inside the
            ' same section.
            text_ += "................................................" + VBCrLf

            Try
                text_ += "کد شهر مقصد : " & NewBill.DestinationCityCode & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد شهر مقصد : ----------"
            End Try

            Try
                text_ += "شهر مقصد : " & NewBill.DestinationCityName & " " + VBCrLf
            Catch ex As Exception
                text_ += "شهر مقصد : ----------"
            End Try

            Try
                text_ += "نام گیرنده : " & NewBill.Receiver.Name & " " + VBCrLf
            Catch ex As Exception
                text_ += "نام گیرنده : ----------"
            End Try

            Try
                text_ += "کد ملی/کد اقتصادی گیرنده : " & NewBill.Receiver.NationalCode & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد ملی/کد اقتصادی گیرنده : ----------"
            End Try

            Try
                text_ += "کد پستی مقصد : " & NewBill.Receiver.PostalCode & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد پستی مقصد : ----------"
            End Try

            text_ += "
اطلاعات راننده اول:
................................................
 " + VBCrLf
            Try
                text_ += "کد عضویت : " & NewBill.FirstDriver.NationalId & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد عضویت : --------"
            End Try
            Try
                text_ += "نام  راننده اول : " & NewBill.FirstDriver.Name & " " + VBCrLf
            Catch ex As Exception
                text_ += "نام  راننده اول : ----------"
            End Try
            Try
                text_ += "نام خانوادگی راننده اول : " & NewBill.FirstDriver.Family & " " + VBCrLf
            Catch ex As Exception
                text_ += "نام خانوادگی راننده اول : ----------"
            End Try

            Try
                text_ += "نام پدر راننده اول : " & NewBill.FirstDriver.FatherName & " " + VBCrLf
            Catch ex As Exception
                text_ += "نام پدر راننده اول : ----------"
            End Try

            Try
                text_ += "محل تولد راننده اول : " & NewBill.FirstDriver.BirthCityName & " " + VBCrLf
            Catch ex As Exception
                text_ += "محل تولد راننده اول : ----------"
            End Try


            Try
                text_ += "شماره گواهینامه راننده اول : " & NewBill.FirstDriver.CardNumber & " " + VBCrLf
            Catch ex As Exception
                text_ += "شماره گواهینامه راننده اول : ----------"
            End Try

            Try
                text_ += "شماره سند خودرو راننده اول : " & NewBill.FirstDriver.CertifcateNumber & " " + VBCrLf
            Catch ex As Exception
                text_ += "شماره سند خودرو راننده اول : ----------"
            End Try
            Try
                ' The first driver's card validation date is copied into a PersianDate the same
                ' way as the issue date, and printed without padding.
                Dim NewPersianDate As New QuateZa.SazmanService.PersianDate

                NewPersianDate.Day = NewBill.FirstDriver.CardValidationDate.Day
                NewPersianDate.Month = NewBill.FirstDriver.CardValidationDate.Month
                NewPersianDate.Year = NewBill.FirstDriver.CardValidationDate.Year
                text_ += "زمان انقضای گواهینامه  راننده اول : " & Convert.ToString(NewPersianDate.Year & "/" & NewPersianDate.Month & "/" & NewPersianDate.Day) & " " + VBCrLf
            Catch ex As Exception
                text_ += "زمان انقضای گواهینامه  راننده اول : ----------"
            End Try

            Try
                text_ += "شهر صدور گواهینامه  راننده اول : " & NewBill.FirstDriver.CertifcateIssueCityName & " " + VBCrLf
            Catch ex As Exception
                text_ += "شهر صدور گواهینامه  راننده اول : ----------"
            End Try

            Try
                Dim status = Convert.ToString(NewBill.FirstDriver.IsActive)

                ' Status codes are compared as strings: "1" and "2" give the same active label and
                ' "3" and "4" give the same inactive label; any other value, including an empty
                ' string, prints the raw value after the label.
                Select Case status

                    Case "1"
                        text_ += "وضعیت راننده اول:فعال " & " " + VBCrLf
                    Case "2"
                        text_ += "وضعیت راننده اول:فعال " & " " + VBCrLf
                    Case "3"
                        text_ += "وضعیت راننده اول:غیر فعال " & " " + VBCrLf
                    Case "4"
                        text_ += "وضعیت راننده اول:غیر فعال " & " " + VBCrLf
                    Case Else
                        text_ += "وضعیت راننده اول:" & Convert.ToString(NewBill.FirstDriver.IsActive) & " " + VBCrLf

                End Select
            Catch ex As Exception
                text_ += "وضعیت سرویس راننده اول : ----------"
            End Try

            Try
                ' The driver type is turned into a string, but the Case values are integers, so
                ' each comparison is numeric; "01" matches Case 1, and a value that cannot be read
                ' as a number raises a conversion error that the catch turns into the placeholder
                ' line.
                Dim Dri1TypeStr = Convert.ToString(NewBill.FirstDriver.Driver_Type)
                Select Case Dri1TypeStr
                    Case 1
                        text_ += "نوع راننده اول:راننده کشنده " & " " + VBCrLf
                    Case 2
                        text_ += "نوع راننده اول:راننده تریلی " & " " + VBCrLf
                    Case 3
                        text_ += "نوع راننده اول:راننده کفی " & " " + VBCrLf
                    Case 4
                        text_ += "نوع راننده اول:راننده کانتینر چی " & " " + VBCrLf
                    Case Else
                        text_ += "نوع راننده اول : " & Convert.ToString(NewBill.FirstDriver.Driver_Type) & " " + VBCrLf
                End Select
            Catch ex As Exception
                text_ += "نوع راننده اول : ----------"
            End Try

            Try
                text_ += "نوع گواهینامه راننده اول : " & Convert.ToString(NewBill.FirstDriver.NOVE_GAVAHINAMEH) & " " + VBCrLf
            Catch ex As Exception
                text_ += "نوع گواهینامه راننده اول : ----------"
            End Try

            Try
                ' The health card date goes through tarikhSplit before it is printed; any
                ' exception from it falls back to the placeholder.
                text_ += "تاریخ اعتبار کارت سلامت راننده اول : " & Convert.ToString(tarikhSplit(NewBill.FirstDriver.TARIKH_ETEBAR_KART_SALAMAT)) & " " + VBCrLf
            Catch ex As Exception
                text_ += "تاریخ اعتبار کارت سلامت راننده اول : ----------"
            End Try
            text_ += "
اطلاعات راننده دوم:
................................................
 " + VBCrLf
            ' The whole second-driver section sits inside one outer Try: if secondDriver is
            ' Nothing, reading NationalId here throws, and the report gets only the single
            ' placeholder line from the outer catch instead of one line per field.
            Try
                text_ += "کد عضویت : " & NewBill.secondDriver.NationalId & " " + VBCrLf
                Try
                    text_ += "نام  راننده دوم : " & NewBill.secondDriver.Name & " " + VBCrLf
                Catch ex As Exception
                    text_ += "نام  راننده دوم : " & NewBill.secondDriver.Name & " " + VBCrLf
                End Try
                Try
                    text_ += "نام خانوادگی راننده دوم : " & NewBill.secondDriver.Family & " " + VBCrLf
                Catch ex As Exception
                    text_ += "نام خانوادگی راننده دوم : ----------"
                End Try

                Try
                    text_ += "نام پدر راننده دوم : " & NewBill.secondDriver.FatherName & " " + VBCrLf
                Catch ex As Exception
                    text_ += "نام پدر راننده دوم : ----------"
                End Try

                Try
                    text_ += "محل تولد راننده دوم : " & NewBill.secondDriver.BirthCityName & " " + VBCrLf
                Catch ex As Exception
                    text_ += "محل تولد راننده دوم : ----------"
                End Try



                Try
                    text_ += "شماره گواهینامه راننده دوم : " & NewBill.secondDriver.CardNumber & " " + VBCrLf
                Catch ex As Exception
                    text_ += "شماره گواهینامه راننده دوم : ----------"
                End Try

                Try
                    text_ += "شماره سند خودرو راننده دوم : " & NewBill.secondDriver.CertifcateNumber & " " + VBCrLf
                Catch ex As Exception
                    text_ += "شماره سند خودرو راننده دوم : ----------"
                End Try
                Try
                    ' Same PersianDate copy and unpadded year/month/day format as for the first
                    ' driver's card date.
                    Dim NewPersianDate As New QuateZa.SazmanService.PersianDate

                    NewPersianDate.Day = NewBill.secondDriver.CardValidationDate.Day
                    NewPersianDate.Month = NewBill.secondDriver.CardValidationDate.Month
                    NewPersianDate.Year = NewBill.secondDriver.CardValidationDate.Year

                    text_ += "زمان انقضای گواهینامه  راننده دوم : " & Convert.ToString(NewPersianDate.Year & "/" & NewPersianDate.Month & "/" & NewPersianDate.Day) & " " + VBCrLf
                Catch ex As Exception
                    text_ += "زمان انقضای گواهینامه  راننده دوم : ----------"
                End Try

                Try
                    text_ += "شهر صدور گواهینامه  راننده دوم : " & NewBill.secondDriver.CertifcateIssueCityName & " " + VBCrLf
                Catch ex As Exception
                    text_ += "شهر صدور گواهینامه  راننده دوم : ----------"
                End Try

                Try
                    Dim statu = Convert.ToString(NewBill.secondDriver.IsActive)
                    ' Same code-to-label mapping as the first driver: 1 and 2 active, 3 and 4
                    ' inactive, any other value printed as is.
                    Select Case statu

                        Case "1"
                            text_ += "وضعیت راننده دوم:فعال " & " " + VBCrLf
                        Case "2"
                            text_ += "وضعیت راننده دوم:فعال " & " " + VBCrLf
                        Case "3"
                            text_ += "وضعیت راننده دوم:غیر فعال " & " " + VBCrLf
                        Case "4"
                            text_ += "وضعیت راننده دوم:غیر فعال " & " " + VBCrLf
                        Case Else
                            text_ += "وضعیت راننده دوم:" & Convert.ToString(NewBill.secondDriver.IsActive) & " " + VBCrLf

                    End Select
                Catch ex As Exception
                    text_ += "وضعیت سرویس راننده دوم : ----------"
                End Try

                Try
                    Dim Dri2TypeStr = Convert.ToString(NewBill.secondDriver.Driver_Type)
                    ' Same numeric matching of integer cases against a string as for the first
                    ' driver.
                    Select Case Dri2TypeStr
                        Case 1
                            text_ += "نوع راننده دوم:راننده کشنده " & " " + VBCrLf
                        Case 2
                            text_ += "نوع راننده دوم:راننده تریلی " & " " + VBCrLf
                        Case 3
                            text_ += "نوع راننده دوم:راننده کفی " & " " + VBCrLf
                        Case 4
                            text_ += "نوع راننده دوم:راننده کانتینر چی " & " " + VBCrLf
                        Case Else
                            text_ += "نوع راننده دوم : " & Convert.ToString(NewBill.secondDriver.Driver_Type) & " " + VBCrLf
                    End Select

                Catch ex As Exception
                    text_ += "نوع راننده دوم : ----------"
                End Try


                Try
                    text_ += "نوع گواهینامه راننده دوم : " & Convert.ToString(NewBill.secondDriver.NOVE_GAVAHINAMEH) & " " + VBCrLf
                Catch ex As Exception
                    text_ += "نوع گواهینامه راننده دوم : ----------"
                End Try

                Try
                    text_ += "تاریخ اعتبار کارت سلامت  راننده دوم : " & Convert.ToString(tarikhSplit(NewBill.secondDriver.TARIKH_ETEBAR_KART_SALAMAT)) & " " + VBCrLf
                Catch ex As Exception
                    text_ += "تاریخ اعتبار کارت سلامت  راننده دوم : ----------"
                End Try

            Catch
                text_ += "راننده دوم : ----------"
            End Try

            text_ += "اطلاعات ناقل:
................................................
 " + VBCrLf
            Try
                text_ += "شماره کارت ماشین : " & NewBill.FreighterFullInfo.CardNumber & " " + VBCrLf
            Catch ex As Exception
                text_ += "شماره کارت ماشین : ----------"
            End Try
            Try
                text_ += "شماره پلاک : " & NewBill.FreighterFullInfo.PlaqueNumber & " " + VBCrLf
            Catch ex As Exception
                text_ += "شماره پلاک : ----------"
            End Try
            Try
                text_ += "سریال پلاک : " & NewBill.FreighterFullInfo.PlaqueSerialNumber & " " + VBCrLf
            Catch ex As Exception
                text_ += "سریال پلاک : ----------"
            End Try
            Try
                text_ += "کد شهر صدور شماره پلاک : " & Convert.ToString(NewBill.FreighterFullInfo.PlaqueCityCode.ToString()) & " " + VBCrLf
            Catch ex As Exception
                text_ += "کد شهر صدور شماره پلاک : ----------"
            End Try

            Try
                ' A plaque city code of "0" or an empty string prints the unknown-city label
                ' instead of PlaqueCityName. Any other code prints the name, so a Nothing name
                ' throws on ToString and the placeholder is written instead.
                If Convert.ToString(NewBill.FreighterFullInfo.PlaqueCityCode.ToString()) = "0" Or Convert.ToString(NewBill.FreighterFullInfo.PlaqueCityCode.ToString()) = "" Then
                    text_ += "شهر صدور شماره پلاک : نامشخص " + VBCrLf
                Else
                    text_ += "شهر صدور شماره پلاک : " & Convert.ToString(NewBill.FreighterFullInfo.PlaqueCityName.ToString()) & " " + VBCrLf

                End If
            Catch ex As Exception
                text_ += "شهر صدور شماره پلاک : ----------"
            End Try

            Try
                text_ += "نوع گواهینامه : " & NewBill.FreighterFullInfo.NOVE_GAVAHINAMEH & " " + VBCrLf
            Catch ex As Exception
                text_ += "نوع گواهینامه : ----------"
            End Try

            Try
                Dim carstatus = Convert.ToString(NewBill.FreighterFullInfo.IsActive)
                ' The vehicle status follows the same mapping as the driver statuses; the fallback
                ' prints IsActive.ToString() directly, so a Nothing value throws there and the
                ' catch writes the shorter status placeholder.
                Select Case carstatus
                    Case "1"
                        text_ += "وضعیت خودرو : فعال " & " " + VBCrLf

                    Case "2"
                        text_ += "وضعیت خودرو : فعال " & " " + VBCrLf
                    Case "3"
                        text_ += "وضعیت خودرو : غیر فعال " & " " + VBCrLf

                    Case "4"
                        text_ += "وضعیت خودرو : غیر فعال " & " " + VBCrLf

                    Case Else
                        text_ += "وضعیت خودرو : " & NewBill.FreighterFullInfo.IsActive.ToString() & " " + VBCrLf

                End Select

            Catch ex As Exception
                text_ += "وضعیت : ----------"
            End Try

            Try
                text_ += "سال تولید : " & NewBill.FreighterFullInfo.MadeYear & " " + VBCrLf
            Catch ex As Exception
                text_ += "سال تولید : ----------"
            End Try

            Try
                ' The technical inspection date also passes through tarikhSplit; unlike the health
                ' card dates, its result is concatenated without Convert.ToString.
                text_ += "تاریخ اعتبار معاینه فنی : " & tarikhSplit(NewBill.FreighterFullInfo.TARIKH_ETEBAR_MOAYENE_FANI) & " " + VBCrLf
            Catch ex As Exception
                text_ += "تاریخ اعتبار معاینه فنی : ----------"
            End Try

            Try
                text_ += "شماره شناسایی خودرو : " & NewBill.FreighterFullInfo.VINCode & " " + VBCrLf
            Catch ex As Exception
                text_ += "شماره شناسایی خودرو : ----------"
            End Try
        Catch ex As FaultException(Of ValidationFault)
            ' Each validation item adds its error code and its description, each followed by a
            ' line break, so one fault can add several pairs of lines to the error text.
            For Each validationFault In ex.Detail.ValidaitonFaultItems

                text += validationFault.ErrorCode & " " + VBCrLf & validationFault.ErrorDescription.ToString() + VBCrLf

            Next
        Catch ex As FaultException(Of AccessControlFault)
            ' For access-control and internal-service faults, only the fault message is recorded;
            ' their Detail objects are not read.
            text += ex.Message + " " + VBCrLf
        Catch ex As FaultException(Of ServiceInternalFault)
            text += ex.Message + " " + VBCrLf
        Catch ex As FaultException
            text += ex.Message + " " + VBCrLf
        Catch ex As Exception
            ' Catches anything else thrown inside the outer Try, including the unguarded company
            ' code read and client construction or Open failures; the report keeps whatever text
            ' was built before the exception.
            text += ex.Message + " " + VBCrLf
        End Try


        ' Reached after both success and any handled fault; the client is aborted rather than
        ' closed, and the Nothing check covers the case where construction failed.
        If client IsNot Nothing Then client.Abort()
        Abort()

        ' The report text comes first and the error text second; both may be non-empty when a
        ' failure came after part of the report was written.
        Return New Tuple(Of String, String)(text_, text)

    End Function
End Class
