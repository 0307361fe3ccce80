' Handles the goods grid's update button on Barnameh_form. The selected row of Gridkala is copied
' into sendValuesKala and a modal Barnameh_KalaAdd dialog is opened. If the dialog reports filled
' data, the edited values are written back into that row's DataRowView and the form is refreshed.
' Data goes from the grid cells to sendValuesKala, then from the shared
' Barnameh_KalaAdd.sendValues into the DataRow, and finally to dt_Barnameh's default view. The
' steps must run in this order: reset, read the cells, show the dialog, write the columns, rebind
' the grid, then run txtKerayePaye_LostFocus, JamKala and GirandeNahai.
Imports System.Windows
Imports System.Windows.Controls
Imports MhclassLib

Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>
    ''' The sender and event args given to this handler are passed on later, when
    ''' txtKerayePaye_LostFocus is called directly at the end. Failures are handled at two levels.
    ''' Each cell read and each column write has its own Try. Anything outside those blocks falls
    ''' into the outer Catch.
    ''' </summary>
    Private Sub btnUpdateKala_Click(sender As Object, e As RoutedEventArgs)
        '=====================
        sendValuesKala.IDKALA = 0
        sendValuesKala.KalaAsli = ""
        sendValuesKala.CodeKala = ""
        sendValuesKala.KalaFari = ""
        sendValuesKala.vazn = ""
        sendValuesKala.Nahai = False
        sendValuesKala.NameBasteBandi = ""
        sendValuesKala.CodeBasteBandi = ""
        sendValuesKala.TedadBaste = ""
        sendValuesKala.ArzeshKala = ""
        sendValuesKala.Mablaghbime = ""
        sendValuesKala.RadifBarbari = ""
        sendValuesKala.RadifSefareshKarkhane = ""
        sendValuesKala.IranCode = ""
        sendValuesKala.Tozihat = ""
        sendValuesKala.ShomareHavaleKarkhane = ""
        sendValuesKala.RadifSefaresh = ""
        sendValuesKala.MeghdareTabieiLitr = ""
        sendValuesKala.VaznMakhsoos = ""
        sendValuesKala.ShomareBaskool = ""
        sendValuesKala.TarikhBaskool = ""
        sendValuesKala.Vazn2 = ""
        sendValuesKala.namesefaresh = ""
        sendValuesKala.shakhssefaresh = ""
        sendValuesKala.ShomareFoolad = ""
        sendValuesKala.SahebOnlineName = ""
        sendValuesKala.ShomareDastoorPooyesh = ""
        sendValuesKala.ShomareHavalePooyesh = ""
        sendValuesKala.ContainerCount = 0
        sendValuesKala.GrossWeight = ""
        sendValuesKala.ContainerType = ""
        sendValuesKala.ContainerID = ""
        sendValuesKala.ContainerNumber = ""
        sendValuesKala.hscode = ""
        '=====================
        Try
            ' The dialog is created up front, but ShowDialog is not called until every field of
            ' sendValuesKala has been filled from the grid. Tag is set to the string "2" on this
            ' instance before it is shown.
            Dim DialogKalaAdd As Barnameh_KalaAdd = New Barnameh_KalaAdd()

            DialogKalaAdd.Tag = "2"
            ' SelectedItem is the row object. Each cell below is fetched by taking the column at a
            ' position in SelectedCells and asking it for its content in that row. With nothing
            ' selected, SelectedCells is empty and every indexed read throws and is swallowed, so
            ' the dialog opens with the reset defaults.
            Dim selected = Gridkala.SelectedItem
            ' Each read has its own Try so one bad cell does not stop the rest. A position past
            ' the end of SelectedCells, content that is not a TextBlock (TryCast gives Nothing and
            ' .Text throws), or a cell with no generated content each leave that field at its
            ' reset value. Position 0 is never read; the first position used is 1.
            Try
                Dim col = Gridkala.SelectedCells(1).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.KalaAsli = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(2).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.CodeKala = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(3).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.KalaFari = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(4).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.vazn = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(5).Column
                ' Position 5 is the only one read as a CheckBox instead of a TextBlock. If
                ' IsChecked is Nothing, the indeterminate state, .Value throws and Nahai stays
                ' False.
                Dim colValue = TryCast(col.GetCellContent(selected), CheckBox)
                sendValuesKala.Nahai = colValue.IsChecked.Value
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(6).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.NameBasteBandi = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(7).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.CodeBasteBandi = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(8).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.TedadBaste = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(9).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ArzeshKala = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(10).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.Mablaghbime = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(11).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.RadifBarbari = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            ' Positions are not read in ascending order. Position 18 feeds RadifSefaresh, 14 feeds
            ' IranCode, 13 Tozihat, 17 ShomareHavaleKarkhane and 12 RadifSefareshKarkhane. If grid
            ' columns are added or reordered, every position here must be updated to match. Read
            ' failures are swallowed, so a mismatch gives no error.
            Try
                Dim col = Gridkala.SelectedCells(18).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.RadifSefaresh = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(14).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.IranCode = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(13).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.Tozihat = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(15).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.MeghdareTabieiLitr = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(16).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.VaznMakhsoos = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(17).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ShomareHavaleKarkhane = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(12).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.RadifSefareshKarkhane = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(19).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ShomareBaskool = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(20).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.TarikhBaskool = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(21).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                ' Vazn2 is parsed with Convert.ToDecimal instead of being taken as text. Text that
                ' does not parse as a number in the current culture, an empty cell for example,
                ' throws and leaves Vazn2 at its reset value.
                sendValuesKala.Vazn2 = Convert.ToDecimal(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(22).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.namesefaresh = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(23).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.shakhssefaresh = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(24).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ShomareFoolad = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(25).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.SahebOnlineName = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(26).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ShomareDastoorPooyesh = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(27).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ShomareHavalePooyesh = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            Try
                Dim col = Gridkala.SelectedCells(30).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                ' Convert.ToInt32 needs whole-number text. "3" gives 3, while "3.5" or an empty
                ' cell throws and ContainerCount stays 0.
                sendValuesKala.ContainerCount = Convert.ToInt32(colValue.Text)
            Catch ex As Exception
            End Try


            Try
                Dim col = Gridkala.SelectedCells(31).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.GrossWeight = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try

            Try
                Dim col = Gridkala.SelectedCells(32).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ContainerType = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try

            Try
                Dim col = Gridkala.SelectedCells(33).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ContainerID = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try

            ' Positions 28 and 29 (ContainerNumber and hscode) are read after positions 30 to 33.
            ' Each block is independent, so the order among them does not change the result.
            Try
                Dim col = Gridkala.SelectedCells(28).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.ContainerNumber = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try

            Try
                Dim col = Gridkala.SelectedCells(29).Column
                Dim colValue = TryCast(col.GetCellContent(selected), TextBlock)
                sendValuesKala.hscode = Convert.ToString(colValue.Text)
            Catch ex As Exception
            End Try
            '======================================================================================================
            Dim result = DialogKalaAdd.ShowDialog()
            ' FillDataState is read from the Barnameh_KalaAdd type, not from the DialogKalaAdd
            ' instance, so its value is whatever was last stored in that shared member. When it is
            ' False, nothing is written, the grid is not rebound and no recalculation runs.
            If Barnameh_KalaAdd.FillDataState Then

                '===============================================
                Dim KalaAsli = Barnameh_KalaAdd.sendValues.KalaAsli
                ' Every value from here on comes from the shared Barnameh_KalaAdd.sendValues, not
                ' from sendValuesKala. Edits made in the dialog reach the row only if they were
                ' stored in sendValues.
                Dim CodeKala = Barnameh_KalaAdd.sendValues.CodeKala
                Dim KalaFari = Barnameh_KalaAdd.sendValues.KalaFari
                Dim vazn = Barnameh_KalaAdd.sendValues.vazn
                Dim nahai = Barnameh_KalaAdd.sendValues.Nahai
                ' Some member names differ between the two structures. sendValues.bastebandi feeds
                ' NameBasteBandi here, and Arzesh and RadifBari are covered by the note below.
                Dim NameBasteBandi = Barnameh_KalaAdd.sendValues.bastebandi
                Dim CodeBasteBandi = Barnameh_KalaAdd.sendValues.CodeBasteBandi
                Dim TedadBaste = Barnameh_KalaAdd.sendValues.TedadBaste
                ' Arzesh and RadifBari map to the ArzeshKala and radifBarbari columns below.
                Dim ArzeshKala = Barnameh_KalaAdd.sendValues.Arzesh
                Dim Mablaghbime = Barnameh_KalaAdd.sendValues.Mablaghbime
                Dim RadifBarbari = Barnameh_KalaAdd.sendValues.RadifBari
                Dim RadifSefaresh = Barnameh_KalaAdd.sendValues.RadifSefaresh
                Dim IranCode = Barnameh_KalaAdd.sendValues.IranCode
                Dim Tozihat = Barnameh_KalaAdd.sendValues.Tozihat
                Dim MeghdareTabieiLitr = Barnameh_KalaAdd.sendValues.MeghdareTabieiLitr
                ' VaznMakhsoos is declared without a value. It is filled inside a swallowing Try
                ' further down, just before its column is written.
                Dim VaznMakhsoos As String
                Dim ShomareHavaleKarkhane = Barnameh_KalaAdd.sendValues.ShomareHavaleKarkhane
                ' RadifSefaresh2 is written to the RadifSefareshKarkhane column. That is the same
                ' column that grid position 12 fed into sendValuesKala.RadifSefareshKarkhane.
                Dim RadifSefaresh2 = Barnameh_KalaAdd.sendValues.RadifSefaresh2
                Dim ShomareBaskool = Barnameh_KalaAdd.sendValues.ShomareBaskool
                Dim TarikhBaskool = Barnameh_KalaAdd.sendValues.TarikhBaskool
                Dim Vazn2 = Barnameh_KalaAdd.sendValues.Vazn2
                Dim namesefaresh = Barnameh_KalaAdd.sendValues.namesefaresh
                Dim shakhssefaresh = Barnameh_KalaAdd.sendValues.shakhssefaresh
                Dim ShomareFoolad = Barnameh_KalaAdd.sendValues.ShomareFoolad
                Dim SahebOnlineName = Barnameh_KalaAdd.sendValues.SahebOnlineName
                Dim ShomareDastoorPooyesh = Barnameh_KalaAdd.sendValues.ShomareDastoorPooyesh
                Dim ShomareHavalePooyesh = Barnameh_KalaAdd.sendValues.ShomareHavalePooyesh
                ' This conversion is outside any inner Try. If the dialog's ContainerCount cannot
                ' be converted to an Integer, the outer Catch shows its generic message and no
                ' column of the row has been written yet.
                Dim ContainerCount = Convert.ToInt32(Barnameh_KalaAdd.sendValues.ContainerCount)
                Dim GrossWeight = Barnameh_KalaAdd.sendValues.GrossWeight
                Dim ContainerType = Barnameh_KalaAdd.sendValues.ContainerType
                Dim ContainerID = Barnameh_KalaAdd.sendValues.ContainerID
                Dim ContainerNumber = Barnameh_KalaAdd.sendValues.ContainerNumber
                Dim hscode = Barnameh_KalaAdd.sendValues.hscode
                '==============================================================================================================
                Dim selectedItm As DataRowView = Gridkala.SelectedItem
                ' Writes go one column at a time and stop at the first failure with Exit Sub.
                ' Columns already written keep their new values, and the reload and recalculation
                ' at the end are skipped. The column names must match the DataTable exactly as
                ' spelled here, for example ArzeshKala and ShakhsemoezanSefaresh. An unknown name
                ' throws and ends the update at that column.
                Try
                    ' If no row is selected, selectedItm is Nothing and this first write throws a
                    ' NullReferenceException. The KalaAsli error box is then shown and the method
                    ' ends before any column changes.
                    selectedItm.Row("KalaAsli") = CStr(KalaAsli)
                Catch ex As Exception
                    ' Each Catch shows a Persian error box, with an OK button, naming the field
                    ' being written and then leaves the method. The exception's own details are
                    ' not shown.
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویا نام کالای اصلی", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("CodeKala") = CStr(CodeKala)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات کد کالای اصلی", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("KalaFari") = CStr(KalaFari)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات کالای فرعی", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' Thousands separators are removed before storing, so "1,250" is written as
                    ' "1250". The same stripping is applied to TedadBaste, ArzeshKala, Mablaghbime
                    ' and Vazn2, but not to GrossWeight. If the value is Nothing, Replace throws
                    ' and the update stops at this column.
                    selectedItm.Row("Vazn") = CStr(vazn.Replace(",", "").ToString)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات وزن هر فلس کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' Nahaei receives the Boolean from the dialog as is. Most other columns
                    ' receive strings, and ContainerCount receives an Integer. The DataRow
                    ' converts each value to its column's type, and a value it cannot convert
                    ' throws into the matching Catch.
                    selectedItm.Row("Nahaei") = nahai
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات گزینه نهایی / غیر نهایی", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("NameBasteBandi") = CStr(NameBasteBandi)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات نوع بسته بندی کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("CodeBasteBandi") = CStr(CodeBasteBandi)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات کد بسته بندی کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("TedadBaste") = CStr(TedadBaste.Replace(",", "").ToString)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات تعداد بسته های کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("ArzeshKala") = CStr(ArzeshKala.Replace(",", "").ToString)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات ارزش کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("Mablaghbime") = CStr(Mablaghbime.Replace(",", "").ToString)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات مبلغ بیمه کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' The column is spelled radifBarbari here, and irancode below. DataTable
                    ' column lookup ignores case unless two columns differ only by case, so these
                    ' resolve as written.
                    selectedItm.Row("radifBarbari") = CStr(RadifBarbari)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات ردیف بازگشت کارت بازرگانی", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("RadifSefaresh") = CStr(RadifSefaresh)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات ردیف بازگشت سفارش", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("irancode") = CStr(IranCode)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شناسه ایران کد کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("Tozihat") = CStr(Tozihat)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات توضیحات", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("MeghdareTabieiLitr") = CStr(MeghdareTabieiLitr)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات حجم مخصوص کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' If reading VaznMakhsoos from sendValues fails, the error is swallowed and
                    ' VaznMakhsoos keeps its unassigned value. The following write still runs, and
                    ' only that write's failure stops the update.
                    VaznMakhsoos = Convert.ToString(Barnameh_KalaAdd.sendValues.VaznMakhsoos)
                Catch ex As Exception
                End Try
                Try
                    selectedItm.Row("VaznMakhsoos") = VaznMakhsoos
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات وزن مخصوص کالا", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("ShomareHavaleKarkhane") = CStr(ShomareHavaleKarkhane)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شماره حوالۀ کارخانه", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("RadifSefareshKarkhane") = CStr(RadifSefaresh2)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات ردیف سفارش کارخانه", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("ShomareBaskool") = CStr(ShomareBaskool)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شماره باسکول", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("TarikhBaskool") = CStr(TarikhBaskool)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات تاریخ باسکول", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' Vazn2 from the dialog goes through the same comma stripping as Vazn, for
                    ' example "2,400" becomes "2400". The grid read above parsed it as a decimal,
                    ' but the value written here is text.
                    selectedItm.Row("Vazn2") = CStr(Vazn2.Replace(",", "").ToString)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات وزن خالص", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("NameSefaresh") = CStr(namesefaresh)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات نام سفارش دهنده", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("ShakhsemoezanSefaresh") = CStr(shakhssefaresh)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات نام شخص سفارش دهنده", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("ShomareFoolad") = CStr(ShomareFoolad)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شماره فولاد", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("SahebOnlineName") = CStr(SahebOnlineName)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات نام فرزند", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("ShomareDastoorPooyesh") = CStr(ShomareDastoorPooyesh)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شماره دستور پویش", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("ShomareHavalePooyesh") = CStr(ShomareHavalePooyesh)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شماره حوالۀ پویش", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' ContainerCount was already converted to an Integer before the writes began.
                    ' At this step, only the DataRow's conversion to the column type can fail.
                    selectedItm.Row("ContainerCount") = ContainerCount
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات تعداد کانتینر", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try

                Try
                    ' GrossWeight is written as given, with no comma stripping. "1,200" is stored
                    ' as "1,200", unlike the weight and value columns above.
                    selectedItm.Row("GrossWeight") = CStr(GrossWeight)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات وزن خالص", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try

                Try
                    selectedItm.Row("ContainerType") = CStr(ContainerType)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات نوع کانتینر", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try

                Try
                    selectedItm.Row("ContainerID") = CStr(ContainerID)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شناسه کانتنیر", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try


                Try
                    selectedItm.Row("ContainerNumber") = CStr(ContainerNumber)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات شماره کانتینر", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    selectedItm.Row("hscode") = CStr(hscode)
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("اشکال در بروزرسانی محتویات کد اچ اس", "عملیات به دلیل اشکال بعدی متوقف شد.", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                '========================================================================================================================
                Dim v1 As DataView = dt_Barnameh.DefaultView
                ' Reassigning ItemsSource to dt_Barnameh's DefaultView makes the grid rebind to
                ' that view, so it shows the current table contents after the writes.
                Gridkala.ItemsSource = v1

                ' The LostFocus handler is called directly with this button's sender and event
                ' args. JamKala and GirandeNahai then run in that order. All three come after the
                ' writes, so they run against the updated table. They are skipped whenever a write
                ' fails or FillDataState is False.
                txtKerayePaye_LostFocus(sender, e)
                JamKala()
                GirandeNahai()

            End If

        Catch ex As Exception
            ' This Catch covers failures outside the per-field blocks, such as creating or showing
            ' the dialog, reading sendValues, converting ContainerCount, rebinding, or the three
            ' calls at the end. It shows a generic error with no detail. Any columns already
            ' written before the failure keep their new values.
            PersianMessageBox_Mhclass.Show("اشکال در شروع عملیات بروزرسانی اطلاعات", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub


End Class
