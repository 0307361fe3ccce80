' Edits one goods row of the shipment selected in the grid and writes the edit back to the
' database. The handler loads the row's full details through a stored procedure and may ask for
' confirmation when the row belongs to a factory order of certain types. It then copies the
' details into sendValuesKala and shows Barnameh_KalaAdd modally. The edited values come back
' through that dialog's shared FillDataState and sendValues, and are written to the Barnameh_Kala
' entity through db. When the related order and the row meet the online conditions, the shipment
' is also submitted to an online service, and the grid is refreshed at the end.
Imports System.Data.Entity
Imports System.Windows
Imports QuateZa.A
Imports MhclassLib

Partial Public Class Barnameh_list
    Inherits Window

    ''' <summary>
    ''' Async Sub so it can be an event handler; the only Await is the online submission, and
    ''' everything before it runs synchronously on the UI thread.
    ''' </summary>
    Private Async Sub BtnAddKala_Click(sender As Object, e As RoutedEventArgs)
        ' Editing is refused while StateExportImport equals this lookup value; the handler returns
        ' before reading the grid selection.
        If MainWindow.StateExportImport = StringTable.Lookup(42769) Then
            PersianMessageBox_Mhclass.Show(StringTable.Lookup(42782), StringTable.Lookup(42974), PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Stop)
            Exit Sub
        End If
        Dim s As Sp_BarnameListKol_Result = datagrid.SelectedItem
        Dim ff As Sp_BarnameListKol_Single_Result
        Try
            ' The selected row's barnamehID, KalaID and GirandeID identify the row for the
            ' single-row procedure. A procedure error is shown and ends the handler; an empty
            ' result ends it silently at the next line.
            ff = db.Sp_BarnameListKol_Single(s.barnamehID, s.KalaID, s.GirandeID).FirstOrDefault
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
            Exit Sub
        End Try
        If IsNothing(ff) Then Exit Sub


        ' The order is matched by ShomareSefaresh equal to the row's RadifSefareshKarkhaneKala.
        ' AsEnumerable makes this filter run in memory over the loaded Sefaresh rows. With no
        ' matching order the handler returns, so such a row cannot be edited here.
        Dim sefr = db.Sefaresh.AsEnumerable.Where(Function(c) c.ShomareSefaresh = ff.RadifSefareshKarkhaneKala).FirstOrDefault
        If IsNothing(sefr) Then Exit Sub
        ' Confirmation is needed only when the factory order row and the factory transfer number
        ' are both non-empty and the order type is one of two lookup values. Any answer other than
        ' Yes cancels. And/Or do not short-circuit, so every comparison is evaluated.
        If (ff.RadifSefareshKarkhaneKala <> "") And (ff.ShomareHavaleKarkhaneKala <> "") And (sefr.TypeSefaresh = StringTable.Lookup(55124) Or sefr.TypeSefaresh = StringTable.Lookup(175677)) Then
            Dim Result = PersianMessageBox_Mhclass.Show(StringTable.Lookup(175714), "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)
            If Result = MessageBoxResult.Yes Then
            Else
                Exit Sub
            End If
        End If
        ' The Tag value is set before the dialog opens, so the dialog sees it while loading.
        Dim bbbbb As New Barnameh_KalaAdd
        bbbbb.Tag = StringTable.Lookup(135123)
        ' Each field is copied in its own Try with an empty Catch. A failure on one field leaves
        ' that target unchanged and the remaining fields are still copied.
        Try
            sendValuesKala.KalaAsli = Convert.ToString(ff.NameasliKala)
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.CodeKala = ff.CodeasliKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.KalaFari = ff.Namekalafarei
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.vazn = ff.VaznKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.Nahai = ff.IsVaznNahayi
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.NameBasteBandi = ff.NmaeBasteBandi
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.CodeBasteBandi = ff.CodeBasteBandi
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.TedadBaste = ff.tedadBaste
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.hscode = ff.HSCode
        Catch ex As Exception

        End Try
        Try
            ' Convert.ToInt32 turns a null value into 0. A non-numeric string, for example "2a",
            ' throws, and ContainerCount keeps its earlier value.
            sendValuesKala.ContainerCount = Convert.ToInt32(ff.ContainerCount)
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.GrossWeight = ff.GrossWeight
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.ContainerType = ff.ContainerType
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.ContainerID = ff.ContainerID
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.ArzeshKala = ff.ArzeshKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.Mablaghbime = ff.BimeKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.RadifBarbari = ff.RadifBarbariKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.RadifSefaresh = ff.RadifSefareshKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.IranCode = ff.irancodeKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.Tozihat = ff.TozihKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.MeghdareTabieiLitr = ff.MeghdareTabieiLitr
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.VaznMakhsoos = ff.VaznMakhsoos
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.ShomareHavaleKarkhane = ff.ShomareHavaleKarkhaneKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.RadifSefareshKarkhane = ff.RadifSefareshKarkhaneKala
        Catch ex As Exception

        End Try

        Try
            sendValuesKala.ShomareBaskool = ff.ShomareBaskoolKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.TarikhBaskool = ff.BaskoolDateKala
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.Vazn2 = ff.Vazn2Nahayi
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.namesefaresh = ff.SahebSefareshName
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.shakhssefaresh = ff.MarbootBeName
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.ShomareFoolad = ff.shomarefoolad
        Catch ex As Exception

        End Try
        Try
            sendValuesKala.SahebOnlineName = ff.SahebOnlineName
        Catch ex As Exception

        End Try
        ' ShowDialog blocks until the dialog closes. The outcome is read from the shared
        ' FillDataState and sendValues, not from the dialog's return value. When FillDataState is
        ' false nothing is saved, but the grid is still refreshed at the end.
        bbbbb.ShowDialog()
        If Barnameh_KalaAdd.FillDataState Then
            Dim KalaAsli = Barnameh_KalaAdd.sendValues.KalaAsli
            Dim CodeKala = Barnameh_KalaAdd.sendValues.CodeKala
            Dim KalaFari = Barnameh_KalaAdd.sendValues.KalaFari
            Dim vazn = Barnameh_KalaAdd.sendValues.vazn
            Dim Nahai = Barnameh_KalaAdd.sendValues.Nahai
            Dim NameBasteBandi = Barnameh_KalaAdd.sendValues.bastebandi
            Dim CodeBasteBandi = Barnameh_KalaAdd.sendValues.CodeBasteBandi
            Dim TedadBaste = Barnameh_KalaAdd.sendValues.TedadBaste
            Dim hscode = Barnameh_KalaAdd.sendValues.hscode
            Dim Arzesh = Barnameh_KalaAdd.sendValues.Arzesh
            Dim Mablaghbime = Barnameh_KalaAdd.sendValues.Mablaghbime
            Dim RadifBari = Barnameh_KalaAdd.sendValues.RadifBari
            Dim RadifSefaresh = Barnameh_KalaAdd.sendValues.RadifSefaresh
            Dim IranCode = Barnameh_KalaAdd.sendValues.IranCode
            Dim Tozihat = Barnameh_KalaAdd.sendValues.Tozihat
            Dim MeghdareTabieiLitr = Barnameh_KalaAdd.sendValues.MeghdareTabieiLitr
            ' From here down the dialog values are turned into strings before they are stored.
            Dim VaznMakhsoos = Barnameh_KalaAdd.sendValues.VaznMakhsoos.ToString
            Dim ShomareBaskool = Barnameh_KalaAdd.sendValues.ShomareBaskool.ToString
            Dim TarikhBaskool = Barnameh_KalaAdd.sendValues.TarikhBaskool.ToString
            Dim Vazn2Nahayi = Barnameh_KalaAdd.sendValues.Vazn2.ToString
            Dim namesefaresh = Barnameh_KalaAdd.sendValues.namesefaresh.ToString
            Dim shakhssefaresh = Barnameh_KalaAdd.sendValues.shakhssefaresh.ToString
            Dim ShomareHavaleKarkhane = Barnameh_KalaAdd.sendValues.ShomareHavaleKarkhane.ToString
            Dim RadifSefaresh2 = Barnameh_KalaAdd.sendValues.RadifSefaresh2.ToString
            Dim ShomareFoolad = Barnameh_KalaAdd.sendValues.ShomareFoolad.ToString
            Dim SahebOnlineName = Barnameh_KalaAdd.sendValues.SahebOnlineName.ToString


            Dim ContainerCount = Convert.ToInt32(Barnameh_KalaAdd.sendValues.ContainerCount)
            Dim GrossWeight = Barnameh_KalaAdd.sendValues.GrossWeight
            Dim ContainerType = Barnameh_KalaAdd.sendValues.ContainerType
            Dim ContainerID = Barnameh_KalaAdd.sendValues.ContainerID

            ' The entity is found by ID equal to ff.KalaID, so the procedure's KalaID is used as
            ' the Barnameh_Kala key. All the assignments below are tracked by db and written by
            ' the single SaveChanges.
            Dim BarnamehChange As Barnameh_Kala = db.Barnameh_Kala.Where(Function(c) c.ID = ff.KalaID).FirstOrDefault
            BarnamehChange.KalaAsli = KalaAsli
            BarnamehChange.CodeKala = CodeKala
            BarnamehChange.KalaFari = KalaFari
            BarnamehChange.Vazn = vazn
            BarnamehChange.Nahai = Nahai
            BarnamehChange.NameBasteBandi = NameBasteBandi
            BarnamehChange.CodeBasteBandi = CodeBasteBandi
            BarnamehChange.TedadBaste = TedadBaste
            ' The thousands separators are removed before Val, so "1,250,000" becomes 1250000. Val
            ' reads only the leading numeric part, so "12abc" gives 12 and an empty string gives
            ' 0.
            BarnamehChange.ArzeshKala = Val(Arzesh.Replace(",", ""))
            BarnamehChange.MablaghBime = Val(Mablaghbime.Replace(",", ""))
            BarnamehChange.HSCode = hscode
            BarnamehChange.ContainerCount = Convert.ToInt32(ContainerCount)
            BarnamehChange.GrossWeight = GrossWeight
            BarnamehChange.ContainerType = ContainerType
            BarnamehChange.ContainerID = ContainerID
            BarnamehChange.RadifBarbari = RadifBari
            BarnamehChange.RadifSefareshKarkhane = RadifSefaresh
            BarnamehChange.IranCode = IranCode
            BarnamehChange.Tozihat = Tozihat
            BarnamehChange.MeghdareTabieiLitr = MeghdareTabieiLitr
            BarnamehChange.VaznMakhsoos = VaznMakhsoos
            BarnamehChange.ShomareBaskool = ShomareBaskool
            BarnamehChange.TarikhBaskool = TarikhBaskool
            Try
                ' A whole-number string such as "1500" gives 1500. "12.5" or an empty string
                ' throws, and Vazn2 keeps its previous value.
                BarnamehChange.Vazn2 = Convert.ToInt32(Vazn2Nahayi)
            Catch ex As Exception

            End Try
            BarnamehChange.namesefaresh = namesefaresh
            BarnamehChange.shakhssefaresh = shakhssefaresh
            BarnamehChange.ShomareHavaleKarkhane = ShomareHavaleKarkhane
            BarnamehChange.RadifSefaresh = RadifSefaresh2
            BarnamehChange.shomarefoolad = ShomareFoolad
            BarnamehChange.SahebOnlineName = SahebOnlineName
            ' The local save completes before any online submission, so a failed submission does
            ' not undo the edit.
            db.SaveChanges()

            Try
                If Not IsNothing(ff) Then
                    ' This lookup is translated to a database query, unlike the in-memory one
                    ' above. ff is the row loaded before the dialog, so IssabtNahayi reflects the
                    ' state at load time.
                    Dim sefer = db.Sefaresh.Where(Function(c) c.ShomareSefaresh = ff.RadifSefareshKarkhaneKala).FirstOrDefault
                    If Not IsNothing(sefer) Then
                        If sefer.SahebOnlineName = StringTable.Lookup(139221) Then
                            If ff.IssabtNahayi Then
                                ' The busy indicator stays on while the submission is awaited. It
                                ' is cleared after both success and a caught failure.
                                busyIndicator.IsBusy = True
                                Dim onlineSazman As New ssddcoonlineClass
                                Dim Result = ""
                                Try
                                    Dim paneldarid = db.ConfigApp.FirstOrDefault
                                    ' When the configured service address equals this lookup
                                    ' value, Exit Try skips the submission and its message, but
                                    ' Sazman.Abort and the busy reset below still run.
                                    If paneldarid.DaldeLiaServiceAddress = StringTable.Lookup(6705) Then
                                        Exit Try
                                    End If
                                    ' Await returns control to the UI thread until the service
                                    ' replies. A reply containing the lookup text is replaced by a
                                    ' fixed message; any other reply is shown as is. IIf evaluates
                                    ' both branches before choosing.
                                    Result = Await onlineSazman.InsertBarnameh(ff.barnamehID)
                                    PersianMessageBox_Mhclass.Show(IIf(Result.ToString.Contains(StringTable.Lookup(139221)), StringTable.Lookup(175852), Result.ToString), StringTable.Lookup(175265), PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                                Catch ex As Exception
                                    PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Stop)
                                End Try
                                ' Sazman.Abort runs after the submission, whether it succeeded,
                                ' failed or was skipped.
                                Sazman.Abort()
                                busyIndicator.IsBusy = False
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Errors outside the inner Try end the handler here, so the refresh below does not
                ' happen.
                PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Stop)
                Exit Sub
            End Try
        Else
        End If

        ' Clearing Barnameh_list.t and calling BtnFilter_Click with the original sender and
        ' arguments reloads the grid. This runs whether or not the dialog saved anything.
        Barnameh_list.t = Nothing
        BtnFilter_Click(sender, e)
    End Sub
End Class
