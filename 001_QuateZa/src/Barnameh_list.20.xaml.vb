' Handles the ebtal button on the Barnameh_list window. It takes the ID from the selected grid
' row, loads that Barnameh record through db, asks for confirmation, and collects text into tozih
' through a ConfirmEbtal dialog. That text is split into a tracking code and an optional second
' value, which are passed with the record's number and serial to Sazman.EbtalBarnameh. Depending
' on the returned tuple, the record is flagged and saved and the grid is reloaded through
' BtnFilter_Click. The shared fields tozih, t and ebteal_Code_Rahgiri_barname carry state between
' these steps.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.Entity
Imports System.Windows.Media.Animation
Imports WPFToolkit.Extended.Controls
Imports QuateZa.Barnameh_states
Imports System.Data.SqlClient
Imports MhclassLib.PersianMessageBox_Mhclass
Imports MhclassLib
Imports Newtonsoft.Json
Imports QuateZa.PersianDate


Partial Public Class Barnameh_list
    Inherits Window

    Private Async Sub Btn_ebtal_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' The ID is read as text from the first selected cell, so that cell must hold the
            ' numeric ID. Non-numeric text or an empty selection throws, and the outer Catch
            ' handles it.
            Dim Index = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(datagrid.SelectedItem), TextBlock).Text)
            Dim barnameh = (From p In db.Barnameh Where p.ID = Index Select p).FirstOrDefault
            ' A record whose SabtNahai is already True is refused before any prompt appears.
            If barnameh.SabtNahai = True Then
                PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=209383), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Khata)
                Return
            End If
            Dim res = PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=209480), "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Questoin)
            If Not res = MessageBoxResult.Yes Then Return

            Try
                ' Any exception raised by this comparison shows its own message and ends the
                ' handler.
                If barnameh.ShomareBarnameh = A.ToString(d_fld:=40623) Then PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=40644), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Khata) : Return
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=40721), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Khata)
                Return
            End Try
            Dim ebtalform As New ConfirmEbtal()
            ' Number, serial and tracking code are joined with the same separator that is later
            ' used to split tozih.
            Dim stringmessage = barnameh.ShomareBarnameh.ToString + A.ToString(d_fld:=4452) + barnameh.SerialBarnameh.ToString + A.ToString(d_fld:=4452) + barnameh.CodeRahgiriHavale.ToString
            Dim resultdialog = ebtalform.ShowDialog(stringmessage, tozih)
            If tozih = "" Or IsNothing(tozih) Then Exit Sub
            ' The text is split on each character of the separator, so "X<sep>Y" gives nn(0) = "X"
            ' and nn(1) = "Y".
            Dim nn = tozih.Split(A.ToString(d_fld:=4452).ToCharArray)
            ebteal_Code_Rahgiri_barname = nn(0)
            busyIndicator.IsBusy = True
            Dim taeedsazman_ As String = ""
            ' If tozih has no separator, nn(1) throws. The exception is swallowed and taeedsazman_
            ' stays empty.
            Try
                taeedsazman_ = nn(1)
            Catch ex As Exception

            End Try

            Dim resEbtal = Await Sazman.EbtalBarnameh(barnameh.ShomareBarnameh, barnameh.SerialBarnameh, taeedsazman_, ebteal_Code_Rahgiri_barname)

            ' When Item3 is True, the record is marked final and cancelled on both flags, stamped
            ' with the current time, and saved.
            If (resEbtal.Item3) Then
                barnameh.SabtNahai = True
                barnameh.EbtalSazman = True
                barnameh.EbtalSystem = True
                Try
                    barnameh.ebtaltime = DateTime.Now.ToString()
                Catch ex As Exception
                    barnameh.ebtaltime = ""
                End Try
                barnameh.CodeRahgiriBarnameh = A.ToString(d_fld:=209591)
                Try
                    barnameh.Ebtaltozih = tozih
                Catch ex As Exception

                End Try
                Dim ssg = db.SaveChanges
                Dim res_msg = PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=4683), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Ettelaat)
                ' t is cleared before BtnFilter_Click reloads the grid.
                t = Nothing
                BtnFilter_Click(sender, e)
                busyIndicator.IsBusy = False
                Exit Sub


            Else
                ' When Item3 is False, a non-empty Item2 is shown as an error and nothing is
                ' saved.
                If Not resEbtal.Item2 = "" Then
                    busyIndicator.IsBusy = False
                    Dim reslt = PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=171215) & resEbtal.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Khata)
                    Exit Sub
                End If
                ' When Item2 is empty but Item1 is not, the record gets the same updates as the
                ' success branch. If both are empty, nothing changes.
                If Not resEbtal.Item1 = "" Then
                    barnameh.SabtNahai = True
                    barnameh.EbtalSazman = True
                    barnameh.EbtalSystem = True
                    Try
                        barnameh.ebtaltime = DateTime.Now.ToString()
                    Catch ex As Exception
                        barnameh.ebtaltime = ""
                    End Try
                    Try
                        barnameh.Ebtaltozih = tozih
                    Catch ex As Exception

                    End Try
                    barnameh.CodeRahgiriBarnameh = A.ToString(d_fld:=209591)
                    db.SaveChanges()
                    Dim res_msg = PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=4683), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Ettelaat)
                    t = Nothing
                    BtnFilter_Click(sender, e)
                    busyIndicator.IsBusy = False
                End If

            End If
            busyIndicator.IsBusy = False
        Catch ex As Exception
            ' Whatever step fails, the busy indicator is turned off before the error message
            ' appears.
            busyIndicator.IsBusy = False
            PersianMessageBox_Mhclass.Show(A.ToString(d_fld:=75777), "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Khata)
        End Try

    End Sub
End Class
