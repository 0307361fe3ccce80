Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports MhclassLib

Partial Public Class PooyeshList
    Inherits System.Windows.Window

    ''' <summary>
    ''' A second entity context, separate from QuateZaEntities. It is used by the Barnameh_Kala grid
    ''' editing below and is replaced after each save.
    ''' </summary>
    Dim DBName As New QuateZaEntities
    ''' <summary>
    ''' ParentID used to filter Barnameh_Kala when the grid is reloaded after an edit.
    ''' </summary>
    Dim PooyeshId As Integer
    Dim timer As System.Windows.Threading.DispatcherTimer

#Region "Gridkalaselect"

    '----------------------------------Gridkalaselect----------------------------------

    Private Sub GridkalaSelect_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles GridkalaSelect.MouseDoubleClick
        ' Editing runs in three steps. First the double-clicked row's cells are copied into the
        ' Shared sendValuesKala fields. Then Barnameh_KalaAdd is shown modally. When it reports
        ' FillDataState, its sendValues are written back to the matching Barnameh_Kala row and
        ' saved.
        Try
            Dim selectedItem As Object = GridkalaSelect.SelectedItem
            ' The row ID is the text of cell 0. With no selection this throws, and the outer Catch
            ' shows the exception message.
            Dim SelectedId As String = TryCast(GridkalaSelect.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text
            Dim send As New Barnameh_KalaAdd With {.Tag = Nothing}
            Try
                ' Each field is read in its own Try, so a missing, non-TextBlock or unconvertible
                ' cell skips only that field. Because the fields are Shared, a skipped field keeps
                ' the value from the previously edited row.
                PooyeshList.sendValuesKala.KalaAsli =
                    Convert.ToString(TryCast(GridkalaSelect.SelectedCells(1).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.CodeKala =
                    Convert.ToString(TryCast(GridkalaSelect.SelectedCells(2).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.KalaFari =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(3).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.vazn =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(4).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                ' IsChecked is a nullable Boolean. When it is Nothing, .Value throws and Nahai
                ' keeps its old value.
                PooyeshList.sendValuesKala.Nahai =
                    TryCast(GridkalaSelect.SelectedCells(5).Column.GetCellContent(selectedItem), CheckBox).IsChecked.Value
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.NameBasteBandi =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(6).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.CodeBasteBandi =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(7).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.TedadBaste =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(8).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.ArzeshKala =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(9).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.Mablaghbime =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(10).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.RadifBarbari =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(11).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                ' Cell indexes follow column order, not field order: cell 12 is RadifSefaresh,
                ' cell 13 is Tozihat and cell 14 is IranCode.
                PooyeshList.sendValuesKala.RadifSefaresh =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(12).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.IranCode =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(14).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.Tozihat =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(13).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                ' CInt rounds decimal text, so "12.6" gives 13. Empty or non-numeric text throws,
                ' and the old value stays.
                PooyeshList.sendValuesKala.MeghdareTabieiLitr =
                CInt(Convert.ToString(TryCast(GridkalaSelect.SelectedCells(15).Column.GetCellContent(selectedItem), TextBlock).Text))
            Catch ex As Exception
            End Try
            Try
                ' VaznMakhsoos is copied as raw text with no conversion.
                PooyeshList.sendValuesKala.VaznMakhsoos =
                TryCast(GridkalaSelect.SelectedCells(16).Column.GetCellContent(selectedItem), TextBlock).Text
            Catch ex As Exception
            End Try
            Try
                ' Passing through Decimal normalises the text, so "0012" is stored as "12". Text
                ' that is not a number under the current culture throws, and the field is left
                ' unchanged.
                PooyeshList.sendValuesKala.ShomareHavaleKarkhane =
                CStr(Convert.ToDecimal(TryCast(GridkalaSelect.SelectedCells(17).Column.GetCellContent(selectedItem), TextBlock).Text))
            Catch ex As Exception
            End Try
            Try
                ' Same Decimal round trip as above, so leading zeros are dropped here too.
                PooyeshList.sendValuesKala.RadifSefareshKarkhane =
                CStr(Convert.ToDecimal(TryCast(GridkalaSelect.SelectedCells(18).Column.GetCellContent(selectedItem), TextBlock).Text))
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.ShomareBaskool =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(19).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.TarikhBaskool =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(20).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                ' Vazn2 is normalised through Decimal in the same way before being stored as text.
                PooyeshList.sendValuesKala.Vazn2 =
                CStr(Convert.ToDecimal(TryCast(GridkalaSelect.SelectedCells(21).Column.GetCellContent(selectedItem), TextBlock).Text))
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.namesefaresh =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(22).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.shakhssefaresh =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(23).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.ShomareFoolad =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(24).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                PooyeshList.sendValuesKala.SahebOnlineName =
                Convert.ToString(TryCast(GridkalaSelect.SelectedCells(25).Column.GetCellContent(selectedItem), TextBlock).Text)
            Catch ex As Exception
            End Try
            ' ShowDialog blocks until Barnameh_KalaAdd closes. The row is updated only when its
            ' Shared FillDataState is True afterwards.
            Dim res = send.ShowDialog()
            If Barnameh_KalaAdd.FillDataState Then
                Dim tNahai As Boolean = Barnameh_KalaAdd.sendValues.Nahai
                ' The write-back values come from Barnameh_KalaAdd.sendValues, not from
                ' sendValuesKala. RadifBari feeds the RadifBarbari column.
                Dim tRadifBarbari As String = Barnameh_KalaAdd.sendValues.RadifBari
                Dim tMeghdareTabieiLitr As String = Barnameh_KalaAdd.sendValues.MeghdareTabieiLitr
                Dim tVaznMakhsoos As String = Barnameh_KalaAdd.sendValues.VaznMakhsoos
                Dim tShomareBaskool As String = Barnameh_KalaAdd.sendValues.ShomareBaskool
                Dim tTarikhBaskool As String = Barnameh_KalaAdd.sendValues.TarikhBaskool
                Dim tVazn2 As String = Barnameh_KalaAdd.sendValues.Vazn2
                Dim tShomareFoolad As String = Barnameh_KalaAdd.sendValues.ShomareFoolad
                Dim tSahebOnlineName As String = Barnameh_KalaAdd.sendValues.SahebOnlineName
                ' Inside this block, db is the Barnameh_Kala row, not a context. The ID text is
                ' compared as a Double, so non-numeric text throws to the outer Catch. An
                ' unmatched ID leaves db Nothing: every assignment below then throws and is
                ' swallowed, and SaveChanges writes nothing.
                Dim db As Barnameh_Kala = (From row In DBName.Barnameh_Kala
                                            Where row.ID = CDbl(SelectedId)
                                            Select row).FirstOrDefault
                Try
                    ' Each column is set in its own Try, so one failed conversion leaves only that
                    ' column unchanged.
                    db.Nahai = CBool(tNahai)
                Catch ex As Exception
                End Try
                Try
                    db.RadifBarbari = CStr(tRadifBarbari)
                Catch ex As Exception
                End Try
                Try
                    db.MeghdareTabieiLitr = CStr(tMeghdareTabieiLitr)
                Catch ex As Exception
                End Try
                Try
                    db.VaznMakhsoos = CStr(tVaznMakhsoos)
                Catch ex As Exception
                End Try
                Try
                    db.ShomareBaskool = CStr(tShomareBaskool)
                Catch ex As Exception
                End Try
                Try
                    db.TarikhBaskool = CStr(tTarikhBaskool)
                Catch ex As Exception
                End Try
                Try
                    ' Vazn2 goes through CInt, so "" leaves the column unchanged and "12.6" is
                    ' stored as 13.
                    db.Vazn2 = CInt(tVazn2)
                Catch ex As Exception
                End Try
                Try
                    db.shomarefoolad = CStr(tShomareFoolad)
                Catch ex As Exception
                End Try
                Try
                    db.SahebOnlineName = CStr(tSahebOnlineName)
                Catch ex As Exception
                End Try
                ' Only changes tracked by DBName are written here. The QuateZaEntities context
                ' used by the cancel and delete handlers is not saved.
                Dim pagestate = DBName.SaveChanges
                Try
                    ' A fresh context drops the entities cached by the old one, so the grid shows
                    ' rows as they are now stored. The reload filters by PooyeshId and then Pross
                    ' runs. A failure in either is swallowed, leaving the old grid contents.
                    DBName = New QuateZaEntities
                    GridkalaSelect.ItemsSource = (From r In DBName.Barnameh_Kala
                                                    Where r.ParentID = PooyeshId).ToList
                    Pross()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ' Failures outside the per-field Try blocks surface here as a warning with the
            ' exception message. Examples are no selection, a non-numeric ID or a failed save.
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub


#End Region

#Region "Sendbime"

    ''' <summary>
    ''' Cancels the countdown started by EbtalBarnameh_Click: the timer stops, the counter panel
    ''' hides and the label is reset to "0".
    ''' </summary>
    Private Sub btnEbtalCancel_Click(sender As Object, e As RoutedEventArgs)
        MyTimer.Stop()
        counter.Visibility = Visibility.Hidden
        lblCounter.Content = "0"
    End Sub

#End Region

#Region "Textboxmanagment"

    ''' <summary>
    ''' Right-clicking a TextBox copies its text to the clipboard and colours the box green as a
    ''' visible sign of the copy. Nothing here resets the colour. The sender must be a TextBox,
    ''' since DirectCast throws for any other type.
    ''' </summary>
    Private Sub O3_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs)
        Dim TB = DirectCast(sender, TextBox)
        Clipboard.SetText(TB.Text.ToString())
        TB.Background = Brushes.Green
    End Sub

#End Region

#Region "Print"

    Private Sub PrinthavaleZob_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Each print handler takes the ID from the first selected cell, parses it as Int32 and
        ' passes it to PrintChap as text, so "007" arrives as "7". Any failure shows the same
        ' select-an-item warning, whether it is no selection, non-numeric text or an error inside
        ' PrintChap.
        Try
            Dim selectedItem As Object = datagrid.SelectedItem
            Dim SelectedId As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            PrintChap.ZobPrint(CStr(SelectedId))
        Catch ex As Exception
            Dim Butt = PersianMessageBox_Mhclass.Show("لطفا یک آیتم را انتخاب کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub

    Private Sub Printhavalefoolad_Click(sender As Object, e As RoutedEventArgs)
        ' Same flow as PrinthavaleZob_Click, printing through PrintChap.FooladPrint.
        Try
            Dim selectedItem As Object = datagrid.SelectedItem
            Dim SelectedId As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            PrintChap.FooladPrint(CStr(SelectedId))
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("لطفا یک آیتم را انتخاب کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub

    Private Sub Printhavaleanbar_Click(sender As Object, e As RoutedEventArgs)
        ' Same flow, printing through PrintChap.havaleBargiri.
        Try
            Dim selectedItem As Object = datagrid.SelectedItem
            Dim SelectedId As Integer = Convert.ToInt32(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(selectedItem), TextBlock).Text)
            PrintChap.havaleBargiri(CStr(SelectedId))
        Catch ex As Exception
            Dim Butt = PersianMessageBox_Mhclass.Show("لطفا یک آیتم را انتخاب کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try
    End Sub

#End Region

End Class
