' Asks Sazman.ZamanServer for the server's current time and shows it next to the local system
' clock so the two can be compared. If Item2 carries error text, it shows the error, calls
' Sazman.Abort() and stops.
Imports System.Data.Entity
Imports Stimulsoft.Report
Imports System.Windows
Imports MhclassLib
Imports msgbuttons = MhclassLib.PersianMessageBox_Mhclass.MsgMhButton
Imports msgicon = MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon

Partial Public Class MainWindow

    Private Async Sub barnameh_zaman_btn_Copy_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        Dim Natije = Await QuateZa.Sazman.ZamanServer()
        busyIndicator.IsBusy = False
        If Natije.Item2 <> "" Then
            'Show Error
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natije.Item2, "", msgbuttons.OK, msgicon.Error)
            Sazman.Abort()
            busyIndicator.IsBusy = False
            Exit Sub
        End If
        Dim Zaman = Natije.Item1
        Dim nowTime As Date = Now
        ' Local time uses the current culture's default Date format, which need not match the
        ' format of the server's string.
        Dim nowTimeStr As String = nowTime.ToString()
        PersianMessageBox_Mhclass.Show("در لحظه استفاده از این گزینه ساعت و تاریخ در سرور سازمان راهداری و حمل و نقل جاده ای از قرار زیر می باشد" & vbCrLf & vbCrLf & Zaman & vbCrLf & vbCrLf & "همچنین ساعت و تاریخ فعلی سیستم به قرار زیر است" & vbCrLf & vbCrLf & nowTimeStr, "", msgbuttons.OK, msgicon.Information)

    End Sub
End Class
