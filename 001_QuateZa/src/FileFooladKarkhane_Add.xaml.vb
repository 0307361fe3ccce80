' Provides a WPF window for adding or editing a single GarveraMogeyat record through an Entity
' Framework context. The Loaded handler reads Shared mode and id values from
' FileFooladKarkhane_View; in edit mode it fills the form from the stored row and relabels the
' button. btn_Click either builds a new entity or updates the tracked one, saves, and publishes
' the resulting id and a success flag through Shared fields before closing. Lookup buttons open
' modal picker windows and copy their Shared results into the code and description boxes.
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib
Public Class FileFooladKarkhane_Add

    ''' <summary>
    ''' One context per window instance, so the row loaded for editing and the row re-queried in
    ''' btn_Click are tracked by the same context, and SaveChanges turns the property assignments
    ''' into an update.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' These are Shared, so they outlive this window and stay readable by other code after Close;
    ''' idd keeps its previous value if no save branch runs.
    ''' </summary>
    Public Shared idd, idBack As String
    Public Shared FillDataState As Boolean = False
    Public Shared StatusAdd As Boolean = False



    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' Every cancel path clears FillDataState so a dismissed window does not report a save.
        FillDataState = False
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


    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
        FillDataState = False

    End Sub


    Private Sub Barnameh_KalaAdd_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.txtDateElam.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        Me.txtSdate.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        Me.txtEdate.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long

        ' Edit mode depends on FileFooladKarkhane_View.vaziarAdd and vaziatValue being set before
        ' this window loads; vaziatValue must convert with CInt.
        If FileFooladKarkhane_View.vaziarAdd = "ویرایش" Then
            Dim editID As Integer = CInt(FileFooladKarkhane_View.vaziatValue)
            Dim Query = db.GarveraMogeyat.Where(Function(p) p.ID = editID).Select(Function(p) p).FirstOrDefault()


            ' Stored dates have no separators; they go through Sazman.tarikhSplit before being
            ' shown in the date pickers.
            txtDateElam.Text = Sazman.tarikhSplit(Query.DateElam)
            txtajanscode.Text = Query.ajanscode
            txtShMogeyat.Text = Query.ShMogeyat
            txtLinkNormal.Text = Query.LinkNormal
            txtSdate.Text = Sazman.tarikhSplit(Query.Sdate)
            txtStime.Text = Query.Stime
            txtEdate.Text = Sazman.tarikhSplit(Query.Edate)
            txtEtime.Text = Query.Etime
            txtmaghsadcode.Text = Query.maghsadcode
            txtmaghsadname.Text = Query.maghsadname
            txtmekanizm.Text = Query.mekanizm
            txtMekanizmSharh.Text = Query.MekanizmSharh
            txtvaznkol.Text = Query.vaznkol
            txtPooshesh.Text = Query.Pooshesh
            txtNoeMehvar.Text = Query.NoeMehvar
            txttedadkol.Text = Query.tedadkol
            txtHotOrCold.Text = Query.HotOrCold
            txtHotOrColdSharh.Text = Query.HotOrColdSharh
            txtsaloon.Text = Query.saloon
            txtmahsoolcode.Text = Query.mahsoolcode
            txtMahsoolSharh.Text = Query.MahsoolSharh
            txtKh_Saloon.Text = Query.Kh_Saloon
            txtComment.Text = Query.Comment


            lblTitle.Content = "ویرایش برنامه تردد " & Query.ShMogeyat & " کارخانه"
            ' This caption is the same text btn_Click compares against to choose the update branch
            ' instead of the insert branch.
            btn.Content = "ویرایش"

        End If

        ' Runs in both modes, so when a CompanyInf row exists its FooladCode replaces any
        ' ajanscode loaded above; any exception, including no row, is swallowed and leaves the box
        ' unchanged.
        Try
            Dim Query = db.CompanyInf.Select(Function(p) p).FirstOrDefault()
            txtajanscode.Text = Query.FooladCode
        Catch
        End Try


    End Sub


    Private Sub Barnameh_KalaAdd_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            FillDataState = False
            Me.Close()
        End If
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs) Handles btn.Click
        ' The agency code is checked first, then ShMogeyat; each empty field shows its own error
        ' and leaves the window open.
        If Not txtajanscode.Text = "" Then
            If Not txtShMogeyat.Text = "" Then
                ' Insert runs only while the button still carries its insert caption; after Loaded
                ' has relabelled it, only the edit branch below matches.
                If btn.Content = "ثبت" Then
                    Dim newLog As New GarveraMogeyat
                    ' Slashes are stripped so the date is stored as digits only.
                    newLog.DateElam = txtDateElam.Text.Replace("/", "")
                    newLog.ajanscode = txtajanscode.Text
                    newLog.ShMogeyat = txtShMogeyat.Text
                    newLog.LinkNormal = txtLinkNormal.Text
                    newLog.Sdate = txtSdate.Text.Replace("/", "")
                    newLog.Stime = txtStime.Text
                    newLog.Edate = txtEdate.Text.Replace("/", "")
                    newLog.Etime = txtEtime.Text
                    newLog.maghsadcode = txtmaghsadcode.Text
                    newLog.maghsadname = txtmaghsadname.Text
                    newLog.mekanizm = txtmekanizm.Text
                    newLog.MekanizmSharh = txtMekanizmSharh.Text
                    newLog.vaznkol = txtvaznkol.Text
                    newLog.Pooshesh = txtPooshesh.Text
                    newLog.NoeMehvar = txtNoeMehvar.Text
                    newLog.tedadkol = txttedadkol.Text
                    newLog.HotOrCold = txtHotOrCold.Text
                    newLog.HotOrColdSharh = txtHotOrColdSharh.Text
                    newLog.saloon = txtsaloon.Text
                    newLog.mahsoolcode = txtmahsoolcode.Text
                    newLog.MahsoolSharh = txtMahsoolSharh.Text
                    newLog.Kh_Saloon = txtKh_Saloon.Text
                    newLog.Comment = txtComment.Text

                    Dim AddLog = db.GarveraMogeyat.Add(newLog)

                    Dim y = db.SaveChanges()
                    ' The identity value is readable here because SaveChanges fills the key back
                    ' into the entity after the insert.
                    idd = newLog.ID
                    FillDataState = True
                    Dim az = PersianMessageBox_Mhclass.Show("ثبت اطلاعات با موفقیت انجام شد ! ", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Complete)
                End If
                If btn.Content = "ویرایش" Then
                    Dim editID As Integer = CInt(FileFooladKarkhane_View.vaziatValue)
                    ' Re-queries the row by the same id used in Loaded, so edits apply to the
                    ' record that was shown.
                    Dim LogForm = db.GarveraMogeyat.Where(Function(p) p.ID = editID).Select(Function(p) p).FirstOrDefault()

                    LogForm.DateElam = txtDateElam.Text.Replace("/", "")
                    LogForm.ajanscode = txtajanscode.Text
                    LogForm.ShMogeyat = txtShMogeyat.Text
                    LogForm.LinkNormal = txtLinkNormal.Text
                    LogForm.Sdate = txtSdate.Text.Replace("/", "")
                    LogForm.Stime = txtStime.Text
                    LogForm.Edate = txtEdate.Text.Replace("/", "")
                    LogForm.Etime = txtEtime.Text
                    LogForm.maghsadcode = txtmaghsadcode.Text
                    LogForm.maghsadname = txtmaghsadname.Text
                    LogForm.mekanizm = txtmekanizm.Text
                    LogForm.MekanizmSharh = txtMekanizmSharh.Text
                    LogForm.vaznkol = txtvaznkol.Text
                    LogForm.Pooshesh = txtPooshesh.Text
                    LogForm.NoeMehvar = txtNoeMehvar.Text
                    LogForm.tedadkol = txttedadkol.Text
                    LogForm.HotOrCold = txtHotOrCold.Text
                    LogForm.HotOrColdSharh = txtHotOrColdSharh.Text
                    LogForm.saloon = txtsaloon.Text
                    LogForm.mahsoolcode = txtmahsoolcode.Text
                    LogForm.MahsoolSharh = txtMahsoolSharh.Text
                    LogForm.Kh_Saloon = txtKh_Saloon.Text
                    LogForm.Comment = txtComment.Text

                    Dim y = db.SaveChanges()
                    idd = LogForm.ID
                    FillDataState = True
                    Dim bb = PersianMessageBox_Mhclass.Show("ویرایش اطلاعات با موفقیت انجام شد ! ", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Complete)
                End If
                ' Published after either branch so other code can find the saved row.
                idBack = idd.ToString
                Me.Close()
            Else
                Dim az = PersianMessageBox_Mhclass.Show("فیلد نوع برنامه تردد را انتخاب کنید !", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End If
        Else
            PersianMessageBox_Mhclass.Show("فیلد کد تفصیلی برنامه تردد را انتخاب کنید !", "", PersianMessageBox_Mhclass.MsgMhButton.Ok, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End If

    End Sub

    Private Sub rial_TextChanged(sender As Object, e As TextChangedEventArgs)

        Dim txt = CType(sender, TextBox)

        ' Only numeric, non-empty text is reformatted; anything else is left as typed.
        If Not txt.Text = String.Empty And IsNumeric(txt.Text) Then
            Try

                ' Commas are removed before parsing, then regrouped with up to four decimals, e.g.
                ' "1234567.891234" becomes "1,234,567.8912". A value of zero formats to an empty
                ' string under this pattern.
                txt.Text = Double.Parse(txt.Text.Replace(",", "")).ToString("#,#.####")
                ' Replacing Text moves the caret, so it is put back at the end to let typing
                ' continue.
                txt.[Select](txt.Text.Length, 0)
                'It is for set to the end letter

            Catch ex As Exception
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Preview input handler: only the last character of the composed text is tested, and marking a
    ''' non-digit as handled stops it from being inserted.
    ''' </summary>
    Protected Sub typeNumber(sender As Object, e As TextCompositionEventArgs)
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Focus moves ahead to the next field before the modal picker opens. After ShowDialog returns,
    ''' the picker's Shared fields are copied only when closestate is False.
    ''' </summary>
    Private Sub btnmaghsadcode_Click(sender As Object, e As RoutedEventArgs)
        Dim Selshar As Mobarake_City = New Mobarake_City()
        Selshar.Tag = "Barandaz"

        Dim AA As Boolean = Me.txtmekanizm.Focus()
        Dim result As Boolean? = Selshar.ShowDialog()

        If Mobarake_City.closestate = False Then
            txtmaghsadcode.Text = Mobarake_City.IdM
            txtmaghsadname.Text = Mobarake_City.NameM
        End If
    End Sub

    Private Sub btnmekanizm_Click(sender As Object, e As RoutedEventArgs)
        Dim Selshar As Mobarake_Mekanizm = New Mobarake_Mekanizm()
        Selshar.Tag = "Barandaz"

        Dim AA As Boolean = Me.txtvaznkol.Focus()
        Selshar.ShowDialog()

        If Mobarake_Mekanizm.closestate = False Then
            txtmekanizm.Text = Mobarake_Mekanizm.IdM
            txtMekanizmSharh.Text = Mobarake_Mekanizm.NameM
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other pickers, only the code is copied here; there is no description box for this
    ''' field.
    ''' </summary>
    Private Sub btnsaloon_Click(sender As Object, e As RoutedEventArgs)
        Dim Selshar As Mobarake_Noghat = New Mobarake_Noghat()
        Selshar.Tag = "Barandaz"

        Dim AA As Boolean = Me.txtvaznkol.Focus()
        Dim result As Boolean? = Selshar.ShowDialog()

        If Mobarake_Noghat.closestate = False Then
            txtsaloon.Text = Mobarake_Noghat.IdM
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the other pickers: the modal dialog blocks until closed, then its Shared IdM
    ''' and NameM fill the product code and description.
    ''' </summary>
    Private Sub btnmahsoolcode_Click(sender As Object, e As RoutedEventArgs)
        Dim Selshar As Mobarake_Kala = New Mobarake_Kala()
        Selshar.Tag = "Barandaz"

        Dim AA As Boolean = Me.txtKh_Saloon.Focus()
        Selshar.ShowDialog()

        If Mobarake_Kala.closestate = False Then
            txtmahsoolcode.Text = Mobarake_Kala.IdM
            txtMahsoolSharh.Text = Mobarake_Kala.NameM
        End If
    End Sub
End Class
