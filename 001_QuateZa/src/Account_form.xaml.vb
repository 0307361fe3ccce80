Imports System.Data.Entity
Imports System.Text.RegularExpressions
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Data.SqlClient
Imports System.Data
Imports Stimulsoft.Report
Imports System.Windows.Forms
Imports FontAwesome.WPF
Imports RibbonControlsLibrary
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' Manages user accounts in a WPF window: it lists, searches, adds, edits and deletes Account rows
''' through one QuateZaEntities context that lasts as long as the window. On Loaded, the window's
''' Tag gives the signed-in name. One fixed value maps to level 3; any other name takes its level
''' from that user's Account row. From then on, username and typeuser gate every handler. loadgrid
''' and search choose rows by that level, btnDarj_Click and btnUpdate_Click fill the griddarj panel
''' and set btn's caption, and btn_Click reads that caption to choose insert or update. Rows to edit
''' or delete are found from the ID and user name shown in the grid's selected cells.
''' </summary>
Public Class Account_form
    ''' <summary>
    ''' Lives as long as the window, so entities read by one handler stay tracked and are seen or
    ''' saved by later handlers.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Set once in Account_form_Loaded from the trimmed Tag and compared with grid user names to
    ''' stop self-deletion and to decide which edits a level may make.
    ''' </summary>
    Public username As String
    ''' <summary>
    ''' Access level: 1 sees and edits only its own row, 2 manages others but may not give level 2
    ''' to them, and 3 passes every check here. It is 0 until Loaded runs, and at 0 loadgrid and
    ''' search change nothing.
    ''' </summary>
    Public typeuser As Integer
    ''' <summary>
    ''' DragMove throws when the left button is not down, so the empty catch lets other clicks pass
    ''' without moving the window.
    ''' </summary>
    Private Sub Rectangle_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Image_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Same drag-to-move handling as Rectangle_MouseDown.
    ''' </summary>
    Private Sub Label_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same drag-to-move handling as Rectangle_MouseDown.
    ''' </summary>
    Private Sub Rectangle_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-runs search on each keystroke; an empty txt1 makes Contains match every row the level may
    ''' see.
    ''' </summary>
    Private Sub txt1_TextChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) Handles txt1.TextChanged
        search()
    End Sub
    ''' <summary>
    ''' Levels 2 and 3 get every account. Level 1 gets only rows with its own name and type 1,
    ''' filtered in memory after the whole table is loaded. Any other level leaves ItemsSource
    ''' unchanged.
    ''' </summary>
    Protected Sub loadgrid()
        If typeuser = 3 Then
            DataGrid.ItemsSource = db.Account.ToList

        ElseIf typeuser = 1 Then
            DataGrid.ItemsSource = db.Account.ToList.Where(Function(x) x.UserName = username And x.UserType = 1).ToList
        End If
        If typeuser = 2 Then
            DataGrid.ItemsSource = db.Account.ToList
        End If


    End Sub
    Private Sub Account_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txt1.Focus()
        username = Trim(Me.Tag.ToString)
        ' This fixed Tag value skips the table lookup and grants level 3 without needing an
        ' Account row.
        If username = "مسئول فنی" Then
            typeuser = 3
            loadgrid()
            griddarj.Visibility = Windows.Visibility.Hidden
        Else
            Try
                ' If no row has this name, FirstOrDefault yields Nothing and reading UserType
                ' throws. The catch then warns and closes the window before any grid load.
                Dim ul = (From c In db.Account Where c.UserName = username).FirstOrDefault
                typeuser = ul.UserType
            Catch ex As Exception
                Dim res = PersianMessageBox_Mhclass.Show("اطلاعات کاربر ثبت نشده شما پیدا نگردید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Me.Close()
                Return
            End Try
            loadgrid()

            ' The entry panel starts hidden; only btnDarj_Click and btnUpdate_Click show it.
            griddarj.Visibility = Windows.Visibility.Hidden

        End If
    End Sub
    ''' <summary>
    ''' PreviewKeyDown tunnels down from the window, so Escape closes it whichever child has focus.
    ''' </summary>
    Private Sub Ostanha_PreviewKeyDown(ByVal sender As Object,
                  ByVal e As System.Windows.Input.KeyEventArgs) _
   Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)

        ' Level 1 may not add users. Levels 2 and 3 get an empty panel in insert mode with O1
        ' (type 1) preselected.
        If typeuser = 1 Then
            Dim reu = PersianMessageBox_Mhclass.Show("شما اجازه اضافه کردن کاربر ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
        Else
            griddarj.Visibility = Windows.Visibility.Visible
            ' btn_Click compares against this exact caption to choose the insert branch.
            btn.Content = "ثبت"
            txtusername.Text = ""
            txtpassword.Password = ""
            txtpassword2.Password = ""
            txtname.Text = ""
            txtfamily.Text = ""
            O1.IsChecked = True
        End If

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As RoutedEventArgs)
        ' Hidden first, so an open edit panel doesn't stay over a grid that this handler may
        ' reload.
        griddarj.Visibility = Windows.Visibility.Hidden
        If typeuser = 1 Then
            PersianMessageBox_Mhclass.Show("شما اجازه پاک کردن کاربر ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
            Exit Sub
        End If
        Try
            Dim select1 = DataGrid.SelectedItem
            ' Relies on the first two selected cells holding the ID and user name. With nothing
            ' selected, SelectedCells(0) throws and the outer catch reports failure. The cell text
            ' converts implicitly to Long.
            Dim id As Long = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(select1), TextBlock).Text
            Dim username1 As String = TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(select1), TextBlock).Text
            ' Blocks deleting the signed-in account, compared against the name shown in the grid.
            If username = username1 Then
                Dim Res = PersianMessageBox_Mhclass.Show("نام کاربری خود را نمیتوانید پاک کنید.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub
            End If
            Dim Result = PersianMessageBox_Mhclass.Show("آیا برای پاک کردن مطمنین هستید؟", "", MsgMhButton.YesNo, MsgMhIcon.Question)
            If Result = MessageBoxResult.Yes Then
                Try
                    ' If the row is gone, FirstOrDefault returns Nothing, and Remove then throws
                    ' into the inner catch.
                    Dim delet = db.Account.Where(Function(c) c.ID = id).Select(Function(c) c).FirstOrDefault
                    Dim eve = db.Account.Remove(delet)
                    Dim us = db.SaveChanges
                Catch ex As Exception
                    Dim res = PersianMessageBox_Mhclass.Show("پاک کردن انجام نشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End Try

                Dim act = PersianMessageBox_Mhclass.Show("کاربر به شناسه " & username1.ToString & " با موفقیت پاک شد.", "", MsgMhButton.OK, MsgMhIcon.None)
                ' Reloading replaces any search filter with the level's full list.
                loadgrid()
            End If
        Catch ex As Exception
            Dim res = PersianMessageBox_Mhclass.Show("پاک کردن انجام نشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
            Exit Sub
        End Try

    End Sub

    Private Sub btnbstan_Click(sender As Object, e As RoutedEventArgs) Handles btnbstan.Click
        griddarj.Visibility = Windows.Visibility.Hidden
    End Sub
    Protected Sub search()
        If typeuser = 1 Then
            ' Unlike loadgrid, this query runs in the database. Level 1 sees only its own name,
            ' and only when that name contains the typed text.
            DataGrid.ItemsSource = db.Account.Where(Function(c) c.UserName.Contains(txt1.Text) And c.UserName = username And c.UserType = typeuser).ToList
        End If
        If typeuser = 2 Or typeuser = 3 Then
            DataGrid.ItemsSource = db.Account.Where(Function(c) c.UserName.Contains(txt1.Text)).ToList
        End If
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs) Handles btn.Click
        ' Checks run in this order and stop at the first failure, leaving the panel open for
        ' correction: empty fields, user name under 3 characters, password under 4, passwords
        ' differing. For example, user name "ab" fails the length check and "abc" passes.
        If txtusername.Text = "" Or txtpassword.Password = "" Or txtpassword2.Password = "" Or txtname.Text = "" Or txtfamily.Text = "" Then
            PersianMessageBox_Mhclass.Show("فیلد ها نباید خالی باشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
            Exit Sub
        End If
        If Len(txtusername.Text) < 3 Then
            Dim res = PersianMessageBox_Mhclass.Show("نام کاربری حداقل باید 3 رقم باشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
            Exit Sub
        End If
        If Len(txtpassword.Password) < 4 Then
            Dim res = PersianMessageBox_Mhclass.Show("کلمه عبور حداقل باید 4 رقم باشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
            Exit Sub
        End If
        If txtpassword.Password <> txtpassword2.Password Then
            Dim res = PersianMessageBox_Mhclass.Show("کلمه های عبور یکسان نمی باشد.", "", MsgMhButton.OK, MsgMhIcon.Warning)
            Exit Sub
        End If
        ' PassWord holds whatever Encrypt returns; btnUpdate_Click reads it back through Decrypt
        ' with the same True flag.
        Dim co As New CodingWindows
        ' The mode comes only from the caption set by btnDarj_Click or btnUpdate_Click. Any other
        ' caption skips both branches but still hides the panel and reloads.
        If btn.Content = "ثبت" Then
            ' Level 2 may create only type 1 users; level 3 may create either type.
            If O2.IsChecked = True And typeuser = 2 Then
                Dim res = PersianMessageBox_Mhclass.Show("شما اجازه اضافه کردن کاربر با سطح دسترسی کاربر ارشد را ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub
            End If
            If typeuser = 1 Then
                PersianMessageBox_Mhclass.Show("شما اجازه اضافه کردن کاربر ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub
            End If
            ' Exact, untrimmed match over the whole table loaded into memory; the update branch
            ' compares trimmed text instead.
            Dim otherUserName = db.Account.ToList.Where(Function(c) c.UserName = txtusername.Text).Count
            If otherUserName > 0 Then
                Dim res = PersianMessageBox_Mhclass.Show("نام کاربری تکراری می باشد، لطفا نام کاربری دیگری انتخاب نمایید.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub
            End If
            Dim user As New Account
            Try

                user.UserName = txtusername.Text.ToString
                user.PassWord = co.Encrypt(txtpassword.Password, True)
                user.Name = txtname.Text.Trim
                user.Family = txtfamily.Text
                If O1.IsChecked = True Then
                    user.UserType = 1
                ElseIf O2.IsChecked = True Then
                    user.UserType = 2
                End If
                Dim uu = db.Account.Add(user)
                Dim op1 = db.SaveChanges
            Catch ex As Exception
                ' The refused account leaves the context, so later saves don't retry it.
                db.Entry(user).State = EntityState.Detached
                Dim res = PersianMessageBox_Mhclass.Show("عملیات درج کاربر انجام نشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub
            End Try
            Dim act = PersianMessageBox_Mhclass.Show("عملیات با موفقیت انجام شد", "", MsgMhButton.OK, MsgMhIcon.None)
        ElseIf btn.Content = "بروزرسانی" Then
            Try
                ' The row written is whichever row is selected at save time, read from the same
                ' two grid cells that btnDelete_Click uses.
                Dim select1 = DataGrid.SelectedItem
                Dim id As Long = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(select1), TextBlock).Text
                Dim username1 = TryCast(DataGrid.SelectedCells(1).Column.GetCellContent(select1), TextBlock).Text
                ' For example, signed in as level 2 "u1": setting O2 on "u2" is refused, setting
                ' O1 on "u1" is refused, and O2 on "u1" passes. Level 1 may not pick O2 and may
                ' edit only its own row; level 3 skips all four checks.
                If O2.IsChecked = True And typeuser = 2 And username <> username1 Then
                    Dim res = PersianMessageBox_Mhclass.Show("شما اجازه اضافه کردن کاربر با سطح دسترسی کاربر ارشد را ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End If

                If O1.IsChecked = True And typeuser = 2 And username = username1 Then
                    Dim res = PersianMessageBox_Mhclass.Show("شما اجازه ویرایش کاربری که با شما برابر باشد را ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End If
                If O2.IsChecked = True And typeuser = 1 Then
                    PersianMessageBox_Mhclass.Show("شما اجازه تغییر سطح دسترسی را ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End If
                If typeuser = 1 And username <> username1 Then
                    PersianMessageBox_Mhclass.Show("شما اجازه ویرایش کاربر دیگر را ندارید", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End If

                ' Another account (other ID) may not hold the new user name.
                If db.Account.ToList.Where(Function(c) c.UserName = txtusername.Text.Trim And c.ID <> id).Count > 0 Then
                    Dim res = PersianMessageBox_Mhclass.Show("نام کاربری تکراری می باشد، لطفا نام کاربری دیگری انتخاب نمایید.", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End If
                Dim update1 = db.Account.Where(Function(c) c.ID = id).Select(Function(c) c).FirstOrDefault
                Try

                    update1.UserName = txtusername.Text.Trim
                    ' The password is re-encrypted from the box even when unchanged, because
                    ' btnUpdate_Click filled the box with the decrypted value.
                    update1.PassWord = co.Encrypt(txtpassword.Password, True)
                    update1.Name = txtname.Text.Trim
                    update1.Family = txtfamily.Text.Trim
                    If O1.IsChecked = True Then
                        update1.UserType = 1
                    ElseIf O2.IsChecked = True Then
                        update1.UserType = 2
                    End If
                    Dim op1 = db.SaveChanges
                    Dim act = PersianMessageBox_Mhclass.Show("ویرایش با موفقیت انجام شد", "", MsgMhButton.OK, MsgMhIcon.None)
                Catch ex As Exception
                    ' The refused values are read back from the database, so later saves don't retry
                    ' them.
                    db.Entry(update1).Reload()
                    Dim res = PersianMessageBox_Mhclass.Show("ویرایش انجام نشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
                    Exit Sub
                End Try
            Catch ex As Exception
                Dim res = PersianMessageBox_Mhclass.Show("ویرایش انجام نشد", "", MsgMhButton.OK, MsgMhIcon.Warning)
                Exit Sub
            End Try
        End If
        ' Reached only after a successful insert or update, or with an unrecognized caption. Every
        ' failing check exits earlier and keeps the panel open.
        griddarj.Visibility = Windows.Visibility.Hidden
        loadgrid()
    End Sub
    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim select1 = DataGrid.SelectedItem
            ' The caption switches to update mode before the lookup, so it stays switched even
            ' when the lookup fails.
            btn.Content = "بروزرسانی"
            Dim oo As New CodingWindows
            Dim id As Long = TryCast(DataGrid.SelectedCells(0).Column.GetCellContent(select1), TextBlock).Text
            Dim k = db.Account.Where(Function(c) c.ID = id).Select(Function(c) c).FirstOrDefault
            txtusername.Text = k.UserName
            ' Both password boxes get the decrypted text, so the match check in btn_Click passes
            ' unless the user edits one of them.
            Dim hj = oo.Decrypt(k.PassWord, True)
            txtpassword.Password = hj
            txtpassword2.Password = hj
            txtname.Text = k.Name
            txtfamily.Text = k.Family
            ' Any type other than 1 or 2 is shown as O1, so saving without changing the choice
            ' writes type 1.
            If k.UserType = 1 Then
                O1.IsChecked = True
            ElseIf k.UserType = 2 Then
                O2.IsChecked = True
            Else
                O1.IsChecked = True
            End If
            griddarj.Visibility = Windows.Visibility.Visible
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("ابتدا سطر مورد نظر خود را انتخاب کنید", "", MsgMhButton.OK, MsgMhIcon.Warning)
        End Try



    End Sub
    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        ' Emptying txt1 raises TextChanged, so search runs again with an empty filter.
        txt1.Text = ""
    End Sub

    Private Sub txtusername_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles txtusername.PreviewTextInput
        ' The pattern is unanchored, so input passes if any of its characters is an ASCII letter,
        ' digit or space. For a single keystroke, "a" is kept and "ش" is dropped.
        If Not Regex.IsMatch(e.Text, "[a-zA-Z0-9 ]+") Then

            e.Handled = True

        End If
    End Sub
End Class
