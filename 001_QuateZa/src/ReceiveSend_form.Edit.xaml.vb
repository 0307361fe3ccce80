Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

Partial Public Class ReceiveSend_form
    Inherits Window

    Dim db As New QuateZaEntities
    Dim IdM_ As Long
    Dim chbtn4 As Boolean
    Dim checkjostojooform As Boolean

#Region "Window"
    Private Sub TarifBime_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Cleared on each load, so a close without a pick leaves no ID from an earlier use of the
        ' dialog.
        id_barnameh1 = ""
        ' The callers name their use of the dialog; the picking code below knows it by these
        ' modes: "False" the bill's sender, "G" a receiver, "F" a plain pick of the row's ID.
        Select Case Me.Tag
            Case "اطلاعات فرستنده خرو", "دريافت کننده"
                Me.Tag = "False"
            Case "ارسال"
                Me.Tag = "G"
            Case "BarnamehList", "Sahamdar_Barnameh", "Barnameh", "0"
                Me.Tag = "F"
        End Select
        ' In internet mode the search form is flagged and no ID is prefilled; in other modes the
        ' ID box is prefilled from the bill form's sender ID. Any exception there is swallowed and
        ' the box stays empty.
        If MainWindow.IstypeSqlInternet = "اینترنتی" Then
            checkjostojooform = True
        Else
            Try
                If Me.Tag = "False" And Barnameh_form.ferestandehid <> "" Then
                    If Barnameh_form.ferestandehid <> "" Then
                        txtSearchId.Text = Barnameh_form.ferestandehid.ToString
                    End If
                ElseIf Me.Tag = "G" Then
                    txtSearchId.Text = Barnameh_form.ferestandehid.ToString
                End If
            Catch ex As Exception

            End Try

        End If
        ' The entry panel starts hidden, so the window opens on the search grid.
        griddarj.Visibility = Visibility.Hidden
        Dim db = txtSearchfamily.Focus
    End Sub
    ''' <summary>
    ''' Enter in a search box runs the search with every box's text, as the search button would.
    ''' </summary>
    Private Sub txtSearchfamily_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtSearchfamily.PreviewKeyDown, txtSearchId.PreviewKeyDown, txtSearchname.PreviewKeyDown, txtSearchcodeEkhtesasi.PreviewKeyDown, txtSearchCodeMelli.PreviewKeyDown, txtSearchCity.PreviewKeyDown, txtSearchAddres.PreviewKeyDown, txtSearchCodePosti.PreviewKeyDown, txtSearchCodeAnbarz.PreviewKeyDown, txtSearchMobile.PreviewKeyDown, txtSearchTel.PreviewKeyDown
        If e.Key = Key.Enter Then
            e.Handled = True
            Search()
        End If
    End Sub
    ''' <summary>
    ''' Called after a delete, before the grid is searched again.
    ''' </summary>
    Protected Sub filterRefresh()

    End Sub
    Private Sub TarifBime_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Escape closes with CheckOk False, so the caller sees no pick.
        If e.Key = Key.Escape Then
            CheckOk = False
            Me.Close()

        End If
        ' Ctrl+Insert, with either Ctrl key, opens the blank entry panel, as the insert button
        ' does.
        If (Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl)) And e.Key = Key.Insert Then btnDarj_Click(sender, e)
    End Sub

#End Region

#Region "btn"
    Private Async Sub btn_Click(sender As Object, e As RoutedEventArgs)
        ' The button's caption picks its action: the search caption runs Search, and the save
        ' caption set by btnDarj_Click and btnUpdate_Click does nothing here.
        If btn.Content = "جستجو" Then
            Dim db = New QuateZaEntities
            Select Case btn.Content
                Case "جستجو"
                    Search()

            End Select
        Else
            If btn.Content = "ثبت" Then

            End If

        End If

    End Sub
    ''' <summary>
    ''' Every box's text goes to Sp_ReciveSendList as a filter, with a user ID chosen by connection
    ''' mode. ToList runs the procedure at once, so the grid gets a fixed list rather than a live
    ''' query.
    ''' </summary>
    Sub Search()
        If MainWindow.IstypeSqlInternet = "اینترنتی" Then
            ' In internet mode a search with every box empty is skipped, and the grid keeps its
            ' previous rows. The other modes run even when all boxes are empty.
            If txtSearchId.Text = "" And txtSearchname.Text = "" And txtSearchfamily.Text = "" And
                    txtSearchcodeEkhtesasi.Text = "" And txtSearchCodeMelli.Text = "" And txtSearchCity.Text = "" And
                    txtSearchAddres.Text = "" And txtSearchCodePosti.Text = "" And txtSearchCodeAnbarz.Text = "" And
                    txtSearchMobile.Text = "" And txtSearchTel.Text = "" Then
            Else

                Dim sp = db.Sp_ReciveSendList(txtSearchId.Text, txtSearchname.Text, txtSearchfamily.Text,
                    txtSearchcodeEkhtesasi.Text, txtSearchCodeMelli.Text, txtSearchCity.Text,
                    txtSearchAddres.Text, txtSearchCodePosti.Text, txtSearchCodeAnbarz.Text,
                    txtSearchMobile.Text, txtSearchTel.Text, MainWindow.Id_user)
                DataGrid.ItemsSource = sp.ToList
            End If
        ElseIf MainWindow.IstypeSqlInternet = "شبکه" Then
            ' Network mode passes MainWindow.Id_user_shabake; internet mode and any other mode
            ' pass MainWindow.Id_user.
            Dim sp = db.Sp_ReciveSendList(txtSearchId.Text, txtSearchname.Text, txtSearchfamily.Text,
                    txtSearchcodeEkhtesasi.Text, txtSearchCodeMelli.Text, txtSearchCity.Text,
                    txtSearchAddres.Text, txtSearchCodePosti.Text, txtSearchCodeAnbarz.Text,
                    txtSearchMobile.Text, txtSearchTel.Text, MainWindow.Id_user_shabake)
            DataGrid.ItemsSource = sp.ToList

        Else
            Dim sp = db.Sp_ReciveSendList(txtSearchId.Text, txtSearchname.Text, txtSearchfamily.Text,
                          txtSearchcodeEkhtesasi.Text, txtSearchCodeMelli.Text, txtSearchCity.Text,
                          txtSearchAddres.Text, txtSearchCodePosti.Text, txtSearchCodeAnbarz.Text,
                          txtSearchMobile.Text, txtSearchTel.Text, MainWindow.Id_user)
            DataGrid.ItemsSource = sp.ToList
        End If
    End Sub
    ''' <summary>
    ''' Opens the entry panel for a new record: it switches the button to the save caption and
    ''' empties every entry box. The city boxes also lose the codes held in their Tag.
    ''' </summary>
    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)

        griddarj.Visibility = Visibility.Visible
        btn.Content = "ثبت"
        txtCodeEghtesadi.Text = ""
        txtCodeEkhtesasi.Text = ""
        txtName.Text = ""
        txtFamily.Text = ""
        txtCodeMS.Text = ""
        txtcity.Text = ""
        ' The Tag holds the city code; btnUpdate_Click fills it from CodeCity, and likewise the
        ' sub-city Tag from CodeCityFari.
        txtcity.Tag = ""
        txtsubcity.Text = ""
        txtsubcity.Tag = ""
        txtCodePosti.Text = ""
        txtCodeAnbar.Text = ""
        txtAddress.Text = ""
        txttarikhtavalod.Text = ""
        txtcodemellimodiramel.Text = ""
        txttelmodiramel.Text = ""
        txtcodemellimodiramel.Text = ""
        txttelmodiramel.Text = ""
        txttarikhtavalod.Text = ""
        txtenzebati.Text = ""
        txtCodeTel.Text = ""
        txtTel.Text = ""
        txtMobile.Text = ""
        txtemail.Text = ""
        txtnameSazmani.Text = ""
        txtfamilysazmani.Text = ""
        txtadress_sazmani.Text = ""

        Dim db = txtCodeMS.Focus
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Try


            Dim item = DataGrid.SelectedItem
            ' The ID is read as text from the first selected cell. No selection, non-numeric text,
            ' or an ID with no record (q1 is Nothing) all end in the Catch, which shows the
            ' no-row-selected message.
            IdM_ = Convert.ToInt32(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)

            Dim q1 = (From p In db.ReceiverSend Where p.ID = IdM_).FirstOrDefault

            txtCodeEkhtesasi.Text = q1.CodeEkhtesasi
            txtCodeEghtesadi.Text = q1.CodeEghtesadi
            txtName.Text = q1.Name

            txtFamily.Text = q1.Family
            txtCodeMS.Text = q1.CodeMS
            txtcity.Text = q1.City
            txtcity.Tag = q1.CodeCity
            txtsubcity.Text = q1.CityFari
            txtsubcity.Tag = q1.CodeCityFari
            txtCodePosti.Text = q1.CodePosti
            txtCodeAnbar.Text = q1.CodeAnbar
            ' Each Try here is separate, so a failed assignment leaves that box as it was (the
            ' address box is emptied) and the rest of the form still fills.
            Try
                txtAddress.Text = q1.Address
            Catch ex As Exception
                txtAddress.Text = ""

            End Try
            Try
                txttarikhtavalod.Text = q1.DateOfBirth
            Catch ex As Exception
            End Try
            Try
                txtcodemellimodiramel.Text = q1.ModirMellicode
            Catch ex As Exception
            End Try
            Try
                txttelmodiramel.Text = q1.ModirMob
            Catch ex As Exception
            End Try

            txtenzebati.Text = q1.enzebati
            txtCodeTel.Text = q1.CodeTel
            txtTel.Text = q1.Tel
            txtMobile.Text = q1.Hamrah
            txtemail.Text = q1.email
            txtnameSazmani.Text = q1.NameSazmani
            txtfamilysazmani.Text = q1.FamilySazmani
            txtadress_sazmani.Text = q1.AdressSazmani
            ' The entry panel opens in save mode, holding the loaded record whose ID is kept in
            ' IdM_.
            btn.Content = "ثبت"

            chbtn4 = False
            griddarj.Visibility = Visibility.Visible
        Catch ex As Exception
            Dim result = PersianMessageBox_Mhclass.Show("هیچ ردیفی انتخاب نشده است")
        End Try

        Dim focused = txtCodeMS.Focus
    End Sub
    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs)
        griddarj.Visibility = Visibility.Hidden
    End Sub
    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        Try

            Dim item As Sp_ReciveSendList_Result = CType(DataGrid.SelectedItem, Sp_ReciveSendList_Result)
            ' Sender and receiver picks ("False" and "G") go on only when MainWindow.Id_user is 1;
            ' for any other user the double click does nothing in this branch.
            If Me.Tag = "False" Or Me.Tag = "G" Then
                Select Case MainWindow.Id_user
                    Case 1
                        Try

                            ' The ID is stored before the checks, so a rejected pick still leaves
                            ' it set while CheckOk stays unchanged.
                            id_barnameh1 = item.ID
                            Dim checksazpayamekh = (From ci As CompanyInf In db.CompanyInf
                                                    Select ci).FirstOrDefault
                            ' The first CompanyInf row holds an encrypted Boolean flag. When it is
                            ' True, a person with no organisational name is refused. When it is
                            ' False, the three organisational fields of the grid row are set to
                            ' "-".
                            Dim ss As Boolean = Boolean.Parse(CodingWindows.Decrypt(checksazpayamekh.sazpayam, True))
                            If ss = True Then
                                If item.NameSazmani = "" Then
                                    PersianMessageBox_Mhclass.Show("اطلاعات سازمانی این شخص وارد نشده است")
                                    Return
                                End If

                            Else
                                item.NameSazmani = "-"
                                item.FamilySazmani = "-"
                                item.AdressSazmani = "-"
                            End If

                            ' A postal code that differs from the warehouse code needs a Yes
                            ' before the pick is accepted; No keeps the dialog open.
                            If item.CodePosti <> item.CodeAnbar Then
                                Dim result = PersianMessageBox_Mhclass.Show("کدپستی با کد انبار این شخص همخوانی ندارد ! ! !", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
                                If result = MessageBoxResult.Yes Then
                                    CheckOk = True
                                    Me.Close()
                                End If
                            Else
                                CheckOk = True
                                Me.Close()
                            End If
                        Catch ex As Exception

                        End Try
                End Select

            End If
            ' "F" picks return only the row ID. "H" is not produced by the mapping in Loaded, so
            ' that mode comes from a caller setting Tag to H and is left unchanged; it returns the
            ' full name, built as Name, a space, then Family, with the ID in IdM.
            If Me.Tag = "F" Then
                Try

                    id_barnameh1 = item.ID
                    CheckOk = True
                    Me.Close()
                Catch ex As Exception
                End Try
            End If
            If Me.Tag = "H" Then
                NameM = item.Name & " " & item.Family
                IdM = item.ID
                CheckOk = True
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs) Handles btnDelete.Click
        Dim idselected As Integer
        Try
            Dim item = DataGrid.SelectedItem
            ' CInt throws on an empty or non-numeric cell, so no selection stops here with a
            ' message before any code is asked for.
            idselected = CInt(TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)
        Catch ex As Exception
            Dim result = PersianMessageBox_Mhclass.Show("هیچ ردیفی انتخاب نشده است ")
            Return
        End Try

        Dim dlg As New DialogInput
        Dim result1 As String = ""
        Dim configap As ConfigApp = (From p In db.ConfigApp).FirstOrDefault
        ' Deleting needs a one-time code. The expected value is (dt + R) times a number decrypted
        ' from the first ConfigApp row. dt is the current time as yyMM and R as ddHHmmss, and the
        ' prompt shows both as "dt-R". For example, a prompt of 100-200 with a stored number of 3
        ' expects 900.
        Dim ColaK3 As Integer = Convert.ToInt32(CodingWindows.Decrypt(configap.shbimex, True))
        Dim dt As Integer = Convert.ToInt32(DateTime.Now.ToString("yyMM"))
        Dim R As Integer = Convert.ToInt32(DateTime.Now.ToString("ddHHmmss"))
        Dim ColaK3mozrabe As Double = CLng((dt) + (R)) * ColaK3
        Dim rss = dlg.ShowDialog(dt & "-" & R, "ورود رمز معتبر ", "شرکت نمونه", "", "تعداد رکورد های وابسته : ", result1)
        ' An empty answer, including a cancelled dialog, ends the delete silently.
        If result1 <> "" Then
            Dim eee As Long
            ' The answer must parse as a Long and equal the product exactly; anything else shows
            ' the wrong-code message.
            If Long.TryParse(result1, eee) AndAlso ColaK3mozrabe = eee Then
                Try


                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("آیا با حذف ردیف انتخابی موافق هستید؟؟؟؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Question)

                    If result = MessageBoxResult.Yes Then
                        ' The entity is reloaded by ID from the shared context, because the grid
                        ' holds stored-procedure results, and Remove then SaveChanges deletes it.
                        ' Any failure, such as a record with dependants, shows the exception text
                        ' and stops before the grid refresh.
                        Dim q1 = (From p In db.ReceiverSend Where p.ID = CType(idselected, Long) Select p).FirstOrDefault
                        Dim qqq = db.ReceiverSend.Remove(q1)
                        Dim result11 = db.SaveChanges
                        Dim resultt1 = PersianMessageBox_Mhclass.Show("ردیف مورد نظر با موفقیت حذف شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Success)
                        ' The fourteen F boxes are emptied and Search runs again, so the deleted
                        ' row leaves the grid under the same filters.
                        F1.Text = ""
                        F2.Text = ""
                        F3.Text = ""
                        F4.Text = ""
                        F5.Text = ""
                        F6.Text = ""
                        F7.Text = ""
                        F8.Text = ""
                        F9.Text = ""
                        F10.Text = ""
                        F11.Text = ""
                        F12.Text = ""
                        F13.Text = ""
                        F14.Text = ""
                        filterRefresh()
                        Search()
                    End If
                Catch ex As Exception
                    Dim resultt = PersianMessageBox_Mhclass.Show(ex.Message.ToString, "خطا")
                    Return
                End Try

            Else
                Dim resultt = PersianMessageBox_Mhclass.Show("کد ورودی اشتباه است ")
            End If
        End If

    End Sub
#End Region

    Private Sub BtnExport_Click(sender As Object, e As RoutedEventArgs) Handles BtnExport.Click


    End Sub

End Class
