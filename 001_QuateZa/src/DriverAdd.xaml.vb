Imports System.Windows
Imports MhclassLib

Partial Public Class DriverAdd
    ''' <summary>
    ''' ReceiveSazman is awaited so it finishes before either btn_Click or ReceiveImgSazman runs.
    ''' </summary>
    Private Async Sub UserControl_Loaded_1(sender As Object, e As RoutedEventArgs)
        Await ReceiveSazman()
        ' Driver_form.UpdateServer chooses the branch, and only one of the two ever runs.
        If (Driver_form.UpdateServer) Then
            btn_Click(sender, e)
        Else
            ReceiveImgSazman()
        End If

    End Sub


    Private Async Sub btnCheckShomareHooshmand_Click(sender As Object, e As RoutedEventArgs)
        ' Only a fully empty box is rejected. Whitespace alone passes and is sent as an empty
        ' string after Trim.
        If txtShomareHooshmand.Text = "" Then
            PersianMessageBox_Mhclass.Show("برای دریافت اطلاعات راننده از سازمان ورود شماره هوشمند راننده اجباری است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        busyIndicator.IsBusy = True
        Dim Info = Await Sazman.DriverInf(txtShomareHooshmand.Text.Trim())
        busyIndicator.IsBusy = False
        ' A non-empty Item2 means failure, and Item1 is then never read.
        Dim err$ = Info.Item2
        If err <> "" Then
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbNewLine & vbNewLine & err, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            ' Sazman.Abort is called only on the error path.
            Sazman.Abort()
            busyIndicator.IsBusy = False
            Exit Sub
        End If
        Dim InfDriver As Sazman.Str_Driver = Info.Item1


        ' A field is copied only when the service returned non-empty text, so blanks from the
        ' service leave what the form already holds.
        If (InfDriver.CodeMelli <> "") Then txtCodeMelli.Text = InfDriver.CodeMelli
        If (InfDriver.ShomareParvande <> "") Then txtShomareParvande.Text = InfDriver.ShomareParvande
        If (InfDriver.Name <> "") Then txtName.Text = InfDriver.Name
        If (InfDriver.Family <> "") Then txtFamily.Text = InfDriver.Family
        If (InfDriver.FatherName <> "") Then txtFatherName.Text = InfDriver.FatherName
        If (InfDriver.TarikhTavalod <> "") Then txtTarikhTavalod.Text = InfDriver.TarikhTavalod
        If (InfDriver.ShahrMahalTavalod <> "") Then txtShahrMahalTavalod.Text = InfDriver.ShahrMahalTavalod
        If (InfDriver.ShomareShenasname <> "") Then txtShomareShenasname.Text = InfDriver.ShomareShenasname
        If (InfDriver.MahalSodoorShenasname <> "") Then txtMahalSodoorShenasname.Text = InfDriver.MahalSodoorShenasname
        If (InfDriver.ShahrMahalSokoonat <> "") Then txtShahrMahalSokoonat.Text = InfDriver.ShahrMahalSokoonat
        If (InfDriver.Address <> "") Then txtAddress.Text = InfDriver.Address
        If (InfDriver.Tel <> "") Then txtmob.Text = InfDriver.Tel
        ' TypeDriver 1 to 4 maps to index value minus one, for example 3 gives 2. Any other value
        ' leaves the selection unchanged.
        Select Case InfDriver.TypeDriver
            Case 1
                comboTypeDriver.SelectedIndex = 0
            Case 2
                comboTypeDriver.SelectedIndex = 1
            Case 3
                comboTypeDriver.SelectedIndex = 2
            Case 4
                comboTypeDriver.SelectedIndex = 3
        End Select
        If (InfDriver.TypeGavahiname <> "") Then txtNoveGavahiname.Text = InfDriver.TypeGavahiname
        If (InfDriver.ShomareGavahiname <> "") Then txtShomareGavahiname.Text = InfDriver.ShomareGavahiname
        If (InfDriver.shahrsodoorgavahiname <> "") Then txtshahrsodoorgavahiname.Text = InfDriver.shahrsodoorgavahiname
        ' The city code goes into Tag beside the name in Text. An empty code keeps the previous
        ' Tag.
        If (InfDriver.Codeshahrsodoorgavahiname <> "") Then txtshahrsodoorgavahiname.Tag = InfDriver.Codeshahrsodoorgavahiname
        If (InfDriver.SodoorCartHooshmand <> "") Then txtSodoorCartHooshmand.Text = InfDriver.SodoorCartHooshmand
        If (InfDriver.PayanEtebarCartHooshmand <> "") Then txtPayanEtebarCartHooshmand.Text = InfDriver.PayanEtebarCartHooshmand
        If (InfDriver.CodeCartSalamat <> "") Then txtCodeCartSalamat.Text = InfDriver.CodeCartSalamat
        If (InfDriver.TarikhEtebarKartSalamat <> "") Then txtTarikhEtebarKartSalamat.Text = InfDriver.TarikhEtebarKartSalamat
        If (InfDriver.ShomareBime <> "") Then txtShomareBime.Text = InfDriver.ShomareBime
        If (InfDriver.bime <> "") Then txtShobeBime.Text = InfDriver.bime


        ' Status goes through Convert.ToBoolean, and anything read as false checks R2.
        If Convert.ToBoolean(InfDriver.Status) Then
            R1.IsChecked = True
        Else
            R2.IsChecked = True
        End If
        ' This forces a layout pass now so the form reflects the new values.
        Me.UpdateLayout()

    End Sub

End Class
