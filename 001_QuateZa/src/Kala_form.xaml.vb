' Implements a WPF lookup window that lists Kala records, filtered by a search box and excluding
' rows whose IranCode is "000000", and hands the chosen record back through shared fields that the
' caller reads after Close. Selecting a row in the main grid stores its Code in the code field and
' loads the SubKala rows with that Code into the second grid. A panel driven by btn1 adds or
' renames SubKala rows, and a delete button removes them. A second panel sets the Parakandege
' value of the selected Kala. Every read and write goes through one entity context, db_, which
' lives as long as the window.
Imports System.Data
Imports System.Data.Entity
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

Class Kala_form
    ''' <summary>
    ''' The same context both queries and saves, so an entity fetched here and then changed is the
    ''' one SaveChanges writes.
    ''' </summary>
    Private db_ As New QuateZaEntities

    ''' <summary>
    ''' These shared fields outlive the window; the caller reads NameM, IdM, irancode and sub_kala
    ''' once the window has closed.
    ''' </summary>
    Public Shared NameM As String
    Public Shared IdM As String
    Public Shared irancode As String
    Public Shared sub_kala As String = ""

    ''' <summary>
    ''' Set to True by the close paths that make no pick, and to False only by the double-click
    ''' handlers that store a selection.
    ''' </summary>
    Public Shared closeStatus As Boolean = False

    ''' <summary>
    ''' Untyped, so it returns Object; it only exposes the shared NameM.
    ''' </summary>
    Public ReadOnly Property TextValue
        Get
            Return NameM
        End Get
    End Property

    Public ReadOnly Property AdadValue
        Get
            Return IdM
        End Get
    End Property

    ''' <summary>
    ''' DragMove throws unless the left mouse button is down, and the empty Catch ignores that.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike Escape and Button_Click, this close path leaves NameM and IdM holding whatever they
    ''' had before.
    ''' </summary>
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)

        closeStatus = True
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clearing IdM and NameM before closing means the caller sees empty strings and closeStatus
    ''' True.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        IdM = ""
        NameM = ""
        closeStatus = True
        Me.Close()
    End Sub

    Private Sub Kala_form_Closed(sender As Object, e As EventArgs) Handles Me.Closed

    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If (e.Key = Key.Escape) Then
            IdM = ""
            NameM = ""
            closeStatus = True
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' A caller can set this before showing the window to pre-fill the search; it is reset at the
    ''' end of Loaded so the next opening starts unfiltered.
    ''' </summary>
    Public Shared isElamBar As String = ""
    Private Sub kala_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        If isElamBar <> "" Then
            txtKarbar1.Text = isElamBar

            ' Name/Code matching runs in the database, while the IranCode "000000" exclusion runs
            ' in memory after ToList, with name order kept.
            DataGrid.ItemsSource = db_.Kala _
           .Where(Function(p) (p.name.Contains(txtKarbar1.Text) Or p.Code.Contains(txtKarbar1.Text))).OrderBy(Function(u) u.name).ToList() _
            .Where(Function(nl) nl.IranCode <> "000000").ToList()


        Else

            DataGrid.ItemsSource = db_.Kala.OrderBy(Function(u) u.name).ToList() _
            .Where(Function(nl) nl.IranCode <> "000000").ToList()

        End If

        ' Choosing the first row lets SelectedCellsChanged set code and load that row's SubKala
        ' entries.
        DataGrid.SelectedIndex = 0
        Me.txtKarbar1.Focus()
        GridZarib.Visibility = Visibility.Hidden
        GridZaribBala.Visibility = Visibility.Hidden
        isElamBar = ""

    End Sub
    Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged
        If (txtKarbar1.Text = "") Then

            ' An empty box loads the whole table, sorts it in memory and drops IranCode "000000"
            ' rows; any other text uses the same filter as Loaded.
            DataGrid.ItemsSource = db_.Kala.ToList().OrderBy(Function(u) u.name) _
            .Where(Function(nl) nl.IranCode <> "000000").ToList()
        Else

            DataGrid.ItemsSource = db_.Kala _
           .Where(Function(p) (p.name.Contains(txtKarbar1.Text) Or p.Code.Contains(txtKarbar1.Text))).OrderBy(Function(u) u.name).ToList() _
            .Where(Function(nl) nl.IranCode <> "000000").ToList()

        End If
    End Sub
    ''' <summary>
    ''' Also reached from Enter in the grid with e as Nothing, which is harmless because e is never
    ''' read.
    ''' </summary>
    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        Try

            Dim its As Kala

            its = DataGrid.SelectedItem
            ' Only these three Tag values copy the row and close; for any other Tag the window
            ' stays open, and a null selection throws inside the Try, which is then ignored.
            If Me.Tag = Tarefekeraye_comboBox.tarefe_keraye Then

                Dim mainobject As New TarefeKeraye2_form


                NameM = its.name
                IdM = its.Code
                irancode = its.IranCode
                closeStatus = False

                Me.Close()
            End If
            If Me.Tag = Tarefekeraye_comboBox.elamat Then

                NameM = its.name
                IdM = its.Code
                irancode = its.IranCode
                closeStatus = False
                Me.Close()
            End If
            If Me.Tag = Tarefekeraye_comboBox.NoeKala Then

                NameM = its.name
                IdM = its.Code
                irancode = its.IranCode
                closeStatus = False
                Me.Close()
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Filters the SubKala grid by the code of the Kala row last selected, narrowed by name when
    ''' text is present.
    ''' </summary>
    Private Sub txtKarbar1_Copy_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1_Copy.TextChanged
        If (txtKarbar1_Copy.Text = "") Then
            DataGrid_Copy.ItemsSource = db_.SubKala.Where(Function(p) p.Code = code).ToList()
        Else
            DataGrid_Copy.ItemsSource = db_.SubKala.Where(Function(Nl) Nl.Code = code And Nl.name.Contains(txtKarbar1_Copy.Text)).ToList()

        End If
    End Sub

    ''' <summary>
    ''' Opens the editor panel in add mode; btn1.Content works as the mode flag that btn1_Click
    ''' reads.
    ''' </summary>
    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)

        GridZarib.Visibility = Visibility.Visible
        txt1.Text = ""
        btn1.Content = "ui"
    End Sub

    ''' <summary>
    ''' "ui" inserts a new SubKala under the current code, and "uiedit" renames the row whose ID
    ''' Button_Click_2 stored in idedit; both reload the SubKala grid afterwards.
    ''' </summary>
    Private Sub btn1_Click(sender As Object, e As RoutedEventArgs)


        If (btn1.Content = "ui") Then
            If (txt1.Text = "") Then
                PersianMessageBox_Mhclass.Show(" متن رکورد خود را وارد نمایید", "", 0, 1)
                Exit Sub
            End If

            ' code is empty until a main-grid row has been selected, so a SubKala cannot be added
            ' without a parent Kala.
            If (code = Nothing) Then
                PersianMessageBox_Mhclass.Show("کد رکورد جدید صفر است ", "", 0, 1)
                Exit Sub
            End If

            Dim data As New SubKala() With {
                .Code = code.ToString(),
                .name = txt1.Text
        }

            Dim newobject = db_.SubKala.Add(data)
            Dim record = db_.SaveChanges()
            PersianMessageBox_Mhclass.Show("رکورد جدید با موفقیت در پایگاه داده ذخیره شد", "", 0, 0)
            DataGrid_Copy.ItemsSource = db_.SubKala.Where(Function(Nl) Nl.Code = code).ToList()

        ElseIf (btn1.Content = "uiedit") Then

            If (txt1.Text = "") Then
                PersianMessageBox_Mhclass.Show(" متن رکورد خود را وارد نمایید", "", 0, 1)
                Exit Sub
            End If

            If (idedit = Nothing) Then
                PersianMessageBox_Mhclass.Show("سطری برای ویرایش انتخاب نشده است ", "", 0, 1)
                Exit Sub
            End If

            ' idedit holds the cell text of column 0, so it is converted with CDbl before being
            ' compared with ID.
            Dim imodel = db_.SubKala.Where(Function(Nl) Nl.ID = CDbl(idedit)).FirstOrDefault()
            imodel.name = txt1.Text
            Dim iRecoed = db_.SaveChanges()
            PersianMessageBox_Mhclass.Show("رکورد ویرایش  با موفقیت در پایگاه داده ذخیره شد", "", 0, 0)
            DataGrid_Copy.ItemsSource = db_.SubKala.Where(Function(Nl) Nl.Code = code).ToList()
        End If
    End Sub

    ''' <summary>
    ''' Reads the selected SubKala row by column position, with column 0 as the ID and column 2 as
    ''' the text to edit; with nothing selected, the cell lookup throws and the hint message is
    ''' shown.
    ''' </summary>
    Private Sub Button_Click_2(sender As Object, e As RoutedEventArgs)
        Try
            Dim XY = DataGrid_Copy.SelectedItem
            tarikh = CType(TryCast(DataGrid_Copy.SelectedCells(2).Column.GetCellContent(XY), TextBlock), TextBlock).Text
            idedit = CType(TryCast(DataGrid_Copy.SelectedCells(0).Column.GetCellContent(XY), TextBlock), TextBlock).Text
            btn1.Content = "uiedit"
            GridZarib.Visibility = Visibility.Visible
            txt1.Text = tarikh
        Catch
            PersianMessageBox_Mhclass.Show("جهت ویرایش سطر، ابتدا از جدول روزآمدی سطر دلخواه خود را انتخاب و مجددا بر روی دکمه ویرایش کلیک کنید", "", 0, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the ID and text by column position, as the edit button does, and deletes only after
    ''' the dialog returns Yes.
    ''' </summary>
    Private Sub Button_Click_3(sender As Object, e As RoutedEventArgs)
        Try
            Dim XY = DataGrid_Copy.SelectedItem
            tarikh = CType(TryCast(DataGrid_Copy.SelectedCells(2).Column.GetCellContent(XY), TextBlock), TextBlock).Text
            idedit = CType(TryCast(DataGrid_Copy.SelectedCells(0).Column.GetCellContent(XY), TextBlock), TextBlock).Text
            Dim MS1 As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا از حذف رکورد زیر اطمینان دارید" + vbCrLf + " " + tarikh + " ", "", 2, 3)
            If MS1 = System.Windows.MessageBoxResult.Yes Then

                Dim km = db_.SubKala.Where(Function(Nl) Nl.ID = CDbl(idedit)).FirstOrDefault()
                Dim kobject = db_.SubKala.Remove(km)
                Dim krecord = db_.SaveChanges()
                PersianMessageBox_Mhclass.Show("رکورد انتخابی با موفقیت از پایگاه داده حذف شد", "", 0, 0)
                DataGrid_Copy.ItemsSource = db_.SubKala.Where(Function(Nl) Nl.Code = code).ToList()
            End If
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("جهت حذف سطر، ابتدا از جدول روزآمدی سطر دلخواه خود را انتخاب و مجددا بر روی دکمه حذف کلیک کنید", "", 0, 1)

        End Try
    End Sub

    ''' <summary>
    ''' Only the NoeKala mode returns a sub item: IdM becomes the parent Kala code and sub_kala the
    ''' sub item name, and NameM is left as it was.
    ''' </summary>
    Private Sub DataGrid_Copy_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid_Copy.MouseDoubleClick

        Dim its As SubKala
        its = DataGrid_Copy.SelectedItem
        If its Is Nothing Then Exit Sub

        If Me.Tag = Tarefekeraye_comboBox.NoeKala Then
            IdM = code
            sub_kala = its.name.ToString
            closeStatus = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the Parakandege panel labelled with the selected Kala name; with no selection, its is
    ''' Nothing and the Catch shows the hint.
    ''' </summary>
    Private Sub BtnZaribbime_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim its As Kala
            its = DataGrid.SelectedItem
            lblzarib.Content = its.name
            GridZaribBala.Visibility = Visibility.Visible
        Catch
            PersianMessageBox_Mhclass.Show("جهت دریافت ضریب، ابتدا از جدول مربوطه سطر دلخواه خود را انتخاب و مجددا بر روی دکمه ضریب کلیک کنید", "", 0, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the selected Kala again by Code so the change is tracked, then stores the Content of
    ''' whichever checkbox is checked.
    ''' </summary>
    Private Sub btnZarib_Click(sender As Object, e As RoutedEventArgs)
        Try

            Dim itm As Kala
            itm = DataGrid.SelectedItem
            Dim UpView = db_.Kala.Where(Function(U) U.Code = itm.Code).FirstOrDefault()
            ' If neither box is checked, nothing changes, yet SaveChanges still runs and the
            ' success message still appears.
            If (Ch1.IsChecked = True) Then
                UpView.Parakandege = Ch1.Content
            ElseIf (Ch2.IsChecked = True) Then
                UpView.Parakandege = Ch2.Content
            End If

            Dim UpObject = db_.SaveChanges()


            ' Reloads the full list without reapplying the search text, so the grid can stop
            ' matching txtKarbar1.
            Me.DataGrid.ItemsSource = db_.Kala _
          .ToList() _
          .OrderBy(Function(p) p.name) _
          .Where(Function(nl) nl.IranCode <> "000000").ToList()
            GridZaribBala.Visibility = Visibility.Hidden
            MhclassLib.PersianMessageBox_Mhclass.Show("ضریب به درستی دریافت شد", "", 0, 0)
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("جهت دریافت ضریب، ابتدا از جدول مربوطه سطر دلخواه خود را انتخاب و مجددا بر روی دکمه ضریب کلیک کنید", "", 0, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the box fires txtKarbar1_TextChanged, which reloads the unfiltered list.
    ''' </summary>
    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txtKarbar1.Text = ""
    End Sub

    Private Sub btnEmpty2_Click(sender As Object, e As RoutedEventArgs)
        txtKarbar1_Copy.Text = ""
    End Sub

    ''' <summary>
    ''' Enter in the main grid picks the row exactly as a double-click does.
    ''' </summary>
    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        If e.Key = Key.Enter Then
            DataGrid_MouseDoubleClick(sender, Nothing)
        End If
    End Sub

    Private Sub DataGrid_Copy_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid_Copy.PreviewKeyDown
        If e.Key = Key.Enter Then
            DataGrid_Copy_MouseDoubleClick(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The Code of the Kala row last selected; it links the main grid to every SubKala query,
    ''' insert and refresh.
    ''' </summary>
    Dim code As String
    Dim kalaName As String

    Dim tarikh As String
    ''' <summary>
    ''' The SubKala ID text saved by the edit and delete buttons and used by btn1_Click in edit
    ''' mode.
    ''' </summary>
    Dim idedit As String

    ''' <summary>
    ''' When the selection becomes empty, itm.Code throws before any field is assigned, so code and
    ''' irancode keep their previous values.
    ''' </summary>
    Private Sub DataGrid_SelectedCellsChanged(sender As Object, e As SelectedCellsChangedEventArgs) Handles DataGrid.SelectedCellsChanged
        Try

            Dim itm As Kala
            itm = DataGrid.SelectedItem
            code = itm.Code.ToString
            kalaName = itm.name
            ' irancode is updated on every selection, so it can hold the last highlighted row even
            ' when the window is closed without a pick.
            irancode = itm.IranCode
            DataGrid_Copy.ItemsSource = db_.SubKala.Where(Function(p) p.Code = code).ToList()
            ' Any half-finished edit is dropped: the editor goes back to add mode and both panels
            ' are hidden.
            btn1.Content = "ui"
            GridZarib.Visibility = Visibility.Hidden
            txt1.Text = ""

            GridZaribBala.Visibility = Visibility.Hidden
        Catch

        End Try

    End Sub
End Class
