' Partial WPF window code behind that refreshes or pushes a grid record to an external service.
' ChangeGrid counts down a number held as label text and calls ebtalkon with window fields when
' the count hits one exact value. Barnameh_mod takes the selected grid row's ID and asks for
' confirmation. If the company record has kanoonservice set, it sends that record through
' ServiceKanoonEsfahan and saves the returned code. It then rebuilds the shared context and reruns
' the filter.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.Entity
Imports System.Data.Entity.SqlServer
Imports System.ServiceModel
Imports Xceed.Wpf.Toolkit
Imports Stimulsoft.Report
Imports System.IO.Compression
Imports MD.PersianDateTime
Imports PersianDate

Partial Public Class Barnameh_list
    Inherits Window

    Async Function ChangeGrid() As Task
        ' The count lives only as label text, so each call parses it, subtracts one and writes it
        ' back, for example "6706" becomes "6705".
        lblCounter.Content = (CInt(lblCounter.Content) - 1).ToString
        ' ebtalkon runs only on this exact value, so one countdown triggers it once.
        If lblCounter.Content = "6705" Then
            Await ebtalkon(mycode_, My_id, mymoeadi, _sodoorbarnameh, Mycode, myTozih)
        End If

    End Function

    Private Async Sub Barnameh_mod(sender As Object, e As RoutedEventArgs)

        Try
            Dim Id = datagrid.SelectedItem
            ' The ID is parsed from the first selected cell's TextBlock. A missing row or
            ' non-numeric text throws, and the outer Catch shows the failure message.
            Dim ID8 As Integer = CInt(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(Id), TextBlock).Text)
            Dim Answer = MhclassLib.PersianMessageBox_Mhclass.Show("ایا مطمعن به ویرایش هستید؟", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.YesNoCancel, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
            ' Busy is set before the answer is checked, so each exit path below must clear it.
            busyIndicator.IsBusy = True
            If Answer = MessageBoxResult.Yes Then

                Dim CompanyInf = context.CompanyInf.Select(Function(c) c).FirstOrDefault
                ' With no service configured, the code skips straight to the refresh.
                If CompanyInf.kanoonservice <> "" And IsNothing(CompanyInf.kanoonservice) = False Then
                    Try
                        Dim BarC = context.Barnameh.Where(Function(x) x.ID = ID8).Select(Function(x) x).FirstOrDefault
                        If BarC.CodeRahgiriBarnameh = "" Then
                            Select Case MhclassLib.PersianMessageBox_Mhclass.Show("فاکتور انتخابی در انبار ذخیره نشده است", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                            End Select
                            busyIndicator.IsBusy = False
                            ' Return skips the refresh, so busy is cleared just above.
                            Return
                        End If
                        Dim b = ServiceKanoonEsfahan.SendBarnameh(BarC.ID, "")
                        ' The response is stored and used as the message caption only for these
                        ' two values. Any other text is shown as an error caption.
                        If b = "SUCCESS_CODE_1" Or b = "SUCCESS_CODE_2" Then
                            BarC.Rahgirikkk = b
                            context.SaveChanges()
                            Select Case MhclassLib.PersianMessageBox_Mhclass.Show("کد رهگیری انبار داری با موفقیت برای این فاکتور ثبت و ذخیره شد.", b, MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
                            End Select
                        Else
                            Select Case MhclassLib.PersianMessageBox_Mhclass.Show("هشدار ارتباط با انبار", b, MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                            End Select
                        End If
                    Catch ex As Exception
                        ' Catching here lets the refresh below still run after a failed send.
                        Select Case MhclassLib.PersianMessageBox_Mhclass.Show("خطا", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                        End Select
                    End Try
                End If
            End If
            ' A new context drops tracked entities, so the rerun filter reads fresh data.
            context = New QuateZaEntities()
            t = Nothing
            BtnFilter_Click(sender, e)
            Sazman.Abort()
            busyIndicator.IsBusy = False
        Catch ex As Exception
            busyIndicator.IsBusy = False
            Select Case MhclassLib.PersianMessageBox_Mhclass.Show("بارنامه ی انتخابی به ویرایش  انبار داده نشد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End Select
        End Try
    End Sub

End Class
