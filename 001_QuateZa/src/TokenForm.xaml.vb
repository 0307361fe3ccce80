' Changes the serial of an existing Token row or registers a new token, using raw SQL on the
' shared MainWindow.conObj connection. Db1 is used only to read the first CompanyInf row, whose
' SazmanCode ties a token to the company. btn_Click runs a branch for each checked option, o1 for
' a serial change and o2 for a new token, and each branch first checks that its text boxes are
' filled. Every database step opens the shared connection just before its command and closes it
' after, and a final Close after each branch covers paths where an exception skipped the inner
' one.
Imports System.Windows
Imports System.Windows.Input
Imports MhclassLib

Public Class TokenForm
    Dim Db1 As New QuateZaEntities

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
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
    End Sub

    Private Sub VasileName_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Shows the company code and name from the first CompanyInf row, while btn_Click reads
        ' that row again and does not use these boxes.
        Dim mycompany = Db1.CompanyInf.FirstOrDefault
        txtcodesazman.Text = mycompany.SazmanCode
        txtnamecompany.Text = mycompany.Name
    End Sub

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        ' The two options are tested separately, so if both report checked, both branches run in
        ' one click.
        If o1.IsChecked = True Then
            ' Or evaluates both sides, and either blank box shows the error before anything
            ' touches the database.
            If txtcodemelliToken.Text = "" Or txtSerialJadidToken.Text = "" Then
                Dim result = PersianMessageBox_Mhclass.Show("لطفا تمامي فيلدها را پر كنيد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Else
                Dim Mycompany = Db1.CompanyInf.FirstOrDefault
                'ببينم اين شماره سريال براي كد ملي خودش ميزنه يا اين كدملي يكي ديگه ميزنه اين شماره سريال رو
                Try
                    ' The lookup matches the trimmed company code against CodeMeliToken and the
                    ' trimmed text of txtcodemelliToken against TokenSerials, so that box holds
                    ' the current serial to be replaced.
                    Dim findtoken = "select ID from [Token] where CodeMeliToken= @CodeMeliToken and TokenSerials=@TokenSerials"
                    Dim command As SqlClient.SqlCommand = New SqlClient.SqlCommand(findtoken, MainWindow.conObj)
                    command.Parameters.AddWithValue("@CodeMeliToken", Trim(Mycompany.SazmanCode))
                    command.Parameters.AddWithValue("@TokenSerials", Trim(txtcodemelliToken.Text))
                    MainWindow.conObj.Open()
                    Dim reader As SqlClient.SqlDataReader = command.ExecuteReader()
                    ' When no row matches, Read returns False and reading Item throws, which lands
                    ' in the outer catch and shows the same message as the Else branch.
                    reader.Read()
                    Dim myid = reader.Item("ID")
                    MainWindow.conObj.Close()
                    If Not IsNothing(myid) Then
                        Try
                            ' The update uses the same two trimmed keys as the lookup, so it
                            ' changes the rows the lookup could find and sets their serial to the
                            ' trimmed txtSerialJadidToken text.
                            Dim updatetoken = "update [Token] set TokenSerials= @NewTokenSerials where  CodeMeliToken= @CodeMeliToken and TokenSerials=@TokenSerials"
                            Dim command1 As SqlClient.SqlCommand = New SqlClient.SqlCommand(updatetoken, MainWindow.conObj)
                            command1.Parameters.AddWithValue("@NewTokenSerials", Trim(txtSerialJadidToken.Text))
                            command1.Parameters.AddWithValue("@CodeMeliToken", Trim(Mycompany.SazmanCode))
                            command1.Parameters.AddWithValue("@TokenSerials", Trim(txtcodemelliToken.Text))
                            MainWindow.conObj.Open()
                            If command1.ExecuteScalar() = 0 Then
                            End If
                            MainWindow.conObj.Close()
                            Dim result = PersianMessageBox_Mhclass.Show("شماره سريال توكن با موفقيت در بانك ويرايش شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                        Catch ex As Exception
                            Dim result = PersianMessageBox_Mhclass.Show("تعرفه مورد نظر ويرايش شد" & vbCrLf & "اما به مشكل برخوردي مجدد تلاش نماييد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                        End Try
                    Else
                        Dim result = PersianMessageBox_Mhclass.Show("شناسه توكن از قبل در بانك موجود نميباشد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    End If
                Catch ex As Exception
                    Dim result = PersianMessageBox_Mhclass.Show("شناسه توكن از قبل در بانك موجود نميباشد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                End Try
                ' Closing an already closed SqlConnection has no effect, so this call changes
                ' nothing on success and closes the connection when an exception left it open.
                MainWindow.conObj.Close()
            End If
        End If
        If o2.IsChecked = True Then
            If txtNameToken.Text = "" Or txtcodemelliToken2.Text = "" Or txtTokenSerial.Text = "" Then
                Dim result = PersianMessageBox_Mhclass.Show("لطفا تمامي فيلدها را پر كنيد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Else
                Dim Mycompany = Db1.CompanyInf.FirstOrDefault
                'اول ميبينيم اين شناسه اصلا براي اين كدملي توي بانك ثبت شده ياخير
                Try
                    ' Any existing row with this national code in CodeMeliToken2 stops the insert.
                    Dim finmyid = "select ID from [Token] where CodeMeliToken2= @CodeMeliToken"
                    Dim command As SqlClient.SqlCommand = New SqlClient.SqlCommand(finmyid, MainWindow.conObj)
                    command.Parameters.AddWithValue("@CodeMeliToken", Trim(txtcodemelliToken2.Text))
                    MainWindow.conObj.Open()
                    ' ExecuteScalar returns the first ID, or Nothing when no row matches, and VB
                    ' treats Nothing as 0 here, so an unknown code goes on to the insert, while an
                    ' existing row with ID 7 gives 7 <> 0 and stops it.
                    If command.ExecuteScalar() <> 0 Then
                        Dim result1 = PersianMessageBox_Mhclass.Show("شناسه سريال توكن ذكر شده براي كد ملي مورد نظر  پيش از اين در سيستم ثبت شده است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                        ' The connection is closed before Exit Sub because the Close after the Try
                        ' is skipped on this path.
                        MainWindow.conObj.Close()
                        Exit Sub
                    End If
                    MainWindow.conObj.Close()
                    Try
                        ' The new row stores the company's SazmanCode in CodeMeliToken and the
                        ' entered national code in CodeMeliToken2, the column that the duplicate
                        ' check reads.
                        Dim addToken = "insert into [token](CodeMeliToken,NameCompany,NameToken,TokenSerials,CodeMeliToken2) values(@CodeMeliToken,@NameCompany,@NameToken,@TokenSerials,@CodeMeliToken2)"
                        Dim command1 As SqlClient.SqlCommand = New SqlClient.SqlCommand(addToken, MainWindow.conObj)
                        command1.Parameters.AddWithValue("@CodeMeliToken", Mycompany.SazmanCode.ToString)
                        ' A null company name is stored as an empty string.
                        command1.Parameters.AddWithValue("@NameCompany", If(Mycompany.Name, ""))
                        command1.Parameters.AddWithValue("@NameToken", txtNameToken.Text)
                        command1.Parameters.AddWithValue("@TokenSerials", txtTokenSerial.Text)
                        command1.Parameters.AddWithValue("@CodeMeliToken2", txtcodemelliToken2.Text)
                        MainWindow.conObj.Open()
                        Dim reader2 As Integer = command1.ExecuteNonQuery()
                        MainWindow.conObj.Close()
                        Dim result = PersianMessageBox_Mhclass.Show("توكن جديد با موفقيت در سيستم ثبت شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
                    Catch ex As Exception
                        Dim result = PersianMessageBox_Mhclass.Show("تعرفه مورد نظر ويرايش شد" & vbCrLf & "اما به مشكل برخوردي مجدد تلاش نماييد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    End Try
                Catch ex As Exception
                    ' Failures in the duplicate check show the exception text itself, unlike the
                    ' fixed messages used elsewhere in this handler.
                    Dim result = PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                End Try
                MainWindow.conObj.Close()
            End If
        End If
    End Sub
End Class
