Imports QuateZa.SazmanService
Imports System.Net
Imports System.ServiceModel
Partial Public Class Sazman

        ''' <summary>
        ''' Looks up a bill of lading by serial and number and renders it as HTML panels. Apart from
        ''' an exception thrown inside the ValidationFault handler, every error is caught and
        ''' reported through the second tuple item rather than thrown.
        ''' </summary>
        Public Shared Async Function EstelamBarnameCS(bilNumberText As String, NumberKeshti As String) As Task(Of Tuple(Of String, String, String))

            ' The account number arrives as text and stays text until the service call, where CLng
            ' converts it. Nothing is checked or trimmed before that point, so every invalid value
            ' surfaces as an exception message in result.
            Dim bilNumber As String = bilNumberText
            ' result gathers every user-facing message, from the not-found text to each fault
            ' line. Messages are appended, never replaced, so several validation items end up
            ' joined by "<br />" separators.
            Dim result As String = ""
            ' ResultMain is built by appending only. Every section adds its own markup after the
            ' previous one, so the order of the blocks below is the order the panels appear on the
            ' page.
            Dim ResultMain As String = ""
            ' traceCode starts empty and is set in one place only, inside the trace-code field
            ' block. Every other path, whether a failure or a missing bill, returns it as "".
            Dim traceCode As String = ""

            ' The client is declared before the Try so the Finally block can see it. It stays
            ' Nothing when the constructor or an earlier line throws, and the Finally tests for
            ' that before touching it.
            Dim trnServiceClient As TRNServiceClient = Nothing
            Try
                ' The log entry is written before the client is created, so it appears even when
                ' the connection later fails.
                Log("کشتک")
                ' The same shared binding and address are used by every method of this partial
                ' class. A fresh client is built here for each lookup and is released in the
                ' Finally, so no channel is kept between calls.
                trnServiceClient = New TRNServiceClient(binding, adress)
                ' Credentials must be set before Open. Once the channel factory is open, WCF makes
                ' ClientCredentials read-only and changing them throws.
                trnServiceClient.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
                ' The password is decrypted by the same helper and flag as the user name. A
                ' failure in either decrypt happens before Open and is reported through the
                ' general Exception handler.
                trnServiceClient.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
                ' Connection failures here are not FaultExceptions. They reach only the final
                ' Catch as a general exception message.
                trnServiceClient.Open()

                ' No initial value is given because the Await below always assigns it before any
                ' read. A throw from the call skips every read of this variable.
                Dim bilResault As BillOfLadingFullInfo
                ' CLng throws InvalidCastException for empty or non-numeric text and
                ' OverflowException for values beyond Long. Both reach the final Catch. A decimal
                ' string is rounded by CLng rather than rejected, so "12.5" becomes 12 with
                ' round-half-to-even. Faults from the service call surface at the Await and are
                ' sorted by the Catch clauses below.
                bilResault = Await trnServiceClient.LoadBillOfLadingByNumberAsync(NumberKeshti, CLng(bilNumber))
                ' When the service returns Nothing, only the not-found message is set. ResultMain
                ' and traceCode stay "", so the first and third tuple items are empty.
                If bilResault Is Nothing Then
                    ' This path throws nothing, so the Finally closes the client normally. Unlike
                    ' the fault messages, this text gets no "<br/>" suffix and is not
                    ' HTML-encoded, since it is a fixed literal.
                    result = result + ("کشتک یافت نشد")

                Else
                    ' Every section shares this one panel-success div. Each later section first
                    ' closes the previous panel-body with "</div>" and then opens its own heading
                    ' and body. Each field is a col-md-2 label plus a col-md-2 value, so a pair
                    ' takes 4 of 12 columns and three pairs fit per row on md. At xs and sm a pair
                    ' takes 6 columns, so two pairs fit per row.
                    ResultMain = ResultMain + ("<div class='panel-success'><div class='panel-heading'><h3 class='panel-title'>اطلاعات کشتک</h3></div><div class='panel-body row '>")

                    ' This read is outside any field-level Try. A missing Company goes to the
                    ' outer handlers, so ResultMain is returned holding only the opening panel
                    ' markup and the message lands in result.
                    ResultMain = ResultMain & ("<b class='col-md-2 col-xs-3 col-sm-3' > شرکت  :</b><div class='col-md-2  col-xs-3 col-sm-3'> " + WebUtility.HtmlEncode(bilResault.Company.Code.ToString) + "</div>")

                    ' This wrapper turns a missing Name into an empty cell. By this point Company
                    ' itself is known to be non-Nothing, because the Code read above would already
                    ' have thrown.
                    Try
                        ' Every field follows the same pattern. The Try appends the label and
                        ' encoded value, and the Catch appends the same label with an empty value
                        ' cell. This keeps label and value cells paired in the grid when a nested
                        ' object is Nothing or a conversion throws.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 ' > نام شرکت  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Company.Name) + "</div>")
                    Catch ex As Exception
                        ' The fallback repeats the label text exactly, so a row still shows which
                        ' field is blank. Keep the two label copies in step when editing either
                        ' one.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 ' > نام شرکت  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> </div>")
                    End Try
                    Try
                        ' LOCATION is read through ToString. A Nothing LOCATION therefore throws
                        ' rather than printing blank, and the Catch below supplies the empty value
                        ' cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 ' > شعبه  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Company.LOCATION.ToString) + "</div>")
                    Catch ex As Exception
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 ' > شعبه  :</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try
                    Try
                        ' NationalCode also goes through ToString before encoding, so a missing
                        ' value is handled by the Catch, not by the encoder.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد ملی :</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.Company.NationalCode.ToString) + "</div>")
                    Catch ex As Exception
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد ملی :</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    Try
                        ' This reads two levels deep, Company.Branch.Name. A Nothing Branch or a
                        ' Nothing Name both end in the same labelled empty cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نام :</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Company.Branch.Name.ToString) + "</div>")
                    Catch ex As Exception
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نام :</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try


                    '------------------------------
                    ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ صدور:</b>")
                    ' The issue-date label was appended before this Try, outside it. So both
                    ' branches here add only the value cell, and the label appears whether or not
                    ' the date parts can be read.
                    Try
                        ' A new PersianDate is made for this field alone. The driver date blocks
                        ' below create their own instances, so nothing carries over between them.
                        Dim p As New PersianDate
                        ' The day, month and year are copied one at a time from IssuDate. A throw
                        ' from any of these three reads or setters skips the markup line and goes
                        ' to the Catch, which adds an empty value cell.
                        p.Day = bilResault.IssuDate.Day
                        p.Month = bilResault.IssuDate.Month
                        p.Year = bilResault.IssuDate.Year
                        ' The parts are joined as Year/Month/Day with no zero padding, so a
                        ' single-digit month or day is shown as one digit.
                        ResultMain = ResultMain & ("<div class='col-md-2  col-xs-3 col-sm-3 '>  " + CStr(p.Year) + "/" + CStr(p.Month) + "/" + CStr(p.Day) + "</div>")

                    Catch ex As Exception
                        ' Only the value div is added here, matching the label appended above.
                        ' Adding a label in this fallback would print it twice.
                        ResultMain = ResultMain & ("<div class='col-md-2  col-xs-3 col-sm-3 '></div>")
                    End Try
                    '-------------------------------

                    Try
                        ' Number goes through CStr with no HtmlEncode, unlike the text fields
                        ' around it. Its value is inserted into the markup as CStr returns it.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>   شماره کشتک  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + CStr(bilResault.Number) + "</div>")
                    Catch ex As Exception
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>   شماره کشتک  :</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try

                    Try
                        ' WebUtility.HtmlEncode returns its input unchanged when that input is
                        ' Nothing or empty. A Nothing Serial therefore concatenates as an empty
                        ' cell without reaching the Catch.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>  کد سریال کشتک :</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Serial) + "</div>")
                    Catch ex As Exception
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>  کد سریال کشتک :</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try

                    Try
                        ' The explicit Nothing assignment is overwritten on the next line. The
                        ' status is then judged only by its ToString text.
                        Dim status As BillOfLadingStatus = Nothing
                        ' The status is copied once so that the comparison and the displayed text
                        ' below both come from the same read.
                        status = bilResault.Status
                        ' The draft label is shown only when the status text is exactly "0". Any
                        ' other status is shown as its ToString text.
                        If status.ToString = "0" Then

                            ' The draft label is a fixed literal, so nothing from the service
                            ' reaches the markup on this branch.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت :</b><div class='col-md-2  col-xs-3 col-sm-3 '> پیش نویس</div>")
                        Else
                            ' Here the status text is inserted with no HtmlEncode, so whatever its
                            ' ToString returns is placed into the markup directly.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>  وضعیت :</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + status.ToString + "</div>")
                        End If
                    Catch ex As Exception
                        ' Reached when the status read or its ToString throws. The label is kept
                        ' and the value left blank, in the same way as the other fields.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت :</b><div class='col-md-2  col-xs-3 col-sm-3 '></div>")
                    End Try


                    Try
                        ' The trace code appears twice in the result: HTML-encoded inside the
                        ' markup, and raw in the third tuple item. Callers that need the plain
                        ' value should use the tuple item, not parse the HTML.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد رهگیری بارنامه:</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.TraceCode.ToString) + "</div>")
                        ' traceCode is assigned only after the HTML append succeeds. When
                        ' TraceCode is Nothing, ToString throws first and the third tuple item
                        ' stays "".
                        traceCode = bilResault.TraceCode.ToString
                    Catch ex As Exception
                        ' After this fallback the tuple's trace code is still "", because the
                        ' assignment inside the Try never ran.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد رهگیری بارنامه:</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")

                    End Try

                    Try
                        ' Cost is shown through ToString, so its format comes from that type's
                        ' default string form under the current culture. No currency or thousands
                        ' formatting is applied here.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کرایه</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Cost.ToString) + "</div>")

                    Catch ex As Exception

                        ' The fallback keeps the label without a colon, the same as the success
                        ' branch. Only the value cell differs.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کرایه</b><div class='col-md-2  col-xs-3 col-sm-3  '></div>")

                    End Try
                    ' This closes the bill panel-body before the fleet heading. Removing it would
                    ' nest the next body inside the previous one.
                    ResultMain = ResultMain & ("</div><div class='panel-heading'><h3 class='panel-title'>اطلاعات ناوگان</h3></div><div class='panel-body row '>")

                    Try

                        ' The transit type code goes through CStr and then HtmlEncode before
                        ' insertion. A conversion failure from CStr goes to the Catch.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع حمل:</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(CStr(bilResault.TransitTypecode)) + "</div>")
                    Catch ex As Exception
                        ' This is the first field of the fleet panel. Its fallback still emits the
                        ' label, so the grid row keeps its label/value rhythm even when the field
                        ' is missing.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>  نوع حمل:</b><div class='col-md-2  col-xs-3 col-sm-3 '> </div>")

                    End Try

                    Try
                        ' TransitTypeTitle is encoded directly. A Nothing title gives an empty
                        ' cell through the encoder, not through the Catch.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>   عنوان حمل:</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.TransitTypeTitle) + "</div>")
                    Catch ex As Exception

                        ' Reached only when reading TransitTypeTitle throws, for example when the
                        ' encoded concatenation itself fails.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>   عنوان حمل:</b><div class='col-md-2  col-xs-3 col-sm-3 '> </div>")
                    End Try

                    ' The list is declared before its Try so the later Next loop and the inner
                    ' handlers all see the same copy of the goods.
                    Dim list As List(Of GoodFullInfo) = Nothing
                    Try
                        ' A new list is made each call and filled from the service array. Later
                        ' reads use this copy, not bilResault.GoodInfoList.
                        list = New List(Of GoodFullInfo)()

                        ' AddRange throws when GoodInfoList is Nothing. The empty Catch of the
                        ' outer Try then swallows it, so no goods rows are written at all.
                        list.AddRange(bilResault.GoodInfoList)
                        ' With an empty list this runs 0 To -1, so no goods and no headings are
                        ' written. With three goods, i takes 0, 1 and 2, and the headings show 1,
                        ' 2 and 3.
                        For i = 0 To list.Count - 1
                            ' Each good gets its own Try, so one bad good stops the loop without
                            ' affecting the customs fields that follow the goods block.
                            Try
                                ' The clearfix forces each good to start on a new grid row, so a
                                ' good's fields never share a row with the previous good's last
                                ' cells.
                                ResultMain = ResultMain & ("<div class='clearfix'></div>")

                                ' The heading shows a 1-based position, so the first good is
                                ' numbered 1 while the list index is 0.
                                ResultMain = ResultMain & ("<div class='panel-heading panel-title ' style='color: red;'>" + (i + 1).ToString() + " </div>")
                                ' The six fields of a good have no per-field fallback. A Nothing
                                ' GoodTypeCode here throws on ToString, which triggers the Exit
                                ' For below.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد نوع کالا : </b><div class='col-md-2  col-xs-3  col-sm-3 '> " + WebUtility.HtmlEncode(list.Item(i).GoodTypeCode.ToString) + "</div>")
                                ' GoodTitle also goes through ToString, so a Nothing title stops
                                ' the whole goods listing at this good.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> عنوان کالا : </b><div class='col-md-2  col-xs-3  col-sm-3 '> " + WebUtility.HtmlEncode(list.Item(i).GoodTitle.ToString) + "</div>")
                                ' The weight is shown with the default ToString of its type. No
                                ' unit is appended to the value.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> مقدار وزن : </b><div class='col-md-2  col-xs-3  col-sm-3 '> " + WebUtility.HtmlEncode(list.Item(i).Weight.ToString) + "</div>")
                                ' The packing code follows the same rule as the goods code. A
                                ' Nothing value ends the loop at this good.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد نوع بسته بندی : </b><div class='col-md-2  col-xs-3  col-sm-3 '> " + WebUtility.HtmlEncode(list.Item(i).PackingTypeCode.ToString) + "</div>")
                                ' The packing title follows the same rule. A Nothing value ends
                                ' the loop, leaving this good's earlier cells in place.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> عنوان نوع بسته بندی : </b><div class='col-md-2  col-xs-3  col-sm-3 '> " + WebUtility.HtmlEncode(list.Item(i).PackingTitle.ToString) + "</div>")
                                ' The value goes through ToString and then Convert.ToString before
                                ' encoding. The inner ToString is where a Nothing value would
                                ' throw.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> ارزش کالا : </b><div class='col-md-2  col-xs-3  col-sm-3 '> " + WebUtility.HtmlEncode(Convert.ToString(list.Item(i).Value.ToString)) + "</div>")
                                ' This closing clearfix ends the good's block, so the next
                                ' heading, or the customs fields after the loop, start on a fresh
                                ' row.
                                ResultMain = ResultMain & ("<div class='clearfix'></div>")

                            Catch
                                ' The first failing field ends the loop. Goods after it are not
                                ' listed, and any fields of the failing good that were already
                                ' appended stay in ResultMain.
                                Exit For
                            End Try

                        Next

                    Catch ex As Exception

                    End Try
                    '------------------------------------------------------
                    Try

                        ' CustomInfo is read separately by each of the three customs fields. When
                        ' it is Nothing, each one falls back on its own, giving three labelled
                        ' empty cells.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد گمرک:</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.CustomInfo.Code) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the customs-code label, so the row shows which value
                        ' is blank.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد گمرک:</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try

                    Try
                        ' KootajNo is encoded directly. A Nothing number therefore becomes an
                        ' empty cell without reaching the Catch.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره کوتاژ:</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.CustomInfo.KootajNo) + "</div>")

                    Catch ex As Exception
                        ' Reached mainly when CustomInfo itself is Nothing, since a Nothing
                        ' KootajNo is absorbed by the encoder.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره کوتاژ:</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try

                    Try

                        ' This date is printed from KootajDate's own Year, Month and Day parts,
                        ' without the PersianDate step used for the issue date.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ صدور کوتاژ:</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + bilResault.CustomInfo.KootajDate.Year.ToString + "/" + bilResault.CustomInfo.KootajDate.Month.ToString + "/" + bilResault.CustomInfo.KootajDate.Day.ToString + "</div>")
                    Catch ex As Exception
                        ' This fallback carries both the label and an empty cell, because the
                        ' label for this date is built inside the Try, unlike the issue-date
                        ' label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>  تاریخ صدور کوتاژ:</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try

                    '----------------------------------------
                    ResultMain = ResultMain & ("</div><div class='panel-heading'><h3 class='panel-title'>اطلاعات مبدا و مقصد</h3></div><div class='panel-body row'>")

                    Try
                        ' The origin city code is converted by CStr and then encoded. A failing
                        ' conversion ends in the labelled empty cell below.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد شهر مبدا</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(CStr(bilResault.OriginCityCode)) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the origin city code label with an empty value cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد شهر مبدا</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    Try
                        ' OriginCityName is encoded directly. A Nothing name yields an empty cell
                        ' through the encoder.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> عنوان شهر مبدا</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.OriginCityName) + "</div>")
                    Catch ex As Exception
                        ' Reached only when the read or concatenation throws.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> عنوان شهر مبدا</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")

                    End Try
                    Try
                        ' Sender is read afresh in each of its three fields. A Nothing Sender
                        ' makes all three fall back independently.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام فرستنده</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Sender.Name) + "</div>")

                    Catch ex As Exception
                        ' This is the labelled empty cell used when Sender is missing.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام فرستنده</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try
                    Try
                        ' The sender's national code is shown as text after encoding. Its format
                        ' is not checked here.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد ملی فرستنده</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Sender.NationalCode) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the label, as for the other sender fields.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد ملی فرستنده</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try
                    Try
                        ' The postal code is shown as text after encoding. A Nothing Sender lands
                        ' in the Catch below.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد پستی فرستنده :</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Sender.PostalCode) + "</div>")
                    Catch ex As Exception
                        ' This fallback label has no colon, while the success label does. The cell
                        ' position is the same either way.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد پستی فرستنده </b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try

                    '---------------------------------------------  
                    ResultMain = ResultMain & ("<div class='clearfix'></div>")

                    ' The clearfix just before this block moves the destination fields to a new
                    ' row, separate from the origin and sender fields.
                    Try
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد شهر مقصد : </b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(CStr(bilResault.DestinationCityCode)) + "</div>")

                    Catch ex As Exception
                        ' This fallback keeps the destination city code label with an empty value
                        ' cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد شهر مقصد : </b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")

                    End Try
                    Try
                        ' DestinationCityName is encoded directly, so a Nothing value gives an
                        ' empty cell without an exception.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> عنوان شهر مقصد: </b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.DestinationCityName) + "</div>")
                    Catch ex As Exception

                        ' Reached only when the read or concatenation throws.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>عنوان شهر مقصد: </b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")

                    End Try

                    Try
                        ' Receiver is read separately in each of its three fields. Each falls back
                        ' on its own when Receiver is Nothing.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام گیرنده:</b><div class='col-md-2  col-xs-3 col-sm-3 '> " + WebUtility.HtmlEncode(bilResault.Receiver.Name) + "</div>")
                    Catch ex As Exception

                        ' This is the labelled empty cell used when Receiver is missing.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام گیرنده:</b><div class='col-md-2  col-xs-3  col-sm-3 '> </div>")
                    End Try
                    Try
                        ' The receiver's national code is shown as text after encoding, with no
                        ' format check.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد ملی گیرنده:</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.Receiver.NationalCode) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the receiver national code label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد ملی گیرنده:</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try

                    Try
                        ' The receiver's postal code is the last cell of the origin and
                        ' destination panel before the driver heading closes it.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد پستی گیرنده :</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.Receiver.PostalCode) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the receiver postal code label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد پستی گیرنده :</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    '---------------------------------------------------------------

                    ResultMain = ResultMain & ("</div><div class='panel-heading'><h3 class='panel-title'>اطلاعات راننده</h3></div><div class='panel-body row'>")

                    Try
                        ' FirstDriver is read separately in every driver field. A Nothing first
                        ' driver yields a full set of labelled empty cells, unlike the co-driver
                        ' block.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد ملی :</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.NationalId) + "</div>")

                    Catch ex As Exception

                        ' This fallback keeps the national code label for the first driver.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد ملی :</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try

                    Try
                        ' The first driver's name is encoded directly. A Nothing name becomes an
                        ' empty cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.Name) + "</div>")
                    Catch ex As Exception
                        ' Reached when FirstDriver is Nothing or the concatenation throws.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام راننده</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")

                    End Try
                    Try
                        ' The family name follows the same encode-only rule as the name above.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام خانوادگی راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.Family) + "</div>")
                    Catch ex As Exception

                        ' This fallback keeps the family name label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام خانوادگی راننده</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    Try
                        ' The father's name follows the same encode-only rule.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نام پدر راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.FatherName) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the father's name label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نام پدر راننده</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    Try
                        ' The birth city name follows the same encode-only rule.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر تولد</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.BirthCityName) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the birth city label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر تولد</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    Try
                        ' CardNumber is shown under the identity-number label and is encoded
                        ' before insertion.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره شناسنامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.CardNumber) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the identity-number label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره شناسنامه</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    Try
                        ' The certificate number is encoded before insertion.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>سریال شناسنامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.CertifcateNumber) + "</div>")
                    Catch ex As Exception

                        ' This fallback keeps the identity-serial label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>سریال شناسنامه</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    '-----------------------------------------------------------

                    Try
                        ' A separate PersianDate is made for the first driver's validity date,
                        ' independent of the issue-date instance used earlier.
                        Dim p As New PersianDate
                        ' The date parts are copied as Day, Month and Year. Any failed read, such
                        ' as a Nothing FirstDriver, skips to the labelled empty cell.
                        p.Day = bilResault.FirstDriver.CardValidationDate.Day
                        p.Month = bilResault.FirstDriver.CardValidationDate.Month
                        p.Year = bilResault.FirstDriver.CardValidationDate.Year
                        ' The label is inside the Try here, so the Catch must append it too. Parts
                        ' are joined without zero padding, so year 1402, month 3, day 7 shows as
                        ' 1402/3/7.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ اعتبار گواهی نامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + Convert.ToString(CStr(p.Year) + "/" + CStr(p.Month) + "/" + CStr(p.Day)) + "</div>")

                    Catch ex As Exception
                        ' This fallback carries the label because the success line above built
                        ' both cells together.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ اعتبار گواهی نامه</b><div class='col-md-2  col-xs-3 col-sm-3 '></div>")
                    End Try
                    '-------------------------------------------------------------------------
                    Try
                        ' The name of the city that issued the identity card is encoded directly,
                        ' so a Nothing name gives an empty cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر صدور کارت شناسایی</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FirstDriver.CertifcateIssueCityName) + "</div>")
                    Catch ex As Exception
                        ' Reached when FirstDriver is Nothing or the concatenation throws.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر صدور کارت شناسایی</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                    End Try
                    Try
                        ' Convert.ToString turns Nothing into "". That case and any other
                        ' unmatched text go to Case Else, where the value is shown encoded. Each
                        ' of the two display labels accepts two spellings.
                        Dim activeState As String = Convert.ToString(bilResault.FirstDriver.IsActive)
                        ' Each Case is an exact string match. A value with extra spaces or a
                        ' different spelling matches none of them and is shown as received through
                        ' Case Else.
                        Select Case activeState
                            Case Is = "فعال"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> فعال</div>")
                            Case Is = "فعل"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> فعال</div>")
                            Case Is = "غیرفعال"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> غیرفعال</div>")
                            Case Is = "غیرفعل"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> غیرفعال</div>")
                            Case Else
                                ' The raw state is encoded here because it comes from the service,
                                ' unlike the fixed labels written by the matched cases.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.FirstDriver.IsActive)) + "</div>")


                        End Select
                    Catch ex As Exception
                        ' Reached only when reading FirstDriver.IsActive throws. A Nothing
                        ' IsActive goes to Case Else as "" instead.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")

                    End Try


                    Try
                        ' Driver_Type is compared as text against "1" to "4", each mapped to a
                        ' fixed label. Any other value, including "", is shown encoded as
                        ' received.
                        Dim type As String = Convert.ToString(bilResault.FirstDriver.Driver_Type)

                        ' CStr(1) is "1", so this is a plain text comparison. " 1" or "01" do not
                        ' match and fall through to the Else branch.
                        If type = CStr(1) Then
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده </b><div class='col-md-2  col-xs-3 col-sm-3 '> اصلی</div>")

                        ElseIf type = CStr(2) Then
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> کمک راننده</div>")
                        ElseIf type = CStr(3) Then
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'> راننده امنیتی</div>")
                        ElseIf type = CStr(4) Then
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'>  کمک اول</div>")
                        Else
                            ' The unmatched type is encoded because it is service data. The four
                            ' matched branches write fixed labels.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.FirstDriver.Driver_Type)) + "</div>")
                        End If
                    Catch ex As Exception

                        ' Reached when FirstDriver itself is Nothing. A Nothing Driver_Type is
                        ' turned into "" by Convert.ToString and goes to the Else branch.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    '----------------------------------------

                    Try
                        ' The licence type is passed through Convert.ToString, so a Nothing value
                        ' gives an empty cell rather than an exception.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع گواهینامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.FirstDriver.NOVE_GAVAHINAMEH)) + "</div>")
                    Catch ex As Exception
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع گواهینامه</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    Try
                        ' The health-card validity value goes through the shared tarikhSplit
                        ' helper, then Convert.ToString and HtmlEncode. Any throw from the helper
                        ' lands in the Catch below.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ اعتبار گواهینامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(Convert.ToString(Sazman.tarikhSplit(bilResault.FirstDriver.TARIKH_ETEBAR_KART_SALAMAT))) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the label so the driver panel stays paired.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>  تاریخ اعتبار گواهینامه</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try

                    '------------------کمک راننده-----------------------
                    ResultMain = ResultMain & ("</div><div class='panel-heading'><h3 class='panel-title'>اطلاعات کمک راننده</h3></div><div class='panel-body row'>")

                    ' This whole co-driver block sits inside one outer Try, and NationalId is its
                    ' first read. When secondDriver is Nothing, control jumps straight to the
                    ' Catch at the end of the block, which appends one full-width empty column
                    ' instead of the labelled empty cells.
                    Try
                        ' This line is the guard for the whole co-driver panel. If it succeeds,
                        ' each later co-driver field has its own Try.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>کد ملی :</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.NationalId) + "</div>")
                        Try
                            ' The co-driver name is encoded directly. A Nothing name gives an
                            ' empty cell through the encoder.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.Name) + "</div>")
                        Catch ex As Exception
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.Name) + "</div>")

                        End Try
                        Try

                            ' The co-driver's family name follows the same encode-only rule.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام خانوادگی راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.Family) + "</div>")
                        Catch ex As Exception
                            ' This fallback keeps the family name label for the co-driver.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام خانوادگی راننده</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                        End Try
                        Try
                            ' The co-driver's father's name follows the same encode-only rule.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نام پدر راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.FatherName) + "</div>")
                        Catch ex As Exception

                            ' This fallback keeps the father's name label.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نام پدر راننده</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")

                        End Try
                        Try
                            ' The co-driver's birth city name is encoded directly.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر تولد</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.BirthCityName) + "</div>")
                        Catch ex As Exception
                            ' This fallback keeps the birth city label.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر تولد</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                        End Try
                        Try
                            ' This label adds a co-driver suffix that the first-driver block does
                            ' not have. Its fallback below uses the same wording.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره شناسنامه کمک راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.CardNumber) + "</div>")
                        Catch ex As Exception
                            ' This fallback keeps the suffixed identity-number label.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره شناسنامه کمک راننده </b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                        End Try
                        Try
                            ' The co-driver's certificate number is encoded before insertion.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>سریال شناسنامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.CertifcateNumber) + "</div>")
                        Catch ex As Exception
                            ' This fallback keeps the identity-serial label.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>سریال شناسنامه</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")
                        End Try

                        '---------------------------

                        Try
                            ' A separate PersianDate is created for the co-driver's validity date.
                            Dim p As New PersianDate
                            ' The parts are copied in the same Day, Month and Year order as for
                            ' the first driver. A throw skips to the labelled empty cell.
                            p.Day = bilResault.secondDriver.CardValidationDate.Day
                            p.Month = bilResault.secondDriver.CardValidationDate.Month
                            p.Year = bilResault.secondDriver.CardValidationDate.Year
                            ' The parts are joined without padding, the same as for the first
                            ' driver, so the two validity dates read alike.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ اعتبار گواهی نامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + Convert.ToString(CStr(p.Year) + "/" + CStr(p.Month) + "/" + CStr(p.Day)) + "</div>")

                        Catch ex As Exception
                            ' This fallback carries the label because the success line builds both
                            ' cells.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ اعتبار گواهی نامه</b><div class='col-md-2  col-xs-3 col-sm-3 '></div>")
                        End Try
                        '-------------------------------------------------------------------------
                        Try
                            ' The name of the city that issued the co-driver's identity card is
                            ' encoded directly.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر صدور کارت شناسایی</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.secondDriver.CertifcateIssueCityName) + "</div>")
                        Catch ex As Exception
                            ' This fallback keeps the issuing-city label.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شهر صدور کارت شناسایی</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")

                        End Try
                        '-----------------------------------------------------------

                        Try
                            ' The same active-state mapping as the first driver is used here, with
                            ' the same two spellings accepted for each label.
                            Dim activeState As String = Convert.ToString(bilResault.secondDriver.IsActive)
                            ' The same exact-match rules as the first driver apply. Unmatched text
                            ' is shown encoded.
                            Select Case activeState
                                Case Is = "فعال"
                                    ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> فعال</div>")
                                Case Is = "فعل"
                                    ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> فعال</div>")
                                Case Is = "غیرفعال"
                                    ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> غیرفعال</div>")
                                Case Is = "غیرفعل"
                                    ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> غیرفعال</div>")
                                Case Else
                                    ' The raw state is encoded here because it comes from the
                                    ' service.
                                    ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.secondDriver.IsActive)) + "</div>")


                            End Select
                        Catch ex As Exception
                            ' Reached only when the IsActive read throws. A Nothing IsActive
                            ' becomes "" and goes to Case Else.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت راننده</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")

                        End Try

                        '---------------------------------------------

                        Try
                            ' The same type-to-label mapping as the first driver is used here.
                            ' Unmatched values are shown encoded.
                            Dim type As String = Convert.ToString(bilResault.secondDriver.Driver_Type)

                            ' The same text comparison against "1" to "4" as the first driver
                            ' applies.
                            If type = CStr(1) Then
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده </b><div class='col-md-2  col-xs-3 col-sm-3 '> اصلی</div>")

                            ElseIf type = CStr(2) Then
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3 col-sm-3 '> کمک راننده</div>")
                            ElseIf type = CStr(3) Then
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'> راننده امنیتی</div>")
                            ElseIf type = CStr(4) Then
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'>  کمک اول</div>")
                            Else
                                ' The unmatched co-driver type is encoded as service data.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.secondDriver.Driver_Type)) + "</div>")
                            End If
                        Catch ex As Exception

                            ' This fallback keeps the driver-type label for the co-driver.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع راننده</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                        End Try
                        '----------------------------------------

                        Try
                            ' The co-driver's licence type goes through Convert.ToString, so a
                            ' Nothing value gives an empty cell.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع گواهینامه</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.secondDriver.NOVE_GAVAHINAMEH)) + "</div>")
                        Catch ex As Exception
                            ' This fallback keeps the licence-type label.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>نوع گواهینامه</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                        End Try
                        Try
                            ' The co-driver's health-card value also goes through tarikhSplit
                            ' before encoding. This is the last co-driver field inside the outer
                            ' Try.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> تاریخ اعتبار گواهینامه کمک راننده</b><div class='col-md-2  col-xs-3 col-sm-3'>" + WebUtility.HtmlEncode(Convert.ToString(Sazman.tarikhSplit(bilResault.secondDriver.TARIKH_ETEBAR_KART_SALAMAT))) + "</div>")
                        Catch ex As Exception
                            ' This fallback keeps the suffixed label for the co-driver's licence
                            ' validity.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3'>  تاریخ اعتبار گواهینامه کمک راننده</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                        End Try
                    Catch
                        ' This placeholder is used only when the co-driver object itself is
                        ' missing. Failures of single co-driver fields are handled by the inner
                        ' Try blocks and keep their labels.
                        ResultMain = ResultMain & ("<div class='col-md-12'></div>")
                    End Try

                    '--------------------------------------------------------------------------
                    ResultMain = ResultMain & ("</div><div class='panel-heading'><h3 class='panel-title'>اطلاعات تراکتور</h3></div><div class='panel-body row'>")
                    '--------------------------------------------------

                    Try
                        ' FreighterFullInfo is read separately by every tractor field. A Nothing
                        ' object makes each one fall back on its own.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>شماره پلاک  </b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FreighterFullInfo.CardNumber) + "</div>")
                    Catch ex As Exception
                        ' This fallback label ends with a colon, while the success label does not.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3'>شماره پلاک  : </b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    Try
                        ' The plaque number is encoded directly, so a Nothing value gives an empty
                        ' cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره پلاک</b><div class='col-md-2  col-xs-3 col-sm-3'>" + WebUtility.HtmlEncode(bilResault.FreighterFullInfo.PlaqueNumber) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the plaque number label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره پلاک</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    Try
                        ' The plaque serial is encoded directly.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3'> شماره سریال پلاک</b><div class='col-md-2  col-xs-3 col-sm-3'>" + WebUtility.HtmlEncode(bilResault.FreighterFullInfo.PlaqueSerialNumber) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the plaque serial label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره سریال پلاک</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    '------------------------------------------------------------

                    Try
                        ' PlaqueCityCode goes through ToString, so a Nothing code throws and
                        ' reaches the labelled empty cell below.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد استان پلاک </b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.FreighterFullInfo.PlaqueCityCode.ToString)) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the province code label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> کد استان پلاک </b><div class='col-md-2  col-xs-3 col-sm-3 '></div>")
                    End Try
                    Try
                        ' A province code of "0" or "" is treated as having no province, and the
                        ' name cell is left empty without reading PlaqueCityName. Or evaluates
                        ' both sides, so a Nothing code throws and reaches the Catch either way.
                        If Convert.ToString(bilResault.FreighterFullInfo.PlaqueCityCode.ToString) = "0" Or Convert.ToString(bilResault.FreighterFullInfo.PlaqueCityCode.ToString) = "" Then
                            ' For a code of "0" the name is never read, so the placeholder code
                            ' and a possibly stale name cannot disagree on the page.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام استان پلاک </b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                        Else
                            ' The name is read through ToString, so a Nothing name with a non-zero
                            ' code also falls into the Catch.
                            ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام استان پلاک </b><div class='col-md-2  col-xs-3  col-sm-3'>" + WebUtility.HtmlEncode(Convert.ToString(bilResault.FreighterFullInfo.PlaqueCityName.ToString)) + "</div>")
                        End If

                    Catch ex As Exception
                        ' Reached when the code or the name throws.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نام شهر پلاک </b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    '-----------------------------------------------
                    Try
                        ' The freighter's licence type is encoded directly, so a Nothing value
                        ' gives an empty cell.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نوع گواهینامه</b><div class='col-md-2  col-xs-3 col-sm-3'>" + WebUtility.HtmlEncode(bilResault.FreighterFullInfo.NOVE_GAVAHINAMEH) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the licence-type label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> نوع گواهینامه</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    '--------------------------------------------------------------
                    Try
                        ' Convert.ToString turns a Nothing IsActive into "", which matches no case
                        ' and goes to Case Else.
                        Dim activeState As String = Convert.ToString(bilResault.FreighterFullInfo.IsActive)
                        Select Case activeState
                            Case Is = "فعال"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> فعال</div>")
                            Case Is = "فعل"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> فعال</div>")
                            ' The inactive match here contains a space, while the driver blocks
                            ' match the spelling without one. Each block therefore maps a
                            ' different set of spellings, and any unmatched spelling is shown as
                            ' received through Case Else.
                            Case Is = "غیر فعال"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> غیرفعال</div>")
                            Case Is = "غیرفعل"
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت  :</b><div class='col-md-2  col-xs-3 col-sm-3 '> غیرفعال</div>")
                            Case Else
                                ' When IsActive is Nothing, Case Else is reached with "" and then
                                ' ToString throws here. The Catch then writes the labelled empty
                                ' cell.
                                ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت  :</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FreighterFullInfo.IsActive.ToString) + "</div>")


                        End Select
                    Catch ex As Exception
                        ' This fallback keeps the status label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> وضعیت  :</b><div class='col-md-2  col-xs-3  col-sm-3 '></div>")

                    End Try

                    '--------------------------------------------------------------

                    Try
                        ' MadeYear is inserted through CStr without HtmlEncode.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> سال ساخت</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + CStr(bilResault.FreighterFullInfo.MadeYear) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the model-year label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> سال ساخت</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    '-------------------------------------------
                    Try
                        ' The technical inspection value goes through tarikhSplit and is then
                        ' encoded. A throw from the helper lands in the Catch below.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> اعتبار معاینه فنی</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(Sazman.tarikhSplit(bilResault.FreighterFullInfo.TARIKH_ETEBAR_MOAYENE_FANI)) + "</div>")
                    Catch ex As Exception
                        ' This fallback keeps the technical-inspection label.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '>  اعتبار معاینه فنی</b><div class='col-md-2  col-xs-3  col-sm-3'></div>")
                    End Try
                    '-----------------------------
                    Try
                        ' Both branches append the two closing tags, which close the last
                        ' panel-body and the panel-success div opened at the start, so the outer
                        ' panel is closed even when this field fails.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره شناسایی خودرو</b><div class='col-md-2  col-xs-3 col-sm-3 '>" + WebUtility.HtmlEncode(bilResault.FreighterFullInfo.VINCode) + "</div></div></div>")

                    Catch ex As Exception
                        ' Like the success branch, this one ends with the two closing tags. Both
                        ' branches must keep them, or the outer panel stays open.
                        ResultMain = ResultMain & ("<b class='col-md-2  col-xs-3  col-sm-3 '> شماره شناسایی خودرو</b><div class='col-md-2  col-xs-3  col-sm-3'></div></div></div>")
                    End Try

                End If

            Catch ex As FaultException(Of ValidationFault)
                ' Each validation item is rendered as "code:description" followed by "<br />". The
                ' code and the description are encoded separately.
                For Each f As ValidaitonFaultItem In ex.Detail.ValidaitonFaultItems
                    ' An exception thrown inside this Catch block, for example when Detail or
                    ' ErrorDescription is Nothing, is not handled by the later Catch clauses. It
                    ' leaves the method and faults the returned task instead of being added to
                    ' result.
                    result = result & WebUtility.HtmlEncode(Convert.ToString(f.ErrorCode)) & ":" & WebUtility.HtmlEncode(f.ErrorDescription.ToString) & "<br />"
                Next
            Catch ez As FaultException(Of AccessControlFault)
                ' Only Message is used for access-control and internal faults; their Detail
                ' objects are not read.
                result = result + WebUtility.HtmlEncode(ez.Message) + "<br/>"
            Catch zz As FaultException(Of ServiceInternalFault)
                ' An internal service fault is reported by its Message only, in the same format as
                ' an access fault.
                result = result + WebUtility.HtmlEncode(zz.Message) + "<br/>"
            Catch ezz As FaultException
                ' This clause catches only untyped FaultException. It must stay after the typed
                ' fault clauses, because VB uses the first Catch that matches.
                result = result + WebUtility.HtmlEncode(ezz.Message) + "<br/>"
            Catch exep As Exception
                ' This clause also catches the CLng conversion errors and connection errors raised
                ' before any markup is built.
                result = result + WebUtility.HtmlEncode(exep.Message) + "<br/>"

            Finally
                ' A Nothing client means construction never finished, and there is nothing to
                ' release. This block runs after success, after a not-found result and after every
                ' handled fault.
                If trnServiceClient IsNot Nothing Then
                    ' A faulted channel is aborted directly, because Close on a faulted WCF
                    ' channel throws.
                    If trnServiceClient.State = CommunicationState.Faulted Then
                        ' Abort releases the channel at once without the graceful close handshake.
                        trnServiceClient.Abort()
                    Else
                        Try
                            ' Close is tried first on a healthy channel so pending work can finish
                            ' cleanly.
                            trnServiceClient.Close()
                        Catch
                            ' If Close throws, for example on timeout, Abort still releases the
                            ' channel, and the Close exception is not passed on.
                            trnServiceClient.Abort()
                        End Try
                    End If
                End If
            End Try

            ' The tuple order is fixed: Item1 is the HTML, Item2 the collected error messages,
            ' Item3 the trace code. After a caught failure, Item1 still holds whatever markup was
            ' built before the throw.
            Dim resultTuple = New Tuple(Of String, String, String)(ResultMain, result, traceCode)
            ' The Return runs after the Finally in every handled path, so the client is already
            ' closed or aborted by the time the caller reads the tuple.
            Return resultTuple

        End Function


End Class
