' Exports the rows behind the window's grid, narrowed by the two city text boxes, to an .xls file
' in a bank-transfer layout. The click handler builds a DataTable with one row per
' Sp_MaliVazni_Result from tt, renames its columns to the export headers, asks for a target path,
' and passes the table to Address_Helper.ConvertDataTableToExcel_Shaba. The write runs in a
' continuation on the UI synchronization context. That continuation also shows the result, offers
' to open the file, and afterwards restores the loading image, the cursor and Label1.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Markup
Imports Microsoft.Win32
Imports Mhclass_LinkRepRVB.Help_1
Imports Stimulsoft.Report
Imports System.Data.Entity

Partial Public Class KholaseMaliVazni
    Inherits Window
    Implements IComponentConnector

    Private Sub BtnExportShaba_Click(sender As Object, e As RoutedEventArgs)

        ' The empty check looks at the grid's items, not at the city-filtered rows, so an export
        ' whose filter matches nothing still goes ahead and writes headers only.
        If datagrid.Items.Count = 0 Then
            MhclassLib.PersianMessageBox_Mhclass.Show("لیست خالی است.", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
            Exit Sub
        End If
        ' Columns are first created under the data-field headers so rows can be filled by name;
        ' the order of the Add calls, not the variable numbering, fixes the column order in the
        ' file.
        Dim dataset = New DataTable

        Dim column1 As New DataColumn("تاریخ سود آوری")
        Dim column4 As New DataColumn("شماره برگه بارنامه")
        Dim column7 As New DataColumn("سریال بارنامه")
        Dim column2 As New DataColumn("نام راننده")

        Dim column5 As New DataColumn("شماره همراه")
        Dim column8 As New DataColumn("کد ملی")
        Dim column11 As New DataColumn("شماره شبا")

        Dim column12 As New DataColumn("از")

        Dim column3 As New DataColumn("به")
        Dim column13 As New DataColumn("کرایه پایه")

        Dim column16 As New DataColumn("مبلغ اعتبار به تومان")
        dataset.Columns.Add(column1)
        dataset.Columns.Add(column4)
        dataset.Columns.Add(column7)
        dataset.Columns.Add(column2)

        dataset.Columns.Add(column5)
        dataset.Columns.Add(column8)
        dataset.Columns.Add(column11)

        dataset.Columns.Add(column12)

        dataset.Columns.Add(column3)
        dataset.Columns.Add(column13)
        dataset.Columns.Add(column16)
        ' Filters tt by the two city boxes for this export only; tt itself keeps every row.
        ' Contains with an empty box matches every row, and the match is case-sensitive.
        Dim filtered = tt.AsEnumerable.Where(Function(p) p.citySender.Contains(txtsh1.Text) AndAlso p.GirandeCityName.Contains(txtsh2.Text)).AsQueryable

        For Each l As Sp_MaliVazni_Result In filtered
            Dim dr As DataRow = dataset.NewRow()
            dr(("تاریخ سود آوری")) = l.tarikhsodoor
            dr(("شماره برگه بارنامه")) = l.ShomareBarname
            dr(("سریال بارنامه")) = l.SerialBarname
            ' Driver name is first name and family name joined with a single space.
            dr(("نام راننده")) = l.NameDriver1 & " " & l.FamilyDriver1
            dr(("شماره همراه")) = l.MobileDriver1
            dr(("کد ملی")) = l.codemelliDriver1
            ' If building the prefixed value throws, the cell gets an empty string instead of
            ' aborting the whole export.
            Try
                dr(("شماره شبا")) = "IR" + l.ShabaBankiDrv1

            Catch ex As Exception
                dr(("شماره شبا")) = ""
            End Try

            dr(("از")) = l.citySender
            dr(("به")) = l.GirandeCityName
            dr(("کرایه پایه")) = l.KerayePaye


            ' When KolKerayeBaKomision is True the credit is commission plus total fare, and the
            ' middle Decimal.Parse(0) adds nothing, so 50000 and 1200000 give 1250000. False or an
            ' unset value falls through to kolkeraye alone.
            If l.KolKerayeBaKomision = True Then
                dr(("مبلغ اعتبار به تومان")) = Decimal.Add(Decimal.Add(Decimal.Parse(l.MeghdarKomisiomKham.Value), Decimal.Parse(0)), Decimal.Parse(l.kolkeraye.Value))
            Else

                dr(("مبلغ اعتبار به تومان")) = l.kolkeraye
            End If
            dataset.Rows.Add(dr)

        Next
        ' After filling, each column is renamed from its field header to the header the export
        ' expects; only ColumnName changes, so the values already in the rows stay under the same
        ' column.
        For Each column As Object In dataset.Columns
            Select Case column.ToString
                Case "تاریخ سود آوری"
                    dataset.Columns("تاریخ سود آوری").ColumnName = "اسم صاحب حساب".ToString
                Case "شماره برگه بارنامه"
                    dataset.Columns("شماره برگه بارنامه").ColumnName = "نام بانک".ToString
                Case "سریال بارنامه"
                    dataset.Columns("سریال بارنامه").ColumnName = "نام شعبه".ToString

                Case "کد ملی"
                    dataset.Columns("کد ملی").ColumnName = "کد شعبه".ToString

                Case "شماره شبا"
                    dataset.Columns("شماره شبا").ColumnName = "".ToString

                Case "از"
                    dataset.Columns("از").ColumnName = " کیف پول مجازی".ToString

                Case "به"
                    dataset.Columns("به").ColumnName = "".ToString

                Case "کرایه پایه"
                    dataset.Columns("کرایه پایه").ColumnName = "".ToString

                Case "مبلغ اعتبار به تومان"
                    dataset.Columns("مبلغ اعتبار به تومان").ColumnName = "مقدار بر حسب تومان".ToString

                Case "نام راننده"
                    dataset.Columns("نام راننده").ColumnName = "کد شخص".ToString
                Case "شماره همراه"
                    dataset.Columns("شماره همراه").ColumnName = "شماره تماس".ToString

            End Select
        Next

        Dim dialog As New SaveFileDialog()


        dialog.DefaultExt = ".xls"
        dialog.Filter = "(excel doc)|*.xls"
        dialog.Title = "راهنمای پیشنمایش فایل"

        ' ShowDialog returns a nullable Boolean; cancelling or closing the dialog skips the export
        ' entirely.
        If dialog.ShowDialog Then

            Try
                Dim fileName As String = dialog.FileName
                Try
                    If dataset Is Nothing OrElse dataset.Columns.Count = 0 Then
                        Throw New Exception("هیچ داده ای در جدول موجود نیست." & vbCrLf & " پیش نمایش این فرم با امکان خطا مواجه است")

                    End If
                    Dim resultText As String = ""
                    ' The loading image and wait cursor are set before scheduling so they are in
                    ' place while the continuation runs; only the continuation's Finally undoes
                    ' them.
                    IMGlOADING.Visibility = Visibility.Visible
                    Mouse.OverrideCursor = Cursors.Wait

                    ' The first task has an empty body and the real work sits in the continuation.
                    ' FromCurrentSynchronizationContext runs that continuation on the UI thread,
                    ' so it can touch controls and show message boxes after this handler has
                    ' returned.
                    Task.Factory.StartNew(
                        Sub()
                        End Sub).ContinueWith(
                        Sub(antecedent As Task)
                            ' Any exception from the conversion or the message box is swallowed
                            ' here, so the user sees no error; the Finally cleanup still runs
                            ' either way.
                            Try
                                resultText = Address_Helper.Address_Helper.ConvertDataTableToExcel_Shaba(dataset, fileName, "")
                                Dim mresult As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show(resultText & vbCrLf & "آیا مایل به دیدن فایل ایجاد شده هستید؟", "درست", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.YesNo, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Question)

                                If mresult = MessageBoxResult.OK OrElse mresult = MessageBoxResult.Yes Then
                                    Try
                                        ' Opens the saved file with its associated program; a
                                        ' failure to launch is ignored.
                                        Process.Start(fileName)

                                    Catch ex As Exception

                                    End Try
                                End If

                            Catch ex As Exception

                            Finally
                                Label1.Content = "0"
                                Mouse.OverrideCursor = Cursors.Arrow
                                IMGlOADING.Visibility = Visibility.Collapsed
                            End Try
                        End Sub, TaskScheduler.FromCurrentSynchronizationContext())
                Catch ex As Exception
                    ' This catch only sees exceptions raised before the task is scheduled, because
                    ' errors inside the continuation never propagate back to this handler.
                    MhclassLib.PersianMessageBox_Mhclass.Show("خطا در ایجاد پیش نمایش " + ex.Message, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
                    Exit Sub
                End Try
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
