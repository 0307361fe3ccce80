' Edits one goods line of the selected waybill in the list window. The selected grid row is looked
' up again through a stored procedure, and its values are copied into sendValuesKala field by
' field before the Barnameh_KalaAdd dialog opens modally. When the dialog reports filled data,
' values read back from Barnameh_KalaAdd.sendValues are assigned to the tracked Barnameh_Kala
' entity and saved through the shared mydbcontext. That context is then replaced, and the fresh
' one re-reads the saved row and its Sefaresh order. Only when the order, the final-registration
' flag and a completeness check all pass is the waybill sent through ssddcoonlineClass, with a
' busy indicator showing.
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports MhclassLib
Imports Stimulsoft.Report.Design
Imports System.Windows.Threading
Imports System.Web
Imports Newtonsoft.Json
Imports Microsoft.WindowsAPICodePack.Dialogs.ExceptionMessage
Imports Microsoft.Web.WebView2.Core
Imports System.Data.Entity
Imports System.Text.Json
Imports System.Web.UI.WebControls
Imports Microsoft.WindowsAPICodePack.Shell
Imports Stimulsoft.Controls.Win.DotNetBar.Docking
Imports Xceed.Wpf.Toolkit
Imports System.Windows.Forms
Imports OfficeOpenXml
Imports System.Web.UI
Imports Stimulsoft.Base
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient

Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' Shared by every query and save in the window. It is replaced right after a save, so that
    ''' later reads come from the database and not from entities the old context already tracks.
    ''' </summary>
    Dim mydbcontext As New QuateZaEntities
    ''' <summary>
    ''' Set to True only after SaveChanges returns without throwing. A failed save leaves it
    ''' unchanged.
    ''' </summary>
    Dim chk_Saved_2OK As Boolean

    ''' <summary>
    ''' Opens the edit dialog for the selected goods line, writes back a fixed subset of its fields,
    ''' refreshes the list and, for qualifying orders, submits the waybill online. Any exception
    ''' outside the inner handlers ends the method through the outer Catch, which shows its message.
    ''' </summary>
    Private Async Sub ViewKalaChilds_Click(sender As Object, e As Windows.RoutedEventArgs)
        ' In the EstelamImport state, editing is refused and nothing is read or saved.
        If MainWindow.StateExportImport = "EstelamImport" Then
            PersianMessageBox_Mhclass.Show("شما مجوز اصلاح بارنامه را ندارید", "مجوز ندارید", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)

        Else

            Try

                ' With no row selected, selectedKala is Nothing and the next line throws, so the
                ' click only shows the error message.
                Dim selectedKala = DirectCast(datagrid.SelectedItem, Sp_BarnameListKol_Result)
                ' The row is fetched again by waybill, goods and receiver IDs. If no row matches,
                ' FirstOrDefault returns Nothing, the next line throws, and the outer Catch shows
                ' the error.
                Dim kala = mydbcontext.Sp_BarnameListKol_Single(selectedKala.barnamehID, selectedKala.KalaID, selectedKala.GirandeID).FirstOrDefault
                ' Kept as a String because it is later compared with Barnameh_Kala.ID to find the
                ' entity to update.
                Dim kalaId As String = kala.KalaID
                ' The dialog is only constructed here. It is shown after sendValuesKala has been
                ' filled.
                Dim BarnameKalawin = New Barnameh_KalaAdd With {.Tag = "Edit"}
                Try
                    ' Each copy has its own Try, so a failing conversion leaves only that field at
                    ' its previous value and the rest still copy. Convert.ToString turns a null
                    ' into an empty string.
                    sendValuesKala.ID = Convert.ToString(kala.KalaID)
                Catch ex08 As Exception
                End Try

                Try
                    sendValuesKala.KalaAsli = Convert.ToString(kala.NameasliKala)
                Catch ex08 As Exception
                End Try

                Try
                    sendValuesKala.CodeKala = Convert.ToString(kala.CodeasliKala)
                Catch ex08 As Exception
                End Try

                Try
                    sendValuesKala.KalaFari = Convert.ToString(kala.Namekalafarei)
                Catch ex02 As Exception
                End Try

                Try
                    sendValuesKala.vazn = Convert.ToString(kala.VaznKala)
                Catch ex11 As Exception
                End Try


                Try
                    ' Assigned without conversion, unlike most fields, so a type mismatch here is
                    ' also skipped silently.
                    sendValuesKala.Nahai = kala.IsVaznNahayi
                Catch ex12 As Exception
                End Try

                Try
                    sendValuesKala.NameBasteBandi = Convert.ToString(kala.NmaeBasteBandi)
                Catch ex12 As Exception
                End Try
                Try
                    sendValuesKala.CodeBasteBandi = Convert.ToString(kala.CodeBasteBandi)
                Catch ex12 As Exception
                End Try

                Try
                    sendValuesKala.TedadBaste = Convert.ToString(kala.tedadBaste)
                Catch ex13 As Exception
                End Try

                Try
                    sendValuesKala.hscode = Convert.ToString(kala.HSCode)
                Catch ex14 As Exception
                End Try

                Try
                    ' Convert.ToInt32 turns a null into 0. Non-numeric text throws, and
                    ' ContainerCount then keeps whatever value it had before.
                    sendValuesKala.ContainerCount = Convert.ToInt32(kala.ContainerCount)
                Catch ex01 As Exception
                End Try

                Try
                    sendValuesKala.GrossWeight = Convert.ToString(kala.GrossWeight)
                Catch ex04 As Exception
                End Try
                Try
                    sendValuesKala.ContainerType = Convert.ToString(kala.ContainerType)
                Catch ex03 As Exception
                End Try
                Try
                    sendValuesKala.ContainerID = Convert.ToString(kala.ContainerID)
                Catch ex04 As Exception
                End Try
                Try
                    sendValuesKala.ArzeshKala = Convert.ToString(kala.ArzeshKala)
                Catch ex05 As Exception
                End Try
                Try
                    sendValuesKala.Mablaghbime = Convert.ToString(kala.BimeKala)
                Catch ex07 As Exception
                End Try
                Try
                    sendValuesKala.RadifBarbari = Convert.ToString(kala.RadifBarbariKala)
                Catch ex09 As Exception
                End Try
                Try
                    sendValuesKala.RadifSefaresh = Convert.ToString(kala.RadifSefareshKala)
                Catch ex15 As Exception
                End Try
                Try
                    sendValuesKala.IranCode = Convert.ToString(kala.irancodeKala)
                Catch ex09 As Exception
                End Try
                Try
                    sendValuesKala.Tozihat = Convert.ToString(kala.TozihKala)
                Catch ex09 As Exception
                End Try
                Try
                    sendValuesKala.MeghdareTabieiLitr = Convert.ToString(kala.MeghdareTabieiLitr)
                Catch ex09 As Exception
                End Try
                Try
                    sendValuesKala.VaznMakhsoos = kala.VaznMakhsoos
                Catch ex09 As Exception
                End Try
                Try
                    ' Convert.ToDecimal returns 0 for a null. Text that does not parse throws and
                    ' leaves the previous value in place.
                    sendValuesKala.ShomareHavaleKarkhane = Convert.ToDecimal(kala.ShomareHavaleKarkhaneKala)
                Catch ex16 As Exception
                End Try
                Try
                    sendValuesKala.RadifSefareshKarkhane = Convert.ToDecimal(kala.RadifSefareshKarkhaneKala)
                Catch ex17 As Exception
                End Try

                Try
                    sendValuesKala.ShomareBaskool = Convert.ToString(kala.ShomareBaskoolKala)
                Catch ex09 As Exception
                End Try

                Try
                    sendValuesKala.TarikhBaskool = Convert.ToString(kala.BaskoolDateKala)
                Catch ex09 As Exception
                End Try

                Try
                    sendValuesKala.Vazn2 = Convert.ToDecimal(kala.Vazn2Nahayi)
                Catch ex09 As Exception
                End Try

                Try
                    sendValuesKala.namesefaresh = Convert.ToString(kala.SahebSefareshName)
                Catch ex09 As Exception
                End Try
                Try
                    sendValuesKala.shakhssefaresh = Convert.ToString(kala.MarbootBeName)
                Catch ex09 As Exception
                End Try
                Try
                    sendValuesKala.ShomareFoolad = Convert.ToString(kala.shomarefoolad)
                Catch ex09 As Exception
                End Try

                Try
                    sendValuesKala.SahebOnlineName = Convert.ToString(kala.SahebOnlineName)
                Catch ex09 As Exception
                End Try


                Try
                    sendValuesKala.ShomareDastoorPooyesh = Convert.ToString(kala.ShomareDastoorPooyesh)
                Catch ex09 As Exception
                End Try

                Try
                    sendValuesKala.ShomareHavalePooyesh = Convert.ToString(kala.ShomareHavalePooyesh)
                Catch ex09 As Exception
                End Try

                ' Blocks until the dialog closes. Nothing is written unless the dialog sets
                ' FillDataState to True, so cancelling exits here without saving.
                Dim result = BarnameKalawin.ShowDialog
                If BarnameKalawin.FillDataState = False Then Exit Sub
                ' Values are read back from Barnameh_KalaAdd.sendValues, not from sendValuesKala.
                ' Only the eleven values read here are written to the entity, so other fields
                ' changed in the dialog are not saved by this method.
                Dim Nahai = Barnameh_KalaAdd.sendValues.Nahai
                Dim RadifBari = Barnameh_KalaAdd.sendValues.RadifBari
                Dim Meghdare = Barnameh_KalaAdd.sendValues.MeghdareTabieiLitr
                Dim Makhsoos = Barnameh_KalaAdd.sendValues.VaznMakhsoos
                Dim ShomareBaskool = Barnameh_KalaAdd.sendValues.ShomareBaskool
                Dim TarikhBaskool = Barnameh_KalaAdd.sendValues.TarikhBaskool
                Dim VaznNahai = Barnameh_KalaAdd.sendValues.Vazn2

                Dim shomarefoolad = Barnameh_KalaAdd.sendValues.ShomareFoolad


                Dim SahebOnlineName = Barnameh_KalaAdd.sendValues.SahebOnlineName

                Dim ShomareDastoorPooyesh = Barnameh_KalaAdd.sendValues.ShomareDastoorPooyesh

                Dim ShomareHavalePooyesh = Barnameh_KalaAdd.sendValues.ShomareHavalePooyesh

                ' The entity is tracked by mydbcontext, so plain assignments below are enough for
                ' SaveChanges to write them. If no row has this ID, every assignment throws and is
                ' swallowed, and the save writes nothing from this method.
                Dim newRecordKala = mydbcontext.Barnameh_Kala.Where(Function(S) S.ID = kalaId).Select(Function(S) S).FirstOrDefault


                Try
                    newRecordKala.Nahai = Nahai
                Catch ex11 As Exception
                End Try
                Try
                    newRecordKala.RadifBarbari = RadifBari
                Catch ex09 As Exception
                End Try
                Try
                    newRecordKala.MeghdareTabieiLitr = Meghdare
                Catch ex09 As Exception
                End Try
                Try
                    newRecordKala.VaznMakhsoos = Makhsoos
                Catch ex09 As Exception
                End Try
                Try
                    newRecordKala.ShomareBaskool = ShomareBaskool
                Catch ex09 As Exception
                End Try
                Try
                    newRecordKala.TarikhBaskool = TarikhBaskool
                Catch ex09 As Exception
                End Try
                Try
                    ' CInt on a Decimal rounds to the nearest integer, and halves go to the even
                    ' neighbour: 1234.5 becomes 1234 and 1235.5 becomes 1236. A value outside the
                    ' Integer range throws, and Vazn2 keeps its stored value.
                    newRecordKala.Vazn2 = CInt(VaznNahai)
                Catch ex09 As Exception
                End Try

                Try
                    newRecordKala.shomarefoolad = shomarefoolad
                Catch ex09 As Exception
                End Try

                Try
                    newRecordKala.SahebOnlineName = SahebOnlineName
                Catch ex09 As Exception
                End Try
                Try
                    newRecordKala.ShomareDastoorPooyesh = ShomareDastoorPooyesh
                Catch ex09 As Exception
                End Try
                Try
                    newRecordKala.ShomareHavalePooyesh = ShomareHavalePooyesh
                Catch ex09 As Exception
                End Try


                ' Errors here, such as validation failures, skip the refresh and reach the outer
                ' Catch. chk_Saved_2OK then stays unchanged.
                Dim Result01 = mydbcontext.SaveChanges()
                chk_Saved_2OK = True
                t = Nothing

                ' Runs the filter handler with the same sender and event arguments, after the save
                ' has completed.
                BtnFilter_Click(sender, e)
                mydbcontext = New QuateZaEntities

                ' Read through the new context, so the completeness check below sees the values
                ' actually stored, including the image column.
                Dim ReadImageBardhani2 = mydbcontext.Barnameh_Kala.Where(Function(S) S.ID = kala.KalaID).FirstOrDefault

                ' This outer Try has an empty Catch, so an exception from the first message box
                ' ends the method quietly. The inner handler catches the order checks itself.
                Try
                    PersianMessageBox_Mhclass.Show("Message1", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)

                    Try
                        If Not IsNothing(kala) Then
                            ' The order is matched on RadifSefareshKarkhaneKala, not on
                            ' RadifSefareshKala.
                            Dim sefaresh = mydbcontext.Sefaresh.Where(Function(S) S.ShomareSefaresh = kala.RadifSefareshKarkhaneKala).FirstOrDefault
                            If Not IsNothing(sefaresh) Then
                                ' Online submission applies only to orders whose SahebOnlineName
                                ' is exactly "SahebOnline".
                                If sefaresh.SahebOnlineName = "SahebOnline" Then
                                    ' Taken from kala, which was read before the dialog opened, so
                                    ' it holds the flag as it stood before this edit.
                                    Dim sabtNahayi = kala.IssabtNahayi
                                    If sabtNahayi = True Then
                                        ' And does not short-circuit, so every operand is
                                        ' evaluated. A missing row throws here and exSabt shows
                                        ' the message. A null Vazn2 becomes "" and fails the
                                        ' check, and in VB a Nothing string compares equal to "",
                                        ' so empty or missing Pooyesh numbers also lead to
                                        ' Message2.
                                        If Convert.ToString(ReadImageBardhani2.Vazn) <> "" And Convert.ToString(ReadImageBardhani2.Vazn2) <> "" And ReadImageBardhani2.ShomareDastoorPooyesh <> "" And ReadImageBardhani2.ShomareHavalePooyesh <> "" And Not IsNothing(ReadImageBardhani2.BarIMG) Then
                                            ' Set before the await, so the indicator shows while
                                            ' the service call is in progress.
                                            busyIndicator.IsBusy = True
                                            Dim onlineService = New ssddcoonlineClass
                                            Dim resultOnline As String = ""
                                            Try
                                                Dim config = mydbcontext.ConfigApp.FirstOrDefault
                                                ' Submission is skipped while the configured address
                                                ' equals "ServiceAddress". A missing ConfigApp row
                                                ' throws and its message is shown.
                                                If config.PooyeshMalekServiceAddress <> "ServiceAddress" Then
                                                    ' Awaiting keeps the window responsive while the
                                                    ' busy indicator shows; service errors are shown
                                                    ' to the user.
                                                    resultOnline = Await onlineService.InsertBarnameh(kala.barnamehID)
                                                    PersianMessageBox_Mhclass.Show(resultOnline.ToString(), "Title", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                                                End If
                                            Catch exOnline As Exception
                                                PersianMessageBox_Mhclass.Show(exOnline.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                            End Try
                                            ' Runs whether the submission succeeded, failed or was
                                            ' skipped by the address check, and before the
                                            ' indicator is cleared.
                                            Sazman.Abort()
                                            busyIndicator.IsBusy = False
                                        Else
                                            ' Shown when any required value is missing, and no
                                            ' submission is attempted.
                                            PersianMessageBox_Mhclass.Show("Message2", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch exSabt As Exception
                        ' Errors from the order lookup and completeness check are shown to the
                        ' user.
                        PersianMessageBox_Mhclass.Show(exSabt.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    End Try
                Catch exMsg As Exception
                End Try

            Catch ex As Exception
                ' Reached by a missing selection, a missing row, a failed save or any other
                ' unhandled error. Earlier steps that already completed, such as the save, are not
                ' undone.
                PersianMessageBox_Mhclass.Show(ex.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End Try

        End If

    End Sub

End Class
