' Cancels a transfer through the remote service from a typed tracking code, then marks the
' matching local El_Havale record. The click checks the code, asks for Yes/No confirmation and
' awaits SazmanHavale.EbtalHavale behind the busy indicator. Only after the service succeeds is
' the local row flagged.
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Data.Entity
Imports System.Linq.Dynamic
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting
Imports QuateZa.PublicVariables
Imports QuateZa.RelayCommand
Imports QuateZa.PublicModule
Imports System.Drawing.Printing
Imports QuateZa.QuateZa_Import
Imports FPdfExpImp

Partial Public Class Barnameh_form

    ''' <summary>
    ''' A data context kept for the form's lifetime, so the handler reads El_Havale and commits the
    ''' flag through the same instance.
    ''' </summary>
    Dim db As New Dbclass
    Dim dbException As New ExButtonOptionTable
    Dim ChartType As SeriesChartType

    Private Async Sub cmdEbtalHavaleExcel_Click(sender As Object, e As RoutedEventArgs) Handles cmdEbtalHavaleExcel.Click
        Dim resultale As Tuple(Of String, String)
        ' An empty box or non-numeric text goes to the error branch at the bottom, and the service
        ' is never called.
        If (txtCodeRahgiriHavale.Text <> "" And IsNumeric(txtCodeRahgiriHavale.Text)) = True Then
            Dim dg As MessageBoxResult = PersianMessageBox_Mhclass.Show("شما قصد ابطال حواله با کد رهگیری " & txtCodeRahgiriHavale.Text.ToString & " را دارید" & vbCrLf &
                       "" & "آیا قصد ادامه عملیات ابطال را دارید؟", "", MsgButton:=MsgMhButton.YesNo, MsgIcon:=MsgMhIcon.Warning)
            If dg = MessageBoxResult.Yes Then
                busyIndicator.IsBusy = True
                ' The untrimmed box text is sent to the service. The returned pair holds a message
                ' in Item1 and error text in Item2.
                resultale = Await SazmanHavale.EbtalHavale(txtCodeRahgiriHavale.Text)
                busyIndicator.IsBusy = False
                ' Error text takes priority over the message: the errors are shown, Abort is
                ' called and no local row is touched.
                If resultale.Item2 <> "" Then
                    PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf &
                       "" & resultale.Item2, "", MsgButton:=MsgMhButton.OK, MsgIcon:=MsgMhIcon.Error)
                    SazmanHavale.Abort()
                    busyIndicator.IsBusy = False
                    Exit Sub
                End If

                ' If both strings come back empty, nothing is shown and no record is flagged.
                If resultale.Item1 <> "" Then

                    Try
                        ' If no local row matches the trimmed code, nothing is flagged and the code stays
                        ' in the box. If the save fails, the service text is shown with an error.
                        Dim havale = db.El_Havale.Where(Function(x) x.FieldCodeRahgiriHavale = txtCodeRahgiriHavale.Text.Trim).Select(Function(x) x).FirstOrDefault
                        If havale IsNot Nothing Then
                            havale.EbtalSazman = True
                            db.SaveChanges()
                            txtCodeRahgiriHavale.Text = ""
                        End If
                    Catch ex As Exception
                        PersianMessageBox_Mhclass.Show(resultale.Item1.ToString & vbCrLf & vbCrLf &
                           "مشکلی در مرحله ثبت به وجود آمده است" & vbCrLf & ex.Message, "", MsgButton:=MsgMhButton.OK, MsgIcon:=MsgMhIcon.Error)
                        Exit Sub
                    End Try
                    ' Reached after a successful save, or when no local row matched.
                    PersianMessageBox_Mhclass.Show(resultale.Item1.ToString, "", MsgButton:=MsgMhButton.OK, MsgIcon:=MsgMhIcon.Info)
                End If
            End If
        Else
            PersianMessageBox_Mhclass.Show("شماره حواله نامعتبر است", "", MsgButton:=MsgMhButton.OK, MsgIcon:=MsgMhIcon.Error)
            Exit Sub
        End If

    End Sub


End Class
