' Handles clicks in a WPF window that send requests through the Sazman and SazmanHavale objects
' and show the results in Persian message boxes. The price handler collects the origin, the
' destination and the loading unit, plus the first grid row's count and amount, and validates each
' in its own Try block. It then awaits Sazman.OrfOstanPrice_Inquiry and shows the cost in a
' ShowTonPrice dialog. The two Havale handlers send the trimmed tracking code to
' HavaleCurrentState or EbtalHavale. Each call returns a pair; a non-empty second item is shown as
' an error and SazmanHavale.Abort is called.
Imports System.Data.Entity
Imports QuateZa.cls_Sanad
Imports System.Data.SqlClient
Imports QuateZa.tblTedadBar_mapping
Imports MD.PersianDateTime
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Runtime.Remoting.Messaging
Imports QuateZa.CitySearch
Imports QuateZa.role_TypeFile
Imports Stimulsoft
Imports Stimulsoft.Report
Imports Stimulsoft.System.Windows.Forms
Imports System.Windows.Forms
Imports System.Linq
Imports Stimulsoft.Base
Imports System.Net.Http.Headers
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.Dictionary
Imports System.Web
Imports System.Net.Http
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json
Imports Stimulsoft.Report.Export
Imports Stimulsoft.System.Data
Imports MD.PersianDateTime.Standard
Imports Newtonsoft.Json.Linq
Imports PersianDate.Standard
Imports System.Threading.Tasks

Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>
    ''' Every early Return sits inside the outer Try, so the Finally block clears busyIndicator on
    ''' each exit path, including the validation warnings.
    ''' </summary>
    Private Async Function btnSazman_GetPriceBar_Click() As Task

        Try

            busyIndicator.IsBusy = True
            txtloading.Text = "در حال فراخوانی ..."

            Dim row = (From rr In dbEntities.CompanyInf Select rr).FirstOrDefault()
            ' Takes the first two characters of SazmanCode and appends six zeros, so a code
            ' starting with "23" gives 23000000. If CompanyInf has no row, row is Nothing and the
            ' exception reaches the outer Catch.
            Dim UserOstanCode As Integer = Convert.ToInt32(Mid(row.SazmanCode, 1, 2) & "000000")

            Dim CitySend As String = ""
            Dim CitySendVahed As Integer = 0
            Try

                CitySend = txtCitySend.Text
                ' The Tag is converted to Integer here, so a missing or non-numeric Tag throws and lands in
                ' the "origin not selected" warning below.
                If txtCitySend.Tag Is Nothing Then Throw New InvalidOperationException()
                CitySendVahed = txtCitySend.Tag
            Catch ex As Exception
                Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("مبداء انتخاب نشده است", "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                Return
            End Try
            Dim cityCodeGirande As String = ""
            Dim CityCodeVahedGirande As Integer = 0
            Try

                ' Assigning strCityGirandeId to an Integer converts it, so a value that cannot be
                ' converted leads to the destination warning.
                cityCodeGirande = strCityGirande
                CityCodeVahedGirande = strCityGirandeId
            Catch ex As Exception
                Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("مقصد انتخاب نشده است", "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                Return
            End Try

            Dim VahedBardar As String = ""
            Dim CodeVahedBardar As Integer = 0
            Try
                VahedBardar = txtNameBargir.Text
                If txtNameBargir.Tag Is Nothing Then Throw New InvalidOperationException()
                CodeVahedBardar = txtNameBargir.Tag
            Catch ex As Exception
                Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("واحد بارگیر انتخاب نشده است", "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                Return
            End Try

            Dim TedadCh As Integer = 0
            Try
                ' Reads column index 2 of the first grid row. An empty grid makes Items(0) throw,
                ' so one warning covers both a missing row and a non-integer cell.
                TedadCh = Gridkala.Items(0)(2)
            Catch ex As Exception
                Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("تعداد چرخ وارد نشده است", "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                Return
            End Try
            Dim TedanBar As Double = 0


            Try
                TedanBar = Convert.ToDouble(Gridkala.Items(0)(4))
            Catch ex As Exception
                Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("تعداد چرخ وارد نشده است", "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                Return
            End Try
            ' IsChecked is nullable, and .Value throws if the checkbox is indeterminate; the outer
            ' Catch then reports that exception.
            Dim ret = Await Sazman.OrfOstanPrice_Inquiry(CitySendVahed, CityCodeVahedGirande, CodeVahedBardar, TedadCh, TedanBar, Ch_BarTerafiki.IsChecked.Value)

            busyIndicator.IsBusy = False
            ' A non-empty Item2 is treated as an error: it is shown, SazmanHavale.Abort is called
            ' and no price dialog opens.
            If ret.Item2 <> "" Then
                PersianMessageBox_Mhclass.Show("کد رهگیری: " & ret.Item2, "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Return
            End If

            Dim msg As String = ""
            ' Each line joins a name and its code with a dash, so an origin text of "A" with Tag
            ' 12 becomes "A-12". The cost from Item1 follows the last label with no line break.
            msg &= "مبداء: " & CitySend & "-" & CitySendVahed.ToString & vbNewLine
            msg &= "مقصد: " & cityCodeGirande & "-" & CityCodeVahedGirande.ToString & vbNewLine
            msg &= "واحد بارگیر: " & VahedBardar & "-" & CodeVahedBardar.ToString & vbNewLine
            msg &= "تعداد چرخ: " & TedadCh.ToString & vbNewLine & "هزینه حمل: "
            msg &= ret.Item1.ToString

            Dim ss As New ShowTonPrice
            ss.ShowDialog(msg)
        Catch ex As Exception
            ' Any other exception in this method shows its own message, including one thrown
            ' during the inquiry itself.
            PersianMessageBox_Mhclass.Show(ex.Message, "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
        Finally
            busyIndicator.IsBusy = False
        End Try


    End Function

    Private Async Sub btnInquiryHavale_Click(sender As Object, e As RoutedEventArgs)
        ' Only an exactly empty box is rejected. Text made only of spaces passes this check and is
        ' sent as an empty string after Trim.
        If txtCodeRahgiriHavale.Text = "" Then
            Return
        End If


        busyIndicator.IsBusy = True
        txtloading.Text = "در حال فراخوانی ..."

        Dim ret = Await SazmanHavale.HavaleCurrentState(txtCodeRahgiriHavale.Text.Trim)

        busyIndicator.IsBusy = False
        Dim ErrCode As String = ""
        If ret.Item2 <> "" Then
            Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد رهگیری: " & ret.Item2, "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
            SazmanHavale.Abort()
            busyIndicator.IsBusy = False
            Return
        End If


        ' Item1 is shown as it is, even when empty, unlike in the cancel handler, which skips an
        ' empty Item1.
        Dim dd As MessageBoxResult = PersianMessageBox_Mhclass.Show(ret.Item1.ToString, "", MsgMhButton.OK, MsgMhIcon.Information)


        UpdateLayout()

    End Sub

    Private Async Sub btnAbortHavale_Click(sender As Object, e As RoutedEventArgs)
        If txtCodeRahgiriHavale.Text = "" Then
            Return
        End If
        Dim HavaleRahgiri As String
        Try

            HavaleRahgiri = txtCodeRahgiriHavale.Text.Trim
            ' The code is compared with a fixed marker string, and no cancel request is sent when
            ' the box holds that marker.
            If HavaleRahgiri = "مشخص نشده" Then
                Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد رهگیری برای حواله ثبت نشده است", "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                Return
            End If
        Catch ex As Exception
            Dim dr As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد رهگیری برای حواله ثبت نشده است", "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
            Return
        End Try




        ' Nothing is sent unless the user answers Yes; any other answer goes straight to
        ' UpdateLayout.
        Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا میخواهید حواله شما با کد رهگیری " & HavaleRahgiri.ToString & " باطل شود؟", "توجه", MsgMhButton.YesNo, MsgMhIcon.Question)
        If result = MessageBoxResult.Yes Then
            busyIndicator.IsBusy = True
            txtloading.Text = "در حال فراخوانی ..."

            Dim ret = Await SazmanHavale.EbtalHavale(HavaleRahgiri)

            busyIndicator.IsBusy = False

            If ret.Item2 <> "" Then
                PersianMessageBox_Mhclass.Show("کد رهگیری: " & ret.Item2, "توجه", MsgMhButton.OK, MsgMhIcon.Warning)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Return

            End If
            ' An empty Item1 with an empty Item2 ends the handler without any message.
            If ret.Item1 <> "" Then
                Dim dd As MessageBoxResult = PersianMessageBox_Mhclass.Show(ret.Item1, "توجه", MsgMhButton.OK, MsgMhIcon.Information)

            End If


        End If
        UpdateLayout()


    End Sub
End Class
