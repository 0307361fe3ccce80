' Cancels the entry whose code is typed in txtCodeRahgiriHavale. Once the user confirms, the code
' goes to SazmanHavale.EbtalHavale, and a non-empty reply leads to the matching El_Havale row
' being flagged EbtalSazman and saved through dbEntities.
Imports System.Data.Entity
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.Remoting.Metadata.W3cXsd2001
Imports System.ServiceModel
Imports System.Web
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports QuateZa.SazmanHavale
Imports HtmlAgilityPack
Imports JntNum2Text
Imports Microsoft.WindowsAPICodePack.Shell
Imports MD.PersianDateTime.Standard
Imports MhclassLib
Imports nPKTB
Imports Stimulsoft.Report
Imports Stimulsoft.Report.CrossTab.Design
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Map
Imports System.Drawing
Imports QuateZa.Naghl_ClassModule
Partial Public Class Barnameh_form
    Inherits Window

#Region "Loading"

    ''' <summary>
    ''' Being Async Sub, the handler returns to the UI thread at the Await, so the busy indicator
    ''' stays visible while the service call runs.
    ''' </summary>
    Private Async Sub btnEbtalHavaleCodeRahgiri_Click(sender As Object, e As RoutedEventArgs)

        Dim tt As Tuple(Of String, String)
        ' Empty or non-numeric input skips the service call and only shows the instruction message
        ' below.
        If txtCodeRahgiriHavale.Text <> "" And IsNumeric(txtCodeRahgiriHavale.Text) Then
            Dim Res = PersianMessageBox_Mhclass.Show("ایا برای کد پیگیری مشخص شده عملیات ابطال سازمانی انجام شود" & vbCrLf & "شماره پیگیری:" & txtCodeRahgiriHavale.Text.ToString & " میباشد", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If Res = MessageBoxResult.Yes Then

                busyIndicator.IsBusy = True
                txtloading.Text = "درحال حواله کردن ..."

                ' Item1 carries the service reply and Item2 an error text; a non-empty Item2 takes
                ' precedence over Item1.
                tt = Await SazmanHavale.EbtalHavale(txtCodeRahgiriHavale.Text)

                busyIndicator.IsBusy = False
                If tt.Item2 <> "" Then
                    PersianMessageBox_Mhclass.Show("خطای سرویس: " & tt.Item2,, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    ' After a service error the SazmanHavale client is aborted before returning,
                    ' and no local change is made.
                    SazmanHavale.Abort()
                    busyIndicator.IsBusy = False
                    Return
                End If
                ' If both Item1 and Item2 are empty, nothing is updated and no message is shown.
                If tt.Item1 <> "" Then

                    Try

                        ' The lookup compares against the trimmed text, while the service was sent
                        ' the untrimmed text. With no match, H is Nothing, and setting EbtalSazman
                        ' then throws into the Catch below.
                        Dim H = (From c In dbEntities.El_Havale Where c.FieldCodeRahgiriHavale = txtCodeRahgiriHavale.Text.Trim Select c).FirstOrDefault

                        H.EbtalSazman = True

                        Dim s = dbEntities.SaveChanges

                        ' The text box is cleared only after a successful save, so a failed save
                        ' leaves the code in place.
                        txtCodeRahgiriHavale.Text = ""

                    Catch ex As Exception
                        PersianMessageBox_Mhclass.Show("ابطال در سامانه انجام شد ولی حواله در سیستم ابطال نشد: " & ex.Message,, PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    End Try
                    ' The service has cancelled the order either way, so its reply is shown after
                    ' a failed local lookup or save as well.
                    PersianMessageBox_Mhclass.Show(tt.Item1.ToString)
                End If

            End If
        Else
            Dim r = PersianMessageBox_Mhclass.Show("فیش ابطال در سایت دریافت نشده است" & vbCrLf & "لطفا جهت دریافت فیش ابطال ابتدا ابطالی را در سامانه ثبت نمایید." & vbCrLf & "سپس در همین قسمت جهت انجام ابطال شماره درخواست کد رهگیری (ابطال) را وارد نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End If

    End Sub

#End Region

End Class
