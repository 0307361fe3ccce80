' Edits the goods line of the selected shipment row in a dialog, saves the result, and may forward
' the shipment to an online service. The selected row is re-read through Sp_BarnameListKol_Single
' and copied field by field into sendValuesKala before Barnameh_KalaAdd is shown modally. After
' the dialog closes, FillDataState and Barnameh_KalaAdd.sendValues, both read through the type,
' decide whether the edited values are written back to the Barnameh_Kala entity and saved. After
' the save the grid is refreshed, db is replaced, and the saved row is re-read to decide whether
' InsertBarnameh is awaited.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.Windows.Media.Animation
Imports Microsoft.Web.WebView2.Core
Imports MD.PersianDateTime.Standard
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.Web.WebView2

Partial Public Class PooyeshList
    Inherits Window

    ''' <summary>
    ''' Set to True only after SaveChanges returns in the handler below.
    ''' </summary>
    Dim Save_Changes As Boolean

    Private Async Sub MenuItem_Click_13(sender As Object, e As RoutedEventArgs)
        ' In the ReadOnly state the handler stops here, before any database read or dialog.
        If MainWindow.StateExportImport = "ReadOnly" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("شما اجازه استفاده از این بخش را ندارید !" & vbCrLf & "لطقا برای خرید لایسنس تماس حاصل فرمایید", "پیام سیستم", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If


        Try
            ' With no row selected, selectItems is Nothing, the next line throws, and the outer
            ' Catch shows the error text.
            Dim selectItems As Sp_BarnameListKol_Pooyesh_Result = datagrid.SelectedItem
            ' The grid row is used only for its three ids, and the full record comes from the
            ' stored procedure. With no match, FirstOrDefault gives Nothing, so rec.KalaID on the
            ' next line throws into the outer Catch.
            Dim rec = db.Sp_BarnameListKol_Single(selectItems.barnamehID, selectItems.KalaID, selectItems.GirandeID).FirstOrDefault
            Dim KalaIDSearch As String = rec.KalaID

            ' The dialog is created here but shown only after every holder field below has been
            ' copied.
            Dim nBar = New Barnameh_KalaAdd() With {.Tag = "Barnameh_Kala_Pooyesh"}

            Try
                ' Each field has its own Try with an empty Catch, so a failed conversion leaves
                ' that one holder field as it was and the remaining fields are still copied.
                ' Convert.ToString turns a Nothing value into an empty string.
                sendValuesKala.ID = Convert.ToString(rec.KalaID)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.KalaAsli = Convert.ToString(rec.NameasliKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.CodeKala = Convert.ToString(rec.CodeasliKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.KalaFari = Convert.ToString(rec.Namekalafarei)
            Catch ex As Exception

            End Try


            Try
                sendValuesKala.vazn = Convert.ToString(rec.VaznKala)
            Catch ex As Exception

            End Try

            Try
                ' Copied without conversion, unlike most of the fields around it.
                sendValuesKala.Nahai = rec.IsVaznNahayi
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.NameBasteBandi = Convert.ToString(rec.NmaeBasteBandi)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.CodeBasteBandi = Convert.ToString(rec.CodeBasteBandi)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.TedadBaste = Convert.ToString(rec.tedadBaste)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.ArzeshKala = Convert.ToString(rec.ArzeshKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.Mablaghbime = Convert.ToString(rec.BimeKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.RadifBarbari = Convert.ToString(rec.RadifBarbariKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.RadifSefaresh = Convert.ToString(rec.RadifSefareshKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.IranCode = Convert.ToString(rec.irancodeKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.Tozihat = Convert.ToString(rec.TozihKala)
            Catch ex As Exception

            End Try
            Try
                sendValuesKala.MeghdareTabieiLitr = Convert.ToString(rec.MeghdareTabieiLitr)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.VaznMakhsoos = rec.VaznMakhsoos
            Catch ex As Exception

            End Try

            Try
                ' Convert.ToDecimal gives 0 for a Nothing value. For text such as "" or "12a" it
                ' throws, and the field keeps its earlier value.
                sendValuesKala.ShomareHavaleKarkhane = Convert.ToDecimal(rec.ShomareHavaleKarkhaneKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.RadifSefareshKarkhane = Convert.ToDecimal(rec.RadifSefareshKarkhaneKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.ShomareBaskool = Convert.ToString(rec.ShomareBaskoolKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.TarikhBaskool = Convert.ToString(rec.BaskoolDateKala)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.Vazn2 = Convert.ToDecimal(rec.Vazn2Nahayi)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.namesefaresh = Convert.ToString(rec.SahebSefareshName)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.shakhssefaresh = Convert.ToString(rec.MarbootBeName)
            Catch ex As Exception

            End Try


            Try
                sendValuesKala.ShomareFoolad = Convert.ToString(rec.shomarefoolad)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.SahebOnlineName = Convert.ToString(rec.SahebOnlineName)
            Catch ex As Exception

            End Try

            Try
                sendValuesKala.ShomareDastoorPooyesh = Convert.ToString(rec.ShomareDastoorPooyesh)
            Catch ex As Exception

            End Try


            Try
                sendValuesKala.ShomareHavalePooyesh = Convert.ToString(rec.ShomareHavalePooyesh)
            Catch ex As Exception

            End Try


            ' ShowDialog blocks until the dialog closes, so the checks below see the values it
            ' left behind.
            nBar.ShowDialog()

            ' If FillDataState is not True, nothing is saved and the handler ends.
            If Barnameh_KalaAdd.FillDataState = True Then
                ' The edited values come back through Barnameh_KalaAdd.sendValues, not through
                ' sendValuesKala, which only fed the dialog.
                Dim NahaiKala = Barnameh_KalaAdd.sendValues.Nahai
                Dim RadifBarbari = Barnameh_KalaAdd.sendValues.RadifBari
                Dim MeghdareTabie = Barnameh_KalaAdd.sendValues.MeghdareTabieiLitr
                Dim VaznMakhsoos = Barnameh_KalaAdd.sendValues.VaznMakhsoos
                Dim baske = Barnameh_KalaAdd.sendValues.ShomareBaskool
                Dim tarikh = Barnameh_KalaAdd.sendValues.TarikhBaskool
                Dim vazn2 = Barnameh_KalaAdd.sendValues.Vazn2
                Dim foolad = Barnameh_KalaAdd.sendValues.ShomareFoolad
                Dim sahebonline = Barnameh_KalaAdd.sendValues.SahebOnlineName

                Dim DastorSearch = Barnameh_KalaAdd.sendValues.ShomareDastoorPooyesh
                Dim HavaleSearch = Barnameh_KalaAdd.sendValues.ShomareHavalePooyesh

                ' The tracked entity is found by the KalaID read before the dialog. If none is
                ' found, rec2 is Nothing, each assignment below throws into its empty Catch, and
                ' SaveChanges has nothing from here to write.
                Dim rec2 = (From p In db.Barnameh_Kala Where p.ID = KalaIDSearch Select p).FirstOrDefault
                Try
                    rec2.Nahai = NahaiKala
                Catch ex As Exception

                End Try

                Try
                    rec2.RadifBarbari = RadifBarbari
                Catch ex As Exception

                End Try
                Try
                    rec2.MeghdareTabieiLitr = MeghdareTabie
                Catch ex As Exception

                End Try

                Try
                    rec2.VaznMakhsoos = VaznMakhsoos
                Catch ex As Exception

                End Try

                Try
                    rec2.ShomareBaskool = baske
                Catch ex As Exception

                End Try

                Try
                    rec2.TarikhBaskool = tarikh
                Catch ex As Exception

                End Try

                Try
                    rec2.Vazn2 = vazn2
                Catch ex As Exception

                End Try

                Try
                    rec2.shomarefoolad = foolad
                Catch ex As Exception

                End Try

                Try
                    rec2.SahebOnlineName = sahebonline
                Catch ex As Exception

                End Try

                Try
                    rec2.ShomareDastoorPooyesh = DastorSearch
                Catch ex As Exception

                End Try

                Try
                    rec2.ShomareHavalePooyesh = HavaleSearch
                Catch ex As Exception

                End Try

                ' Writes every pending change held by db. A failure throws into the outer Catch,
                ' so Save_Changes is not set.
                Dim kli = db.SaveChanges()
                Save_Changes = True
                t = Nothing
                tt = Nothing


                ' search() runs while the old context is still in place. db is then replaced so
                ' that recLast is read from the database rather than from the cached entity.
                search()
                db = New QuateZaEntities
                ' recLast holds the saved values, while rec still holds the values from before the
                ' dialog. If the row is gone, recLast is Nothing and the checks below throw into
                ' the ex2 Catch.
                Dim recLast = db.Barnameh_Kala.FirstOrDefault(Function(x) x.ID = rec.KalaID)

                Try
                    ' The success message comes before any online send, so it reports only the
                    ' local save.
                    MhclassLib.PersianMessageBox_Mhclass.Show("عملیات با موفقیت انجام شد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)

                    Try
                        If Not IsNothing(rec) Then

                            ' The order is matched on ShomareSefaresh against the pre-edit
                            ' RadifSefareshKarkhaneKala from rec.
                            Dim rec3 = db.Sefaresh.FirstOrDefault(Function(o) o.ShomareSefaresh = rec.RadifSefareshKarkhaneKala)

                            If Not IsNothing(rec3) Then
                                ' All of the nested conditions must hold for a send. When any of
                                ' the outer ones fails, the handler ends without a message, and
                                ' only a failed field check shows one.
                                If rec3.SahebOnlineName = Sazman.Name Then
                                    If rec.IssabtNahayi = True Then
                                        If recLast.SahebOnlineName = Sazman.Name Then
                                            ' Both weights go through Convert.ToString, so a
                                            ' Nothing weight counts as empty. A Nothing string
                                            ' also equals "" in a Visual Basic comparison. For
                                            ' example, Vazn 12.5 with Vazn2 Nothing fails here and
                                            ' shows the message below.
                                            If Not Convert.ToString(recLast.Vazn) = "" And Not Convert.ToString(recLast.Vazn2) = "" And Not recLast.ShomareDastoorPooyesh = "" And Not recLast.ShomareHavalePooyesh = "" And Not IsNothing(recLast.BarIMG) Then

                                                ' Turned on before the awaited call and turned off
                                                ' after the Try, whether the send succeeded, was
                                                ' skipped for an empty address, or failed.
                                                busyIndicator.IsBusy = True
                                                Dim ssddcoonline = New ssddcoonlineClass()
                                                Dim Res = ""
                                                Try


                                                    Dim dbConfig = db.ConfigApp.FirstOrDefault
                                                    ' With an empty service address nothing is sent and
                                                    ' a message is shown. A missing ConfigApp row
                                                    ' throws into the Catch below.
                                                    If dbConfig.PooyeshMalekServiceAddress = "" Then
                                                        MhclassLib.PersianMessageBox_Mhclass.Show("آدرس سرویس تنظیم نشده است، اطلاعات ارسال نشد", "اطلاعات سمت سرور", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)

                                                    Else
                                                        ' The handler is Async Sub, so control returns to
                                                        ' the UI while the send runs and resumes on the UI
                                                        ' thread. A failed send shows the error text in
                                                        ' the Catch below.
                                                        Res = Await ssddcoonline.InsertBarnameh(rec.barnamehID)

                                                        ' The service reply is shown as-is as an information
                                                        ' message.
                                                        MhclassLib.PersianMessageBox_Mhclass.Show(Res.ToString, "اطلاعات سمت سرور", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)


                                                    End If


                                                Catch ex As Exception
                                                    MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message.ToString, "اطلاعات سمت سرور", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                                End Try
                                                ' Reached after success, after the empty-address
                                                ' message and after a caught send failure.
                                                Sazman.Abort()
                                                busyIndicator.IsBusy = False
                                            Else
                                                ' Shown when any of the required final values, or
                                                ' the image, is missing from the saved row.
                                                MhclassLib.PersianMessageBox_Mhclass.Show("مقادیر اطلاعات نهایی ثبت نشده است لطفا نسبت به اخرین اصلاحات اقدام کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Catch ex2 As Exception
                        ' The local save has already been committed at this point, so a failure
                        ' here only reports the error and does not undo it.
                        MhclassLib.PersianMessageBox_Mhclass.Show(ex2.Message.ToString, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                        Exit Sub
                    End Try

                Catch ex As Exception

                End Try

            End If


        Catch ex As Exception
            ' Catches a missing selection or record, a failed stored-procedure call and a failed
            ' SaveChanges, and shows the exception text.
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub
End Class
