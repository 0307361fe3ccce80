Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports PersianDateControls.Calendar
Partial Public Class PooyeshList
    ''' <summary>
    ''' Registers the selected waybill's insurance through Bime.Save. Its request data comes from
    ''' the waybill, its first goods line, that line's newest receiver, the active tariff and the
    ''' company info. A returned tracking code is saved onto the waybill.
    ''' </summary>
    Private Async Sub MenuItem_Click_20(sender As Object, e As RoutedEventArgs)
        Try
            Dim b = Me.datagrid.SelectedItem
            ' The ID is taken from the text of the selected row's first selected cell. A
            ' non-TextBlock cell gives Nothing from TryCast and throws, and non-numeric text fails
            ' the Integer conversion. Both end in the outer Catch.
            Dim id As Integer = TryCast(datagrid.SelectedCells(0).Column.GetCellContent(b), TextBlock).Text
            ' If no waybill has this ID, item is Nothing and the next line throws into the outer
            ' Catch.
            Dim item = (From p In context.Barnameh Where p.ID = id Select p).FirstOrDefault
            If (item.SabtNahai = False) Then
                Dim result = PersianMessageBox_Mhclass.Show($"این بارنامه قبلاَ ثبت شده است", "", MsgMhButton.OK, MsgMhIcon.Question)
                Exit Sub
            End If
            Dim shbr As String
            Dim sber As String
            Try
                shbr = item.ShomareBarnameh
                sber = item.SerialBarnameh
                If shbr = "40623" Then
                    Dim result = PersianMessageBox_Mhclass.Show($"بارنامه در کارتابل ورودی ثبت نشده است.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End If
            Catch ex As Exception
                PersianMessageBox_Mhclass.Show($"خطا در اطلاعات بارنامه.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub
            End Try
            Dim result1 = PersianMessageBox_Mhclass.Show("آیا مایل به ثبت بارنامه شماره " & shbr.ToString & " با شماره سریال " & sber.ToString & " میباشید؟", "", MsgMhButton.YesNo, MsgMhIcon.Question)
            ' Busy is set before the answer is checked. A No answer skips the save but still goes
            ' through the refresh and clears busy below.
            Me.busyIndicator.IsBusy = True
            If result1 = MessageBoxResult.Yes Then
                Try
                    Dim kala = (From c In context.Barnameh_Kala Where c.ParentID = item.ID).FirstOrDefault
                    ' The receiver with the highest ID under the goods line is used. If no goods
                    ' line exists, kala is Nothing and this throws into the Catch at 592.
                    Dim girande = (From c In context.Barnameh_Girande Where c.ParentID = kala.ID).OrderByDescending(Function(o) o.ID).FirstOrDefault
                    Dim tarifbime As Bime.Str_Bime = New Bime.Str_Bime
                    Try
                        ' Only the first tariff with Vaziat True is used. A missing row or a null
                        ' number shows a warning, clears busy and exits before the refresh.
                        Dim tb = (From c In context.TarifBime Where c.Vaziat = True).FirstOrDefault
                        tarifbime.ShGharardad = tb.ShomareGharardad.ToString
                    Catch ex As Exception
                        Dim result = PersianMessageBox_Mhclass.Show($"خطا در اطلاعات کد قرارداد از سمت شرکت بیمه.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                        Me.busyIndicator.IsBusy = False
                        Exit Sub
                    End Try
                    Dim comp = (From c In context.CompanyInf).FirstOrDefault
                    tarifbime.CodeDaftar = comp.SazmanCode.ToString
                    tarifbime.SerialBarnameh = item.SerialBarnameh
                    tarifbime.ShomareBarnameh = item.ShomareBarnameh
                    tarifbime.TarikhSodoor = item.TarikhSodoor
                    ' Only the first five characters of the time are kept, e.g. "14:35:20" becomes
                    ' "14:35". A shorter string throws into the Catch at 592.
                    tarifbime.Saat = item.saat.Substring(0, 5)
                    tarifbime.NoveMahmoole = kala.KalaAsli
                    tarifbime.VasileHaml = item.NameVasileKarkhane
                    tarifbime.NoveBasteBandi = kala.NameBasteBandi
                    tarifbime.CitySend = item.CitySend
                    tarifbime.CityGirandeh = girande.City
                    tarifbime.ShomarePelak = item.PelakVasile
                    tarifbime.SerialPelak = item.SerialVasile
                    tarifbime.CityPelak = item.CityPelakVasile
                    ' .Value throws when the nullable amount is empty, so a waybill missing value,
                    ' fare or premium is not sent.
                    tarifbime.ArzeshMahmoole = item.JamArzeshKala.Value
                    tarifbime.KerayeBar = item.KerayePaye.Value
                    tarifbime.HaghBimeDaryafti = item.MablaghBime.Value
                    tarifbime.NameDriver = item.NameDriver1
                    tarifbime.OperatorBarnameh = item.NameOperator
                    ' The operator set from the waybill above is always replaced. The current
                    ' username is used, or "" when it is Nothing or empty.
                    If (IsNothing(MainWindow.username) Or MainWindow.username = "") Then
                        tarifbime.OperatorBarnameh = ""
                    Else
                        tarifbime.OperatorBarnameh = MainWindow.username.ToString
                    End If
                    ' A True flag picks one cancellation code. Any other value, including an empty
                    ' flag, picks the other.
                    If (item.EbtalSystem = True) Then
                        tarifbime.CodeEbtal = "BE02"
                    Else
                        tarifbime.CodeEbtal = "BE014"
                    End If
                    tarifbime.Key = item.ID
                    tarifbime.SenderNAme = item.NameSend
                    tarifbime.SenderAddress = item.AddressSend
                    tarifbime.ReciveName = girande.Name
                    tarifbime.ReciveAddress = girande.Address

                    Try
                        ' Item2 carries the error text and Item1 the success message, and both can
                        ' be shown. Item3 is the tracking code, stored only when Item1 and Item3
                        ' are both non-empty.
                        Dim nk = Await Bime.Save(tarifbime)
                        If (nk.Item2 <> "") Then
                            Dim result = PersianMessageBox_Mhclass.Show("بیمه قابل ثبت نیست." & vbCrLf & nk.Item2, "", MsgMhButton.OK, MsgMhIcon.Warning)
                        End If
                        If (nk.Item1 <> "") Then
                            Dim result = PersianMessageBox_Mhclass.Show(nk.Item1, "", MsgMhButton.OK, MsgMhIcon.Info)
                            If (nk.Item3 <> "") Then
                                If (nk.Item3 <> "") Then
                                    item.CodeRahgiriBime = nk.Item3.ToString
                                    ' SaveChanges writes the tracking code on the tracked item. A
                                    ' failure here also lands in the Catch below.
                                    Dim rb = context.SaveChanges
                                End If
                            End If
                        End If
                    Catch ex As Exception

                        Dim result = PersianMessageBox_Mhclass.Show("خطا در ثبت اطلاعات بیمه." & vbCrLf & ex.Message, "", MsgMhButton.OK, MsgMhIcon.Warning)
                    End Try
                Catch ex As Exception
                    Dim result = PersianMessageBox_Mhclass.Show("خطا در ثبت اطلاعات بیمه.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                End Try
            End If
            ' The context is replaced after both answers and after insurance failures. This lets
            ' the refresh and later handlers read fresh data.
            context = New QuateZaEntities
            t = Nothing
            Me.search()
            Sazman.Abort()

            Me.busyIndicator.IsBusy = False
        Catch ex As Exception
            Dim result = PersianMessageBox_Mhclass.Show("خطا در انجام عملیات.", "", MsgMhButton.OK, MsgMhIcon.Warning)
        End Try
    End Sub

End Class
