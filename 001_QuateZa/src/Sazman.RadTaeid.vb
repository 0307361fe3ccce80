' Queries a remote WCF service for records matching a project identifier and a serial, and
' flattens the reply into a DataTable for display. RadTaeid builds the table schema, opens a
' TRNServiceClient with decrypted credentials, and awaits one inquiry call. It then copies each
' returned item into a row, field by field. Failures are not thrown to the caller; they are turned
' into text in a message string. The caller gets the table, the reported count and that message
' together in one tuple, and must read the message to tell an empty result from a failed call.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports QuateZa.SazmanService

Partial Public Class Sazman

    ''' <summary>
    ''' Returns (table, count text, message). On success the message is empty. After a failure
    ''' part-way through, the table still holds the rows added before it, so callers should check
    ''' both.
    ''' </summary>
    Public Shared Async Function RadTaeid(ByVal CNasnadiPrj As String, ByVal Serial_Rad As String) As Task(Of Tuple(Of DataTable, String, String))
        Dim Msg As String = ""
        Dim sh_Count As String = ""
        Dim dt As New DataTable("Grd")
        Dim col8 As New DataColumn("DesignationPrjId")
        Dim col9 As New DataColumn("PrjName")
        Dim col0 As New DataColumn("RefAssignId")
        Dim col1 As New DataColumn("SetId")
        Dim col2 As New DataColumn("AssginDesignationTitle")
        Dim col3 As New DataColumn("اعتبار کل")
        Dim col4 As New DataColumn("PriceTadbir")
        Dim col5 As New DataColumn("اعتبار عمرانی")
        Dim col6 As New DataColumn("تاریخ ثبت")
        Dim col7 As New DataColumn("ParentProjectEtebarInfo")
        Dim col10 As New DataColumn("RadifAssignId")
        Dim col11 As New DataColumn("Comment")
        Dim col12 As New DataColumn("AttachRadif")
        Dim col13 As New DataColumn("PrjCode")
        Dim col14 As New DataColumn("تاریخ تایید")
        Dim col15 As New DataColumn("کاربر ثبت")
        Dim col16 As New DataColumn("IsNewDesignation")
        Dim col17 As New DataColumn("شماره نامه")
        ' Columns are added in this order, not in declaration order, so ParentProjectEtebarInfo
        ' becomes the first column and a grid shows them in this sequence. Rows are filled by
        ' column name, so reordering here changes only the display.
        dt.Columns.Add(col7)
        dt.Columns.Add(col8)
        dt.Columns.Add(col9)
        dt.Columns.Add(col0)
        dt.Columns.Add(col1)
        dt.Columns.Add(col2)
        dt.Columns.Add(col3)
        dt.Columns.Add(col4)
        dt.Columns.Add(col5)
        dt.Columns.Add(col6)
        dt.Columns.Add(col10)
        dt.Columns.Add(col11)
        dt.Columns.Add(col12)
        dt.Columns.Add(col13)
        dt.Columns.Add(col14)
        dt.Columns.Add(col15)
        dt.Columns.Add(col16)
        dt.Columns.Add(col17)

        ' Declared outside the Try so the Finally block can reach it; it stays Nothing if the
        ' constructor throws.
        Dim kc As QuateZa.SazmanService.TRNServiceClient = Nothing
        ' The catch handlers below go from specific to general. Each FaultException(Of T) is a
        ' subclass of FaultException, which is a subclass of Exception, so reordering them would
        ' make the specific handlers unreachable.
        Try
            Log("K_Barnamehrizi_Sazman")
            kc = New QuateZa.SazmanService.TRNServiceClient(binding, adress)
            ' Credentials must be set before Open, because WCF makes them read-only once the
            ' channel is open.
            kc.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            kc.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            kc.Open()

            ' Any fault or transport error from the call surfaces at this Await and is routed to
            ' the catches below.
            Dim VNhaee As QuateZa.SazmanService.RadTaeidCnt = Await kc.Inquiry_RadTaeid_BarnamehAsync(CNasnadiPrj, Serial_Rad)

            Try
                ' A Nothing reply makes this throw and leaves the count empty; the loop that
                ' follows would then fail too and land in the outer handlers.
                sh_Count = VNhaee.Count.ToString
            Catch ex As Exception
                sh_Count = ""
            End Try

            Dim rowNo As Integer = 1
            ' Items are late-bound Objects, so each property read is resolved at run time. A
            ' missing member throws, and that field's own Try writes "-" instead, so one bad field
            ' does not drop the row. Convert.ToString gives an empty string for Nothing, so "-"
            ' marks a failed read, not a null value.
            For Each mDoc As Object In VNhaee.data
                Dim r = dt.NewRow

                Try
                    r("DesignationPrjId") = Convert.ToString(mDoc.DesignationPrjId)
                Catch ex As Exception
                    r("DesignationPrjId") = "-"
                End Try
                Try
                    r("PrjName") = Convert.ToString(mDoc.PrjName)
                Catch ex As Exception
                    r("PrjName") = "-"
                End Try
                Try
                    r("RefAssignId") = Convert.ToString(mDoc.RefAssignId)
                Catch ex As Exception
                    r("RefAssignId") = "-"
                End Try
                Try
                    r("SetId") = Convert.ToString(mDoc.SetId)
                Catch ex As Exception
                    r("SetId") = "-"
                End Try
                Try
                    r("AssginDesignationTitle") = Convert.ToString(mDoc.AssginDesignationTitle)
                Catch ex As Exception
                    r("AssginDesignationTitle") = "-"
                End Try
                Try
                    r("اعتبار کل") = Convert.ToString(mDoc.pricetotal)
                Catch ex As Exception
                    r("اعتبار کل") = "-"
                End Try
                Try
                    r("PriceTadbir") = Convert.ToString(mDoc.PriceTadbir)
                Catch ex As Exception
                    r("PriceTadbir") = "-"
                End Try
                Try
                    r("اعتبار عمرانی") = Convert.ToString(mDoc.PriceTamrin)
                Catch ex As Exception
                    r("اعتبار عمرانی") = "-"
                End Try
                Try
                    r("تاریخ ثبت") = Convert.ToString(mDoc.InitTimestamp)
                Catch ex As Exception
                    r("تاریخ ثبت") = "-"
                End Try

                ' This read sits outside any inner Try. If it fails, the whole loop stops and the
                ' rows already added are returned along with the error message.
                Dim arrJozeieyat As Array = mDoc.ParentProjectEtebarInfo
                Dim radif As Integer = 1
                Dim strJozeieyat As String = ""
                ' Builds one text line per entry, numbered from 1; two entries give lines numbered
                ' 1 and 2, each ending in CrLf. If the array is Nothing or any entry lacks a
                ' field, the whole text is reset to empty, discarding lines already built.
                Try
                    For Each vJozeieyat As Object In arrJozeieyat
                        strJozeieyat = strJozeieyat & "ردیف " & radif.ToString & " : نوع اعتبار " & vJozeieyat.EtebarType.ToString & " : مبلغ " & vJozeieyat.mtotal.ToString & " : عنوان " & vJozeieyat.Title.ToString & vbCrLf
                        radif += 1
                    Next vJozeieyat
                Catch ex As Exception
                    strJozeieyat = ""
                End Try
                Try
                    r("ParentProjectEtebarInfo") = strJozeieyat
                Catch ex As Exception
                    r("ParentProjectEtebarInfo") = "-"
                End Try

                Try
                    r("RadifAssignId") = Convert.ToString(mDoc.RadifAssignId)
                Catch ex As Exception
                    r("RadifAssignId") = "-"
                End Try
                Try
                    r("Comment") = Convert.ToString(mDoc.Comment)
                Catch ex As Exception
                    r("Comment") = "-"
                End Try
                Try
                    r("AttachRadif") = Convert.ToString(mDoc.AttachRadif)
                Catch ex As Exception
                    r("AttachRadif") = "-"
                End Try
                Try
                    r("PrjCode") = Convert.ToString(mDoc.PrjCode)
                Catch ex As Exception
                    r("PrjCode") = "-"
                End Try
                Try
                    r("تاریخ تایید") = Convert.ToString(mDoc.ConfirmTimestamp)
                Catch ex As Exception
                    r("تاریخ تایید") = "-"
                End Try
                Try
                    r("کاربر ثبت") = Convert.ToString(mDoc.InitUser)
                Catch ex As Exception
                    r("کاربر ثبت") = "-"
                End Try
                Try
                    r("شماره نامه") = Convert.ToString(mDoc.LetterNo)
                Catch ex As Exception
                    r("شماره نامه") = "-"
                End Try
                Try
                    ' Any value that does not compare equal to True gets the second label; only a
                    ' failed member read gives "-".
                    If mDoc.IsNewDesignation = True Then
                        r("IsNewDesignation") = "تخصیص جدید"
                    Else
                        r("IsNewDesignation") = "افزایش اعتبار"
                    End If

                Catch ex As Exception
                    r("IsNewDesignation") = "-"
                End Try

                rowNo += 1
                dt.Rows.Add(r)
            Next mDoc

        Catch ex As ServiceModel.FaultException(Of ValidationFault)
            Dim hgi = ex
            Dim v = hgi.Detail.ValidaitonFaultItems
            ' Each validation item becomes "code - description" followed by a blank line, so
            ' several items read as separate paragraphs in one message.
            For i As Integer = 0 To v.Length - 1
                Dim z = v(i)
                Msg &= z.ErrorCode & " - " & z.ErrorDescription.ToString & vbCrLf & vbCrLf
            Next
        Catch ex As ServiceModel.FaultException(Of AccessControlFault)
            Dim fgh = ex
            Msg &= fgh.Message & vbCrLf
        Catch ex As ServiceModel.FaultException(Of ServiceInternalFault)
            Dim fg = ex
            Msg &= fg.Message & vbCrLf
        Catch ex As ServiceModel.FaultException
            Dim ff = ex
            Msg &= ff.Message & vbCrLf
        Catch ex As Exception
            Dim gg = ex
            ' Errors whose message contains "404" are replaced with a fixed user-facing text; all
            ' other messages pass through unchanged.
            If gg.Message.Contains("404") Then
                Msg &= "کد پیگیری درخواست صحیح نیست" & vbCrLf
            Else
                Msg &= gg.Message & vbCrLf
            End If
        Finally
            ' Runs on every path, including when kc is still Nothing because the client
            ' constructor threw.
            AbortUnlessClosed(kc)
        End Try

        ' Reached even after an error, since every exception is caught above, so the tuple is
        ' always returned rather than an exception.
        Return New Tuple(Of DataTable, String, String)(dt, sh_Count, Msg)

    End Function

End Class
