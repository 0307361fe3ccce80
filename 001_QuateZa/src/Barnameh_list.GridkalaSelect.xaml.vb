' Lets the user edit a Barnameh_Kala row by double-clicking it in GridkalaSelect. The handler
' copies the row's cell texts into sendValuesKala and opens a Barnameh_KalaAdd dialog modally.
' When that dialog's shared FillDataState is set, it writes the dialog's shared sendValues back
' onto the matching entity through db and saves. It then replaces db with a fresh QuateZaEntities,
' reloads the grid for _parentID and runs the filter handler again. Two small handlers stop a
' countdown timer and copy a TextBox's text to the clipboard.
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading

Partial Public Class Barnameh_list
    Inherits System.Windows.Window

    ''' <summary>
    ''' Used only when reloading the grid after a save: the query keeps rows whose ParentID equals
    ''' this value widened to Long, so at its default of 0 only rows with ParentID 0 are shown.
    ''' </summary>
    Dim _parentID As Integer

    ''' <summary>
    ''' Cells are read by their position in SelectedCells, so the grid's column order must match
    ''' these indices (0 = record ID, 1 to 30 = the fields below). Any error outside the per-field
    ''' Try blocks, such as no selection or a missing first cell, falls to the outer Catch and is
    ''' shown as a message.
    ''' </summary>
    Private Sub GridkalaSelect_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles GridkalaSelect.MouseDoubleClick
        Try
            Dim Gridkala_ As Object = GridkalaSelect.SelectedItem

            ' The first selected cell's text is kept as the record ID for the later database
            ' lookup. If that cell is not a TextBlock, TryCast yields Nothing and reading Text
            ' throws, which aborts the whole handler.
            Dim Gridkala = TryCast(GridkalaSelect.SelectedCells(0).Column.GetCellContent(Gridkala_), TextBlock).Text


            Dim B4 As New Barnameh_KalaAdd
            B4.Tag = "ADD_PLACES"


            ' Each field has its own empty Try so one missing cell or failed conversion does not
            ' stop the rest. A failed field keeps whatever sendValuesKala already held, possibly a
            ' value from an earlier row.
            Try
                sendValuesKala.KalaAsli = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(1).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.CodeKala = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(2).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.KalaFari = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(3).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.vazn = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(4).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                ' IsChecked.Value throws when the checkbox is indeterminate (IsChecked is
                ' Nothing), so Nahai is left unchanged in that case.
                sendValuesKala.Nahai = TryCast(GridkalaSelect.SelectedCells(5).Column.GetCellContent(Gridkala_), CheckBox).IsChecked.Value
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.NameBasteBandi = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(6).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.CodeBasteBandi = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(7).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.TedadBaste = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(8).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.hscode = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(26).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try

            Try
                ' Convert.ToInt32 needs whole-number text: "12" gives 12, while "" or "12.5"
                ' throws and leaves ContainerCount as it was.
                sendValuesKala.ContainerCount = Convert.ToInt32(TryCast(GridkalaSelect.SelectedCells(27).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.GrossWeight = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(28).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.ContainerType = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(29).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.ContainerID = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(30).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try


            Try
                sendValuesKala.ArzeshKala = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(9).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.Mablaghbime = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(10).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.RadifBarbari = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(11).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.RadifSefaresh = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(12).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.IranCode = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(14).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.Tozihat = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(13).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                ' CInt rounds numeric text, for example "3.7" becomes 4, and non-numeric text
                ' throws.
                sendValuesKala.MeghdareTabieiLitr = CInt(Convert.ToString(TryCast(GridkalaSelect.SelectedCells(15).Column.GetCellContent(Gridkala_), TextBlock).Text))
            Catch ex As Exception
            End Try

            Try
                sendValuesKala.VaznMakhsoos = TryCast(GridkalaSelect.SelectedCells(16).Column.GetCellContent(Gridkala_), TextBlock).Text
            Catch ex As Exception
            End Try

            Try
                ' The round trip through Decimal normalizes the text, for example "0012.50"
                ' becomes "12.50", and rejects non-numeric text; parsing follows the current
                ' culture.
                sendValuesKala.ShomareHavaleKarkhane = CStr(Convert.ToDecimal(TryCast(GridkalaSelect.SelectedCells(17).Column.GetCellContent(Gridkala_), TextBlock).Text))
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.RadifSefareshKarkhane = CStr(Convert.ToDecimal(TryCast(GridkalaSelect.SelectedCells(18).Column.GetCellContent(Gridkala_), TextBlock).Text))
            Catch ex As Exception
            End Try

            Try
                sendValuesKala.ShomareBaskool = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(19).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try

            Try
                sendValuesKala.TarikhBaskool = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(20).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try

            Try
                sendValuesKala.Vazn2 = CStr(Convert.ToDecimal(TryCast(GridkalaSelect.SelectedCells(21).Column.GetCellContent(Gridkala_), TextBlock).Text))
            Catch ex As Exception
            End Try


            Try
                sendValuesKala.namesefaresh = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(22).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try
            Try
                sendValuesKala.shakhssefaresh = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(23).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try


            Try
                sendValuesKala.ShomareFoolad = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(24).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try

            Try
                sendValuesKala.SahebOnlineName = Convert.ToString(TryCast(GridkalaSelect.SelectedCells(25).Column.GetCellContent(Gridkala_), TextBlock).Text)
            Catch ex As Exception
            End Try

            ' The dialog blocks until closed; the save below depends on the dialog class's shared
            ' FillDataState, not on this return value.
            Dim sendresalt As Boolean? = B4.ShowDialog()
            ' Values come back through shared members of Barnameh_KalaAdd rather than through the
            ' instance B4.
            If Barnameh_KalaAdd.FillDataState Then
                Dim Nahai As Boolean = Barnameh_KalaAdd.sendValues.Nahai
                Dim RadifBari As String = Barnameh_KalaAdd.sendValues.RadifBari
                Dim MeghdareTabieiLitr As String = Barnameh_KalaAdd.sendValues.MeghdareTabieiLitr
                Dim VaznMakhsoos As String = Barnameh_KalaAdd.sendValues.VaznMakhsoos

                Dim ShomareBaskool As String = Barnameh_KalaAdd.sendValues.ShomareBaskool

                Dim TarikhBaskool As String = Barnameh_KalaAdd.sendValues.TarikhBaskool

                Dim Vazn2 As String = Barnameh_KalaAdd.sendValues.Vazn2
                Dim ShomareFoolad As String = Barnameh_KalaAdd.sendValues.ShomareFoolad

                Dim SahebOnlineName As String = Barnameh_KalaAdd.sendValues.SahebOnlineName

                ' The grid's ID text is converted with CDbl; text that is not numeric throws and
                ' ends the handler with a message. When no row matches, data is Nothing.
                Dim data As Barnameh_Kala = db.Barnameh_Kala.Where(Function(x) x.ID = CDbl(Gridkala)).Select(Function(x) x).FirstOrDefault()
                ' If data is Nothing, every assignment below throws and is swallowed, so nothing
                ' is changed for this row before SaveChanges.
                Try
                    data.Nahai = (Nahai)
                Catch ex As Exception
                End Try

                Try
                    data.RadifBarbari = RadifBari
                Catch ex As Exception

                End Try

                Try
                    data.MeghdareTabieiLitr = (MeghdareTabieiLitr)
                Catch ex As Exception

                End Try

                Try
                    data.VaznMakhsoos = (VaznMakhsoos)
                Catch ex As Exception

                End Try

                Try
                    data.ShomareBaskool = ShomareBaskool
                Catch ex As Exception

                End Try


                Try
                    data.TarikhBaskool = TarikhBaskool
                Catch ex As Exception

                End Try


                Try
                    ' CInt rounds the dialog's text, for example "12.6" becomes 13 and "12.5"
                    ' becomes 12 under banker's rounding.
                    data.Vazn2 = CInt(Vazn2)
                Catch ex As Exception

                End Try

                Try
                    data.shomarefoolad = ShomareFoolad
                Catch ex As Exception

                End Try

                Try
                    data.SahebOnlineName = SahebOnlineName
                Catch ex As Exception

                End Try
                ' Saves the tracked changes on the current context before that context is replaced
                ' below.
                Dim getout As Integer = db.SaveChanges()
                Try
                    ' A new context makes the reload query the database instead of reusing
                    ' entities the old context already tracks. Any failure while reloading or
                    ' filtering is ignored silently.
                    db = New QuateZaEntities
                    GridkalaSelect.ItemsSource = db.Barnameh_Kala.Where(Function(x) x.ParentID = CLng(_parentID)).ToList
                    ' After the unfiltered rebind, the filter handler runs with the same sender
                    ' and args so the grid returns to the filtered view.
                    BtnFilter_Click(sender, e)
                Catch
                End Try
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Stops the countdown, hides the counter element and restores the label's fixed caption text.
    ''' </summary>
    Private Sub btnEbtalCancel_Click(sender As Object, e As RoutedEventArgs)
        timer.Stop()
        counter.Visibility = Visibility.Hidden
        lblCounter.Content = "ثانیه باقی مانده"
    End Sub


    ''' <summary>
    ''' CType throws if sender is not a TextBox. The green background stays after the copy as a sign
    ''' the text was taken, since nothing here resets it.
    ''' </summary>
    Private Sub O3_MouseRightButtonDown(sender As Object, e As MouseButtonEventArgs)
        Dim tbox As TextBox = CType(sender, TextBox)
        Clipboard.SetText(tbox.Text.ToString())
        tbox.Background = Brushes.Green
    End Sub

End Class
