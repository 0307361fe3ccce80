' Three button handlers act on the grid's selected row, and each follows the same path. It reads
' the tracking code from the cell at column index 5, rejects the placeholder value or any read
' failure, and asks for Yes/No confirmation. It then awaits a SazmanHavale call whose result holds
' a payload in Item1 and error text in Item2. A non-empty Item2 is shown and followed by
' SazmanHavale.Abort(). On success a handler either updates the matching El_Havale record through
' db and refreshes the list with Barnameh_list_Loaded and search, or only displays what was
' returned.
Imports System.Windows
Imports System.Windows.Controls
Imports MhclassLib
Imports msgbuttons = MhclassLib.PersianMessageBox_Mhclass.MsgMhButton
Imports msgicon = MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon

Partial Public Class Havale_list

#Region "ابطال حواله"
    Private Async Sub barnameh_ebtal_btn_Copy_Click(sender As Object, e As RoutedEventArgs)
        Dim kodRahgiriHavale As String
        Dim ID As Integer
        Try
            Dim x = datagrid.SelectedItem
            ' Any failure here lands in the Catch below and aborts with the same error message.
            ' That covers no selected row, fewer than six selected cells, or a cell whose content
            ' is not a TextBlock, where TryCast yields Nothing and .Text throws.
            kodRahgiriHavale = TryCast(datagrid.SelectedCells(5).Column.GetCellContent(x), TextBlock).Text
            ' The row ID from column 0 is read in the same Try, so a non-numeric value makes CInt
            ' throw and is also reported as an invalid tracking code. It is kept to locate the
            ' database record after the remote call succeeds.
            ID = CInt(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(x), TextBlock).Text)
            ' Rows holding this placeholder text have no tracking code to send, so the operation
            ' is refused before any confirmation is asked.
            If kodRahgiriHavale = "بدون شماره" Then
                PersianMessageBox_Mhclass.Show("حواله بدون کدرهگیری را نمیتوان باطل کرد", "", msgbuttons.OK, msgicon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("کدرهگیری حواله معتبر نیست!!!", "", msgbuttons.OK, msgicon.Error)
            Exit Sub
        End Try
        Dim msg = PersianMessageBox_Mhclass.Show("شما قصد ابطال حواله با کد رهگیری " & kodRahgiriHavale.ToString & " را دارید" & vbCrLf & "آیا قصد ادامه عملیات ابطال را دارید؟", "", msgbuttons.YesNo, msgicon.Question)
        If msg = Windows.MessageBoxResult.Yes Then
            ' The busy indicator covers only the awaited remote call and is cleared before any
            ' message box appears.
            busyIndicator.IsBusy = True
            Dim Natije = Await QuateZa.SazmanHavale.EbtalHavale(kodRahgiriHavale)
            busyIndicator.IsBusy = False
            ' A non-empty Item2 takes precedence over Item1: the error is shown, Abort is called
            ' on SazmanHavale, and the local record is left untouched.
            If Natije.Item2 <> "" Then

                PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natije.Item2, "", msgbuttons.OK, msgicon.Error)

                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End If
            ' If both Item1 and Item2 are empty, the handler ends silently and nothing is saved.
            If Natije.Item1 <> "" Then

                ' The record is found by the column-0 ID rather than by tracking code, and only
                ' EbtalSazman is changed before saving.
                Dim _El_Havale = db.El_Havale.Where(Function(x) x.ID = ID).Select(Function(x) x).FirstOrDefault
                _El_Havale.EbtalSazman = True
                db.SaveChanges()

                PersianMessageBox_Mhclass.Show(Natije.Item1.ToString, "", msgbuttons.OK, msgicon.Information)
                ' Reloading and re-running search makes the grid reflect the flag that was just
                ' saved.
                Barnameh_list_Loaded(sender, e)
                search()
            End If

        End If
    End Sub
#End Region
#Region "دریافت اطلاعات بیجک"
    Private Async Sub barnameh_bijak_btn_Copy_Click(sender As Object, e As RoutedEventArgs)
        Dim kodRahgiriHavale As String
        Try
            Dim x = datagrid.SelectedItem
            kodRahgiriHavale = TryCast(datagrid.SelectedCells(5).Column.GetCellContent(x), TextBlock).Text
            If kodRahgiriHavale = "بدون شماره" Then
                PersianMessageBox_Mhclass.Show("حواله بدون کدرهگیری را نمیتوان از آن اطلاعات بیجک را دریافت کرد", "", msgbuttons.OK, msgicon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("کدرهگیری حواله معتبر نیست!!!", "", msgbuttons.OK, msgicon.Error)
            Exit Sub
        End Try
        Dim msg = PersianMessageBox_Mhclass.Show("شما قصد دریافت اطلاعات بیجک حواله با کد رهگیری " & kodRahgiriHavale.ToString & " را دارید" & vbCrLf & "آیا قصد ادامه عملیات را دارید؟", "", msgbuttons.YesNo, msgicon.Question)
        If msg = Windows.MessageBoxResult.Yes Then
            busyIndicator.IsBusy = True
            Dim Natije = Await QuateZa.SazmanHavale.HavaleBijak(kodRahgiriHavale)
            busyIndicator.IsBusy = False
            If Natije.Item2 <> "" Then

                PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natije.Item2, "", msgbuttons.OK, msgicon.Error)

                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End If
            ' Only a non-empty CodeBijak counts as a usable result; otherwise nothing is
            ' displayed.
            If Natije.Item1.CodeBijak <> "" Then

                Dim v As String
                v = ""
                ' The fields are joined in a fixed order, each on its own labelled line, so the
                ' message box shows one line per field.
                v = v & "کد بیجک : " & Natije.Item1.CodeBijak & vbCrLf &
                    "نوع بیجک : " & Natije.Item1.BijakType & vbCrLf &
                    "کد سند : " & Natije.Item1.CodeSanad & vbCrLf &
                    "تاریخ سند : " & Natije.Item1.TarikhSanad & vbCrLf &
                     "کد واحد شمارش : " & Natije.Item1.CodeVahedeShomaresh & vbCrLf &
                    "واحد شمارش : " & Natije.Item1.VahedeShomaresh & vbCrLf &
                    "شرح کالا : " & Natije.Item1.SharheKala & vbCrLf &
                    "کد کالا : " & Natije.Item1.CodeKala & vbCrLf &
                     "تعداد : " & Natije.Item1.Tedad & vbCrLf &
                    "وزن خالص : " & Natije.Item1.VazneKhales & vbCrLf &
                    "وزن ناخالص : " & Natije.Item1.VazneNaKhales & vbCrLf &
                    "وزن مخصوص : " & Natije.Item1.VazneMakhsoos & vbCrLf &
                     "مقدار طبیعی لیتر : " & Natije.Item1.MeghdareTabieiLitr & vbCrLf &
                    "شماره کانتینر : " & Natije.Item1.ShomareKantinar & vbCrLf &
                    "اندازه کانتینر : " & Natije.Item1.AndazeKantiner & vbCrLf
                PersianMessageBox_Mhclass.Show(v, "اطلاعات بیجک", msgbuttons.OK, msgicon.Information)
            End If

        End If
        ' This runs whether the user confirmed or declined, but not after the error path, which
        ' exits earlier.
        MyBase.UpdateLayout()
    End Sub
#End Region
#Region "دریافت وضعیت جاری حواله"
    Private Async Sub barnameh_vaziyat_btn_Copy_Click(sender As Object, e As RoutedEventArgs)
        Dim kodRahgiriHavale As String
        Try
            Dim x = datagrid.SelectedItem
            kodRahgiriHavale = TryCast(datagrid.SelectedCells(5).Column.GetCellContent(x), TextBlock).Text
            If kodRahgiriHavale = "بدون شماره" Then
                PersianMessageBox_Mhclass.Show("حواله بدون کدرهگیری را نمیتوان وضعیت جاری آن را دریافت کرد", "", msgbuttons.OK, msgicon.Error)
                Exit Sub
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("کدرهگیری حواله معتبر نیست!!!", "", msgbuttons.OK, msgicon.Error)
            Exit Sub
        End Try
        Dim msg = PersianMessageBox_Mhclass.Show("شما قصد دریافت وضعیت جاری حواله با کد رهگیری " & kodRahgiriHavale.ToString & " را دارید" & vbCrLf & "آیا قصد ادامه عملیات را دارید؟", "", msgbuttons.YesNo, msgicon.Question)
        If msg = Windows.MessageBoxResult.Yes Then
            busyIndicator.IsBusy = True
            Dim Natije = Await QuateZa.SazmanHavale.HavaleCurrentState(kodRahgiriHavale)
            busyIndicator.IsBusy = False
            Dim v As String
            v = ""
            If Natije.Item2 <> "" Then

                PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & Natije.Item2, "", msgbuttons.OK, msgicon.Error)

                SazmanHavale.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            Else

                ' The state is shown to the user before the local copy is updated, so the display
                ' does not depend on the save succeeding.
                PersianMessageBox_Mhclass.Show(Natije.Item1.ToString, "وضعیت جاری حواله", msgbuttons.OK, msgicon.Information)

                'Hamgam shodan vaziyat jadid
                Try
                    ' The record is matched on the trimmed tracking code. Any failure here,
                    ' including no matching record or a failed save, is swallowed so the refresh
                    ' below still runs.
                    Dim El_Havale = db.El_Havale.Select(Function(x) x).Where(Function(X) X.FieldCodeRahgiriHavale = Trim(kodRahgiriHavale)).FirstOrDefault
                    El_Havale.FieldVaziatJari = Natije.Item1.ToString
                    db.SaveChanges()

                Catch ex As Exception

                End Try

            End If
            ' This is reached only after a successful call; the list is reloaded so the new
            ' FieldVaziatJari value appears.
            Barnameh_list_Loaded(sender, e)
            search()
            MyBase.UpdateLayout()
        End If

    End Sub
#End Region
End Class
