' Handles three buttons on the window, each asking a remote service for a code or document
' information and reporting the result in a Persian message box. Each handler turns on the busy
' indicator, awaits a call on SazmanHavale or Sazman, turns the indicator off and then reads the
' returned tuple, where a non-empty Item2 carries an error text. The two code handlers read a
' Boolean Item1 and call Abort on SazmanHavale on every outcome. The trade handler shows Item1 as
' text and calls Abort only on error.
Imports System.Windows
Imports MhclassLib

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

#Region "Poyesh"
    ''' <summary>
    ''' Input is checked in order: empty text first, then a length of exactly 10 characters. The
    ''' length is counted on the text as typed, before the Trim applied to the value that is sent.
    ''' </summary>
    Private Async Sub btngetShomarehBarname_Click(sender As Object, e As RoutedEventArgs)
        If txtCodeMelliDriver1.Text = "" Then
            PersianMessageBox_Mhclass.Show("لطفا کد ملی راننده را وارد نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        If Not (txtCodeMelliDriver1.Text.Length = 10) Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد ملی راننده باید ده رقمی باشد! لطفا آن را بررسی و تصحیح نمایید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        busyIndicator.IsBusy = True
        txtloading.Text = "لطفا کمی صبر نمایید" ' will be still visible when untill all tasks are finished
        ' The awaited tuple is read below as Item1, a Boolean choosing between two messages, and
        ' Item2, an error text that is empty when the call worked.
        Dim cc = Await SazmanHavale.CodeYekBarMasrafDriver(txtCodeMelliDriver1.Text.Trim())
        busyIndicator.IsBusy = False
        ' A non-empty Item2 is appended directly after the fixed connection-problem text, with no
        ' separator between them.
        If Not cc.Item2 = "" Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکل در برقراری ارتباط با سازمان" & cc.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            SazmanHavale.Abort()
            busyIndicator.IsBusy = False
            Return
        Else
            ' True selects an information message and False a warning. The returned value never
            ' fills any field on the window, and both branches abort the service afterwards.
            If cc.Item1 Then
                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد سازمان راننده در سامانه کجاست ثبت نمی باشد. ابتدا این کد را صادر و سپس مجددا درخواست شمارش پرداخت نمایید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
            Else

                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("در تامین کد وضعیتی پیش آمده که قابل گزارش نمی باشد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False

            End If
            Return
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the driver handler, but the only check on the vehicle identifier
    ''' is that it is not empty.
    ''' </summary>
    Private Async Sub btngetCodeVasile_Click(sender As Object, e As RoutedEventArgs)
        If txtHooshmandVasile.Text = "" Then
            PersianMessageBox_Mhclass.Show("لطفا شناسه وسیله را وارد نمایید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        busyIndicator.IsBusy = True
        txtloading.Text = "لطفا کمی صبر نمایید" ' will be still visible when untill all tasks are finished
        Dim c = Await SazmanHavale.CodeYekBarMasrafNavgan(txtHooshmandVasile.Text.Trim())
        busyIndicator.IsBusy = False
        If Not c.Item2 = "" Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکل در برقراری ارتباط با سازمان" & c.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            SazmanHavale.Abort()
            busyIndicator.IsBusy = False
            Return
        Else
            If c.Item1 Then
                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("کد سازمان وسیله نقلیه در سامانه کجاست ثبت نمی باشد. ابتدا این کد را صادر و سپس مجددا درخواست شمارش پرداخت نمایید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
            Else

                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("در تامین کد وضعیتی پیش آمده که قابل گزارش نمی باشد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                SazmanHavale.Abort()
                busyIndicator.IsBusy = False

            End If
            Return
        End If

    End Sub

    Private Async Sub btnTrade1_Click(sender As Object, e As RoutedEventArgs)
        busyIndicator.IsBusy = True
        txtloading.Text = "لطفا کمی صبر نمایید" ' will be still visible when untill all tasks are finished
        ' Integer.Parse needs txtcodenosanad to hold a valid integer. The document number in
        ' txtshomaresanad is sent as typed, without Trim.
        Dim tadol As Tuple(Of String, String) = Await Sazman.TradeDocInformation(txtshomaresanad.Text, Integer.Parse(txtcodenosanad.Text))
        busyIndicator.IsBusy = False
        If Not tadol.Item2 = "" Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکل در برقراری ارتباط با سازمان" & tadol.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Sazman.Abort()
            busyIndicator.IsBusy = False
        Else
            ' On success, Item1 is treated as ready-made message text and shown unchanged. Sazman
            ' is not aborted on this path.
            PersianMessageBox_Mhclass.Show(tadol.Item1, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        End If
    End Sub

#End Region
End Class
