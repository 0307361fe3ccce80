' Shows rows in a grid and lets the user pick one by double-click, print the listed rows, or copy
' a label's text by right-click. On double-click, sendvalue reads the selected row's cells into
' the class's string fields and closes the window. It closes only if the status read from the row
' is not one of the rejected values. Printing copies the items view, renames its columns to the
' names the report expects, and passes the copy together with the date-range and filter text boxes
' to PrintChap.nobatdehi.
Imports MhclassLib

Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Controls.Primitives
Imports Xceed.Wpf.Toolkit

Imports NobatClient
Imports Stimulsoft.Report
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports PersianDate
Imports MD.PersianDateTime
Imports NPKTB
Imports JntNum2Text

Partial Public Class elambar
    Inherits System.Windows.Window

    Dim View As System.Data.DataView

    ''' <summary>
    ''' Copies the clicked label's content to the clipboard and turns its background green to show
    ''' it was copied. Nothing here resets the color, so every label copied stays green while the
    ''' window is open.
    ''' </summary>
    Private Sub O1_MouseRightButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Dim C As System.Windows.Controls.Label = sender
        Clipboard.SetText(C.Content.ToString)
        C.Background = Brushes.Green
    End Sub
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs) Handles btnAbort.Click

    End Sub
    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs) Handles BtnPrint.Click
        ' ToTable returns a new table, so renaming its columns below leaves dvtItems and the
        ' grid's column names as they were.
        Dim DT As System.Data.DataTable = dvtItems.ToTable

        ' Each rename looks the column up by the resource name, so every one of these columns must
        ' exist in the view's table.
        DT.Columns(My.Resources.WM).ColumnName = "FromAddress"
        DT.Columns(My.Resources.VEST).ColumnName = "status"
        DT.Columns(My.Resources.ADF_NAME).ColumnName = "ToAddress"
        DT.Columns(My.Resources.DateAdded).ColumnName = "موبایل"
        DT.Columns(My.Resources.eqw).ColumnName = "Driver_NN"
        DT.Columns(My.Resources.VesmartCard).ColumnName = "VesmartCard"
        DT.Columns(My.Resources.SmS).ColumnName = "CUSTOMERNAME"


        ' The fresh table's DefaultView has no filter or sort, so dv.ToTable passes the same rows
        ' in the same order.
        Dim dv As System.Data.DataView = DT.DefaultView

        PrintChap.nobatdehi(dv.ToTable, Me.txtTarikhAz.Text, Me.txtTarikhTa.Text, Me.txtcodemelli.Text, Me.txthooshmandnavgan.Text)
    End Sub

    ''' <summary>
    ''' Copies the selected waybill into the shared fields and closes the window, but only when Tag
    ''' is "False" or the bill form's "حمل". Otherwise it only clears the fields, and the window
    ''' stays open.
    ''' </summary>
    Protected Sub sendvalue()


        ' All fields are cleared first, so a value from an earlier pick can never survive an early
        ' exit or a failed cell read below.
        licenseNr = ""
        driverInfo_nationalCode = ""
        vehicleInfo_smartCard = ""
        orderInfo_goodsInfo_code = ""
        orderInfo_goodsCost = ""
        orderInfo_senderAddress_cityCode = ""
        orderInfo_receiverAddress_cityCode = ""
        orderInfo_senderAddress_CityName = ""
        orderInfo_receiverAddress_CityName = ""

        status = ""


        ' If no row is selected, Row is Nothing. The fields then stay empty and the window stays
        ' open.
        Dim Row As System.Data.DataRowView = datagrid.SelectedItem
        If Row Is Nothing Then Exit Sub
        If Me.Tag = "False" Or Me.Tag = "حمل" Then

            ' The full branch runs only when NoveKol is "ارز"; it alone also reads status through
            ' a resource name and fills the sender and receiver city codes and names.
            If (NoveKol = "ارز") Then
                Try
                    ' Each read has its own Try, so one missing column or unconvertible cell, such
                    ' as a DBNull, leaves just that field empty while the rest still fill.
                    licenseNr = Row.Row(My.Resources.exvid)
                Catch ex As Exception
                End Try
                Try
                    driverInfo_nationalCode = Row.Row(My.Resources.VeDRIVER_NATIONAL)
                Catch ex As Exception
                End Try

                Try
                    vehicleInfo_smartCard = Row.Row(My.Resources.VesmartCard)
                Catch ex As Exception
                End Try
                Try
                    orderInfo_goodsInfo_code = Row.Row(My.Resources.Vekood)
                Catch ex As Exception
                End Try
                Try
                    orderInfo_goodsCost = Row.Row(My.Resources.raq)
                Catch ex As Exception
                End Try

                Try
                    status = Row.Row(My.Resources.VEST)
                Catch ex As Exception
                End Try


                Try
                    orderInfo_senderAddress_cityCode = Row.Row(My.Resources.ADFID)
                Catch ex As Exception
                End Try
                Try
                    orderInfo_receiverAddress_cityCode = Row.Row(My.Resources.ADTID)
                Catch ex As Exception
                End Try
                Try
                    orderInfo_senderAddress_CityName = Row.Row(My.Resources.ADF_NAME)
                Catch ex As Exception
                End Try
                Try
                    orderInfo_receiverAddress_CityName = Row.Row(My.Resources.ADT_NAME)
                Catch ex As Exception
                End Try
            Else
                ' This branch reads the status by its literal column name and never fills the
                ' city codes or names, so those stay empty.
                Try
                    licenseNr = Row.Row(My.Resources.exvid)
                Catch ex As Exception
                End Try
                Try
                    driverInfo_nationalCode = Row.Row(My.Resources.VeDRIVER_NATIONAL)
                Catch ex As Exception
                End Try
                Try
                    vehicleInfo_smartCard = Row.Row(My.Resources.VesmartCard)
                Catch ex As Exception
                End Try
                Try
                    orderInfo_goodsInfo_code = Row.Row(My.Resources.Vekood)

                Catch ex As Exception
                End Try
                Try
                    orderInfo_goodsCost = Row.Row(My.Resources.raq)
                Catch ex As Exception
                End Try

                Try
                    status = Row.Row("status")
                Catch ex As Exception
                End Try


            End If

            ' Rows whose status matches any of these four values are rejected with one message.
            ' The fields are cleared again and the method exits, so the window stays open and
            ' holds no partial values.
            If status = My.Resources.Rene Or status = My.Resources.Raghv Or status = My.Resources.KHAL Or status = My.Resources.eshtebahsodor Then
                PersianMessageBox_Mhclass.Show(My.Resources.MOSDENAMAASh, "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                licenseNr = ""
                driverInfo_nationalCode = ""
                vehicleInfo_smartCard = ""
                orderInfo_goodsInfo_code = ""
                orderInfo_goodsCost = ""
                orderInfo_senderAddress_cityCode = ""
                orderInfo_receiverAddress_cityCode = ""
                orderInfo_senderAddress_CityName = ""
                orderInfo_receiverAddress_CityName = ""
                status = ""

                Exit Sub
            End If
            ' This status gets its own message but is handled the same way: the fields are cleared
            ' and the window stays open.
            If status = My.Resources.TASON Then

                Dim x As System.Windows.MessageBoxResult = PersianMessageBox_Mhclass.Show(My.Resources.FololS, "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                licenseNr = ""
                driverInfo_nationalCode = ""
                vehicleInfo_smartCard = ""
                orderInfo_goodsInfo_code = ""
                orderInfo_goodsCost = ""
                orderInfo_senderAddress_cityCode = ""
                orderInfo_receiverAddress_cityCode = ""
                orderInfo_senderAddress_CityName = ""
                orderInfo_receiverAddress_CityName = ""
                status = ""

                Exit Sub
            End If

            ' Closing is the only path that ends with the fields filled, and it is reached only
            ' after both status checks pass.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A double-click anywhere on the grid calls sendvalue. When no row is selected, it just leaves
    ''' the fields empty.
    ''' </summary>
    Private Sub datagrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles datagrid.MouseDoubleClick


        sendvalue()
    End Sub
End Class
