Imports System.Windows
Imports System.Linq
Imports System.Data.Entity
Imports System.Data
Imports System.Data.SqlTypes
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports MhclassLib.MhClass
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report
Imports Stimulsoft.Base.Drawing

Partial Public Class PooyeshList
    Inherits Window

    Dim _db As New QuateZaEntities

#Region "barnameh Listdaryaftie Pooyesh"

    ''' <summary>
    ''' Reads the selected grid row, loads its full record and resends the waybill to the partner
    ''' service once the order, final registration, user confirmation and goods-line completeness
    ''' checks all pass. Each failed check shows a warning and ends the handler.
    ''' </summary>
    Private Async Sub btn_ListDaryaftiePooyesh_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim rec = DirectCast(datagrid.SelectedItem, Sp_BarnameListKol_Pooyesh_Result)

            Dim BarnamehDetails As Sp_BarnameListKol_Single_Result
            Try
                ' The record is keyed by waybill, goods and receiver IDs together. With no
                ' selection, rec is Nothing, so this throws; the plain MsgBox shows the error and
                ' the handler returns.
                BarnamehDetails = _db.Sp_BarnameListKol_Single(CStr(rec.barnamehID), CStr(rec.KalaID), CStr(rec.GirandeID)).FirstOrDefault
            Catch ex As Exception
                MsgBox(ex.Message.ToString)
                Return
            End Try

            If Not IsNothing(BarnamehDetails) Then
                ' The order is matched on its order number against the record's factory order row.
                ' No match shows a warning instead of sending.
                Dim SefareshDetail = _db.Sefaresh.Where(Function(f) f.ShomareSefaresh = BarnamehDetails.RadifSefareshKarkhaneKala).FirstOrDefault
                If IsNothing(SefareshDetail) Then
                    Dim result = PersianMessageBox_Mhclass.Show("شماره رادیف سفارش ساز اشتباه است", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Else
                    ' In VB a string equal to Nothing compares equal to "", so an order with no
                    ' online owner also passes this check.
                    If SefareshDetail.SahebOnlineName = "" Then
                        If BarnamehDetails.IssabtNahayi = True Then
                            Dim result = PersianMessageBox_Mhclass.Show("فاکتور فعلی قبلاً در بارنامه شماره " & BarnamehDetails.ShomareBarname.ToString & " به سریال " & BarnamehDetails.SerialBarname.ToString & " ثبت شده، آیا ادامه فرآیند دریافت برای آن انجام شود؟", "", MsgMhButton.YesNo, MsgMhIcon.Question)
                            If result = MessageBoxResult.Yes Then
                                ' A new context is created before the goods line is read, so
                                ' values saved since the last load are seen rather than cached
                                ' ones.
                                _db = New QuateZaEntities()
                                Dim Kala = _db.Barnameh_Kala.Where(Function(k) k.ID = BarnamehDetails.KalaID).FirstOrDefault
                                ' And evaluates every operand, so a missing goods line (Kala is
                                ' Nothing) throws here and reaches the outer Catch. Both weights,
                                ' both numbers and the image must all be present.
                                If Convert.ToString(Kala.Vazn) <> "" And Convert.ToString(Kala.Vazn2) <> "" And Kala.ShomareDastoorPooyesh <> "" And Kala.ShomareHavalePooyesh <> "" And IsNothing(Kala.BarIMG) = False Then

                                    busyIndicator.IsBusy = True
                                    Dim _CoService As New ssddcoonlineClass

                                    Dim _res As String = ""
                                    Try
                                        Dim _ConfigApp = _db.ConfigApp.FirstOrDefault
                                        ' For strings, VB's <> Nothing compares like <> "", so an
                                        ' empty address counts as not set. A missing ConfigApp row
                                        ' throws into the Catch below.
                                        If _ConfigApp.PooyeshMalekServiceAddress <> Nothing Then
                                            ' Await returns control to the UI while the send runs
                                            ' and resumes on the UI thread. The service's reply
                                            ' text is shown as is.
                                            _res = Await _CoService.InsertBarnameh(BarnamehDetails.barnamehID)

                                            PersianMessageBox_Mhclass.Show(_res, "پیام", MsgMhButton.OK, MsgMhIcon.None)
                                        Else
                                            PersianMessageBox_Mhclass.Show("آدرس سرویس تنظیم نشده است، اطلاعات ارسال نشد", "پیام", MsgMhButton.OK, MsgMhIcon.Error)
                                        End If
                                    Catch ex As Exception
                                        PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.OK, MsgMhIcon.Warning)
                                    End Try

                                    ' This runs after every send attempt, whether it succeeded,
                                    ' failed or found no address. The context is replaced so later
                                    ' reads through _db see current data.
                                    _db = New QuateZaEntities()
                                    t = Nothing
                                    search()
                                    Sazman.Abort()

                                    busyIndicator.IsBusy = False
                                Else
                                    Dim _ress2 = PersianMessageBox_Mhclass.Show("مشخصات رنگ و وزن و شماره دستور پویش بارنامه ثبت نشده است.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                                End If
                            End If
                        Else
                            PersianMessageBox_Mhclass.Show("برای این سفارش اصلا بارنامه ای ثبت نشده است", "", MsgMhButton.OK, MsgMhIcon.Warning)
                        End If
                    Else
                        Dim result = PersianMessageBox_Mhclass.Show("شماره رادیف سفارش ساز اشتباه است", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    End If
                End If
            End If

        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.OK, MsgMhIcon.Warning)
        End Try


    End Sub

#End Region

End Class
