' Adds a line to dt_Barnameh from the values entered in the Barnameh_KalaAdd dialog. The dialog's
' Shared members carry data both in (the isElamBar values) and out (FillDataState, StatusAdd,
' sendValues). The new row's ID continues from the last row's ID, and each column is set in its
' own Try, so a rejected value ends the handler with a message before the row is added. Rows of
' dt_Safar point to a line through column 0, and the new line receives copies of the rows that
' point to the first line. Afterwards Gridkala is rebound, and several other handlers and methods
' of the form run in a fixed order.
Imports System.Windows
Imports MhclassLib
Imports PersianDate

Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>
    ''' Opens the add-goods dialog and, when it returns data, appends one line to dt_Barnameh and links
    ''' copies of the first line's receivers to it. The recalculation calls at the end run whenever
    ''' the dialog returns data, even if StatusAdd was False and no row was added.
    ''' </summary>
    Private Sub btnDarjKala_Click(sender As Object, e As RoutedEventArgs)
        ' Counter of the receiver-copy loop below; idx moves in step with it and is the index
        ' actually used to read dt_Safar rows.
        Dim kalano As Object
        ' Values are handed over through members set on the Barnameh_KalaAdd class itself, not on
        ' an instance, so they are in place before the window below is created; when isElamBar is
        ' empty, those Shared members keep whatever they already hold.
        If isElamBar <> "" Then
            Barnameh_KalaAdd.isElamBar = isElamBar
            Barnameh_KalaAdd.isElamBar_arzesh = isElamBar_arzesh
            Barnameh_KalaAdd.isElamBar_aweight = isElamBar_aweight
        End If
        ' ShowDialog is modal, so the handler waits here until the dialog closes, and only then
        ' are its Shared results read.
        Dim wind As New Barnameh_KalaAdd
        wind.ShowDialog()
        ' Clearing the form's own pending values limits them to this one opening; the copies
        ' already placed in the dialog's Shared members are not cleared here.
        isElamBar = ""
        isElamBar_arzesh = ""
        isElamBar_aweight = ""
        ' FillDataState gates everything that follows, including the calls at the end; when it is
        ' not True the handler does nothing more.
        If Barnameh_KalaAdd.FillDataState = True Then
            Dim KalaAsli = Barnameh_KalaAdd.sendValues.KalaAsli
            Dim CodeKala = Barnameh_KalaAdd.sendValues.CodeKala
            Dim KalaFari = Barnameh_KalaAdd.sendValues.KalaFari
            Dim vazn = Barnameh_KalaAdd.sendValues.vazn
            Dim Nahai = Barnameh_KalaAdd.sendValues.Nahai
            Dim bastebandi = Barnameh_KalaAdd.sendValues.bastebandi
            Dim CodeBasteBandi = Barnameh_KalaAdd.sendValues.CodeBasteBandi
            Dim TedadBaste = Barnameh_KalaAdd.sendValues.TedadBaste
            Dim Arzesh = Barnameh_KalaAdd.sendValues.Arzesh
            Dim Mablaghbime = Barnameh_KalaAdd.sendValues.Mablaghbime
            Dim RadifBari = Barnameh_KalaAdd.sendValues.RadifBari
            Dim RadifSefaresh = Barnameh_KalaAdd.sendValues.RadifSefaresh
            Dim IranCode = Barnameh_KalaAdd.sendValues.IranCode
            Dim Tozihat = Barnameh_KalaAdd.sendValues.Tozihat
            Dim MeghdareTabieiLitr = Barnameh_KalaAdd.sendValues.MeghdareTabieiLitr
            ' From here on each value is turned into a String outside any Try, so an exception
            ' from these conversions gets none of the per-column messages below and propagates out
            ' of the handler before any row is built.
            Dim VaznMakhsoos As String = Barnameh_KalaAdd.sendValues.VaznMakhsoos.ToString
            Dim ShomareBaskool As String = Barnameh_KalaAdd.sendValues.ShomareBaskool.ToString
            Dim TarikhBaskool As String = Barnameh_KalaAdd.sendValues.TarikhBaskool.ToString
            Dim Vazn2 As String = Barnameh_KalaAdd.sendValues.Vazn2.ToString
            Dim namesefaresh As String = Barnameh_KalaAdd.sendValues.namesefaresh.ToString
            Dim shakhssefaresh As String = Barnameh_KalaAdd.sendValues.shakhssefaresh.ToString
            Dim ShomareHavaleKarkhane As String = Barnameh_KalaAdd.sendValues.ShomareHavaleKarkhane.ToString
            Dim RadifSefaresh2 As String = Barnameh_KalaAdd.sendValues.RadifSefaresh2.ToString
            Dim ShomareFoolad As String = Barnameh_KalaAdd.sendValues.ShomareFoolad.ToString
            Dim SahebOnlineName As String = Barnameh_KalaAdd.sendValues.SahebOnlineName.ToString
            Dim ShomareDastoorPooyesh As String = Barnameh_KalaAdd.sendValues.ShomareDastoorPooyesh.ToString
            Dim ShomareHavalePooyesh As String = Barnameh_KalaAdd.sendValues.ShomareHavalePooyesh.ToString
            ' ContainerCount is the only value converted to a number; a value Convert.ToInt32
            ' cannot parse, such as text with letters, throws here, also outside any Try.
            Dim ContainerCount As Integer = Convert.ToInt32(Barnameh_KalaAdd.sendValues.ContainerCount)
            Dim GrossWeight As String = Barnameh_KalaAdd.sendValues.GrossWeight.ToString
            Dim ContainerType As String = Barnameh_KalaAdd.sendValues.ContainerType.ToString
            Dim ContainerID As String = Barnameh_KalaAdd.sendValues.ContainerID.ToString
            Dim ContainerNumber As String = Barnameh_KalaAdd.sendValues.ContainerNumber.ToString
            Dim hscode As String = Barnameh_KalaAdd.sendValues.hscode.ToString
            Dim r As Object
            Dim rowno As Integer
            Dim dv As DataView
            Dim firstId As Integer
            Dim girandeRow As Object
            Dim idx As Integer
            Dim newGirande As Object
            ' StatusAdd decides whether a row is actually built; when it is False only the calls
            ' after this block run.
            If Barnameh_KalaAdd.StatusAdd = True Then
                r = dt_Barnameh.NewRow
                ' IDs are numbered from 1, and an empty table starts at 1.
                If Convert.ToUInt32(dt_Barnameh.Rows.Count) = 0 Then
                    r("ID") = 1
                    rowno = 1
                Else
                    ' The next ID is the last row's ID plus one, not the largest ID: rows holding
                    ' IDs 1, 2 and 5 in that order give 6, and IDs 4 then 2 give 3. rowno keeps
                    ' the value because receiver rows are linked to it later.
                    rowno = Convert.ToUInt32(dt_Barnameh.Rows(dt_Barnameh.Rows.Count - 1).Item("ID") + 1)
                    r("ID") = rowno
                End If
                ' Each column is set in its own Try so the message can name the field that failed.
                ' Exit Sub leaves r unadded, so the table never holds a partial line, and it also
                ' skips every call at the end of the handler.
                Try
                    r("KalaAsli") = KalaAsli
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام کالای اصلی با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("CodeKala") = CodeKala
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد کد کالا با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("KalaFari") = KalaFari
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام کالای فری با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' Commas are stripped before assignment, so grouped input such as 1,250,000 is
                    ' stored as 1250000; the same is done for TedadBaste, ArzeshKala, Mablaghbime
                    ' and Vazn2, while other columns get the value as entered.
                    r("vazn") = vazn.Replace(",", "").ToString
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد وزن کالا با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("Nahaei") = Nahai
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام کالای نهایی با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("NameBasteBandi") = bastebandi
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام بسته بندی با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("CodeBasteBandi") = CodeBasteBandi
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام کد بسته بندی با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("TedadBaste") = TedadBaste.Replace(",", "").ToString
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد تعداد بسته با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ArzeshKala") = Arzesh.Replace(",", "").ToString
                Catch ex As Exception
                    ' Only this handler also shows the raw exception text in a MsgBox before the
                    ' Persian message, so a failing value here produces two boxes.
                    Dim exMessage = ex.Message
                    MsgBox(exMessage.ToString)
                    PersianMessageBox_Mhclass.Show("درج فیلد ارزش با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("Mablaghbime") = Mablaghbime.Replace(",", "").ToString
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد مبلخ بیمه با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("radifBarbari") = RadifBari
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شماره ردیف بار با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("RadifSefaresh") = RadifSefaresh
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شماره ردیف سفارش با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("IranCode") = IranCode
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد ایران کد با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("Tozihat") = Tozihat
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد توضیحات با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("MeghdareTabieiLitr") = MeghdareTabieiLitr
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد مقدار طبیعی لیتر با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("VaznMakhsoos") = VaznMakhsoos
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد وزن مخصوص با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ShomareHavaleKarkhane") = ShomareHavaleKarkhane
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شماره حواله کارخانه با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("RadifSefareshKarkhane") = RadifSefaresh2
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد ردیف سفارش2 با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ShomareBaskool") = ShomareBaskool
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شماره بسکول با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("TarikhBaskool") = TarikhBaskool
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد تاریخ بسکول با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("Vazn2") = Vazn2.Replace(",", "").ToString
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد وزن2 با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("namesefaresh") = namesefaresh
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام سفارش با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ShakhsemoezanSefaresh") = shakhssefaresh
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام شخص سفارش با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ShomareFoolad") = ShomareFoolad
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شماره فولاد با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("SahebOnlineName") = SahebOnlineName
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نام صاحب انلاین با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ShomareDastoorPooyesh") = ShomareDastoorPooyesh
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شماره دستور پویش با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ShomareHavalePooyesh") = ShomareHavalePooyesh
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شماره حواله پویش با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ContainerCount") = ContainerCount
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد تعداد کانتینر با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("GrossWeight") = GrossWeight
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد وزن ناخالص با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ContainerType") = ContainerType
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد نوع کانتینر با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("ContainerID") = ContainerID
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد شناسه کانتینر با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    r("hscode") = hscode
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("درج فیلد کد هاس با شکلک مشکل دارد", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                ' The row is added only after every column has been set, so every earlier exit
                ' leaves dt_Barnameh unchanged.
                dt_Barnameh.Rows.Add(r)
                ' When namesefaresh is given, the first receiver row's columns 1 to 15 are copied,
                ' and column 0 links the copy to the new line. The copy needs at least 16 columns
                ' in dt_Safar.
                If namesefaresh <> "" Then
                    girandeRow = dt_Safar.NewRow
                    girandeRow(0) = rowno
                    ' If dt_Safar has no rows or too few columns, the exception is swallowed
                    ' and no receiver is copied in this step. A failure partway through also
                    ' leaves girandeRow unadded. A row 0 of the first line is left to the loop
                    ' below, which copies every receiver of that line.
                    Try
                        ' Example: if dt_Safar's row 0 has ID 1 and the first line's ID is 1,
                        ' nothing is copied here and the loop copies it; if row 0 has ID 2, it is
                        ' copied here in addition to whatever the loop copies.
                        If dt_Safar.Rows(0)(0) = dt_Barnameh.Rows(0)(0) Then Exit Try
                        girandeRow(1) = dt_Safar.Rows(0)(1)
                        girandeRow(2) = dt_Safar.Rows(0)(2)
                        girandeRow(3) = dt_Safar.Rows(0)(3)
                        girandeRow(4) = dt_Safar.Rows(0)(4)
                        girandeRow(5) = dt_Safar.Rows(0)(5)
                        girandeRow(6) = dt_Safar.Rows(0)(6)
                        girandeRow(7) = dt_Safar.Rows(0)(7)
                        girandeRow(8) = dt_Safar.Rows(0)(8)
                        girandeRow(9) = dt_Safar.Rows(0)(9)
                        girandeRow(10) = dt_Safar.Rows(0)(10)
                        girandeRow(11) = dt_Safar.Rows(0)(11)
                        girandeRow(12) = dt_Safar.Rows(0)(12)
                        girandeRow(13) = dt_Safar.Rows(0)(13)
                        girandeRow(14) = dt_Safar.Rows(0)(14)
                        girandeRow(15) = dt_Safar.Rows(0)(15)
                        dt_Safar.Rows.Add(girandeRow)
                    Catch ex As Exception
                    End Try
                End If
                ' Gridkala is bound to the table's DefaultView here, after the row was added, so
                ' the grid lists the new line.
                dv = dt_Barnameh.DefaultView
                Gridkala.ItemsSource = dv
                ' Inside this branch the table always holds at least the row just added, so this
                ' test passes whenever it is reached.
                If Convert.ToUInt32(dt_Barnameh.Rows.Count) >= 1 Then
                    ' The receivers to copy are those of the first line, found by its ID in column
                    ' 0, not those of the previous line.
                    firstId = dt_Barnameh.Rows(0)(0)
                    idx = 0
                    ' The upper bound is evaluated once when the loop starts, so copies appended
                    ' inside the loop are not visited again. Example: with dt_Safar rows tagged 1,
                    ' 1, 2, first line ID 1 and rowno 3, indexes 0 to 2 are scanned; rows 0 and 1
                    ' match, and two rows tagged 3 are appended at indexes 3 and 4.
                    For kalano = 0 To dt_Safar.Rows.Count - 1
                        ' This holds on every pass, since the loop only runs when dt_Safar has
                        ' rows.
                        If Convert.ToUInt32(dt_Safar.Rows.Count) >= 1 Then
                            ' When the new line is the table's only line, firstId equals rowno, so
                            ' any rows already tagged with that ID are matched and copied again
                            ' under the same ID.
                            If dt_Safar.Rows(idx)(0) = firstId Then
                                newGirande = dt_Safar.NewRow
                                newGirande(0) = rowno
                                ' Columns 1 to 15 are copied as in the block above, so dt_Safar
                                ' needs at least 16 columns here too; with fewer, the exception is
                                ' not caught here and propagates out of the handler.
                                newGirande(1) = dt_Safar.Rows(idx)(1)
                                newGirande(2) = dt_Safar.Rows(idx)(2)
                                newGirande(3) = dt_Safar.Rows(idx)(3)
                                newGirande(4) = dt_Safar.Rows(idx)(4)
                                newGirande(5) = dt_Safar.Rows(idx)(5)
                                newGirande(6) = dt_Safar.Rows(idx)(6)
                                newGirande(7) = dt_Safar.Rows(idx)(7)
                                newGirande(8) = dt_Safar.Rows(idx)(8)
                                newGirande(9) = dt_Safar.Rows(idx)(9)
                                newGirande(10) = dt_Safar.Rows(idx)(10)
                                newGirande(11) = dt_Safar.Rows(idx)(11)
                                newGirande(12) = dt_Safar.Rows(idx)(12)
                                newGirande(13) = dt_Safar.Rows(idx)(13)
                                newGirande(14) = dt_Safar.Rows(idx)(14)
                                newGirande(15) = dt_Safar.Rows(idx)(15)
                                dt_Safar.Rows.Add(newGirande)
                            End If
                        End If
                        idx += 1
                    Next
                End If
            End If
            ' The handler is called directly and receives this button's sender and event
            ' arguments, not those of the text box.
            txtKerayePaye_LostFocus(sender, e)
            ' btnDarjGirande_Click runs only when dt_Barnameh holds exactly one line. After adding
            ' the first line the count is 1 and it runs. With StatusAdd False and one existing
            ' line the count is still 1, so it runs again. With two or more lines it is skipped.
            If Convert.ToUInt32(dt_Barnameh.Rows.Count) = 1 Then
                btnDarjGirande_Click(sender, e)
            End If
            ' JamKala and GirandeNahai come last, after dt_Barnameh and dt_Safar have been updated
            ' and Gridkala rebound.
            JamKala()
            GirandeNahai()
        End If
    End Sub
End Class
