' Fills a driver form from the stored record and from the road-transport organisation's online
' service, then writes the form back to the Driver table. Loading runs ReceiveSazman first. In
' update mode it then saves at once through btn_Click; otherwise it fetches the organisation
' photo. Driver_form is shared state: UpdateServer chooses between update and insert, id_driver
' names the record and receives the saved ID, and bi_sazman1 receives the photo. One context, db,
' both reads the driver and saves it, so the entity found while loading is the one that gets
' saved.
Imports System.Windows
Imports MhclassLib

Partial Public Class DriverAdd
    ''' <summary>
    ''' Lives as long as the control; btn_Click saves everything this context tracks, including the
    ''' driver ReceiveSazman found.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' ReceiveSazman must finish before btn_Click so that an update saves the merged stored and
    ''' organisation values; in update mode the control saves and closes its window without waiting
    ''' for the user.
    ''' </summary>
    Private Async Sub UserControl_Loaded_1(sender As Object, e As RoutedEventArgs)
        Await ReceiveSazman()
        If (Driver_form.UpdateServer) Then
            btn_Click(sender, e)
        Else
            ' Only a new driver has its photo fetched here; in update mode the window is already
            ' closed by this point.
            ReceiveImgSazman()
        End If

    End Sub


    Private Async Sub btnCheckShomareHooshmand_Click(sender As Object, e As RoutedEventArgs)
        ' This is only a blank check; a number made only of spaces passes and reaches the service
        ' trimmed to empty.
        If txtShomareHooshmand.Text = "" Then
            PersianMessageBox_Mhclass.Show("برای دریافت اطلاعات راننده از سازمان ورود شماره هوشمند راننده اجباری است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        Await ReceiveSazman()
    End Sub

    ''' <summary>
    ''' Asks the organisation for the driver with the smart number in the box and fills the form.
    ''' Opened to update a driver (Driver_form.UpdateServer), the form first shows that driver as
    ''' stored, so what the organisation leaves blank keeps the stored value. With no number it does
    ''' nothing.
    ''' </summary>
    Private Async Function ReceiveSazman() As Task
        ' Stored values fill the form only while the box is empty, so a later click after the user
        ' types a number does not overwrite their edits.
        If Driver_form.UpdateServer And txtShomareHooshmand.Text = "" Then
            Dim d = db.Driver.Find(CInt(Driver_form.id_driver))
            txtShomareHooshmand.Text = d.ShomareHooshmand
            txtCodeMelli.Text = d.CodeMelli
            txtShomareParvande.Text = d.ShomareParvande
            txtName.Text = d.Name
            txtFamily.Text = d.Family
            txtFatherName.Text = d.FatherName
            txtTarikhTavalod.Text = d.TarikhTavalod
            txtShahrMahalTavalod.Text = d.ShahrMahalTavalod
            txtShomareShenasname.Text = d.ShomareShenasname
            txtMahalSodoorShenasname.Text = d.MahalSodoorShenasname
            txtShahrMahalSokoonat.Text = d.ShahrMahalSokoonat
            txtAddress.Text = d.Address
            txtmob.Text = d.ShomareMobile
            ' TypeDriver is stored as 1-based text: "3" gives Val 3, minus 1 is 2, which selects
            ' the third item; a blank or non-numeric value gives -1, which clears the selection.
            comboTypeDriver.SelectedIndex = Val(d.TypeDriver) - 1
            txtNoveGavahiname.Text = d.TypeGavahiname
            txtShomareGavahiname.Text = d.ShomareGavahiname
            txtshahrsodoorgavahiname.Text = d.MahalSodoorGavahiname
            txtshahrsodoorgavahiname.Tag = d.Codeshahrsodoorgavahiname
            txtSodoorCartHooshmand.Text = d.SodoorCartHooshmand
            txtPayanEtebarCartHooshmand.Text = d.PayanEtebarCartHooshmand
            txtCodeCartSalamat.Text = d.CodeCartSalamat
            txtTarikhEtebarKartSalamat.Text = d.TarikhEtebarKartSalamat
            txtShomareBime.Text = d.ShomareBime
            txtShobeBime.Text = d.ShobeBime
            R1.IsChecked = d.Status = True
            R2.IsChecked = d.Status = False
        End If
        ' In add mode with no number typed, it returns without calling the service.
        If txtShomareHooshmand.Text = "" Then Return
        busyIndicator.IsBusy = True
        ' Item1 is the driver record and Item2 an error text that is empty on success; the busy
        ' indicator is cleared before either path is taken.
        Dim Info = Await Sazman.DriverInf(txtShomareHooshmand.Text.Trim())
        busyIndicator.IsBusy = False
        Dim err$ = Info.Item2
        ' On error the form keeps whatever it already shows, stored or typed.
        If err <> "" Then
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbNewLine & vbNewLine & err, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Sazman.Abort()
            busyIndicator.IsBusy = False
            Return
        End If
        Dim InfDriver As Sazman.Str_Driver = Info.Item1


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
        ' The mobile box is filled from the service's Tel field, and btn_Click saves it to
        ' ShomareMobile.
        If (InfDriver.Tel <> "") Then txtmob.Text = InfDriver.Tel
        ' Only codes 1 to 4 move the selection, to index code minus 1; any other value, such as 0
        ' from an empty string, keeps the current choice.
        Select Case Val(InfDriver.TypeDriver)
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
        ' The city code is carried in the Tag of the city box rather than as text, and btn_Click
        ' saves it from there.
        If (InfDriver.Codeshahrsodoorgavahiname <> "") Then txtshahrsodoorgavahiname.Tag = InfDriver.Codeshahrsodoorgavahiname
        If (InfDriver.SodoorCartHooshmand <> "") Then txtSodoorCartHooshmand.Text = InfDriver.SodoorCartHooshmand
        If (InfDriver.PayanEtebarCartHooshmand <> "") Then txtPayanEtebarCartHooshmand.Text = InfDriver.PayanEtebarCartHooshmand
        If (InfDriver.CodeCartSalamat <> "") Then txtCodeCartSalamat.Text = InfDriver.CodeCartSalamat
        If (InfDriver.TarikhEtebarKartSalamat <> "") Then txtTarikhEtebarKartSalamat.Text = InfDriver.TarikhEtebarKartSalamat
        If (InfDriver.ShomareBime <> "") Then txtShomareBime.Text = InfDriver.ShomareBime
        If (InfDriver.bime <> "") Then txtShobeBime.Text = InfDriver.bime


        ' Unlike the text fields, status has no blank check, so every successful reply sets one of
        ' the radio buttons.
        If Convert.ToBoolean(InfDriver.Status) Then
            R1.IsChecked = True
        Else
            R2.IsChecked = True
        End If
        Me.UpdateLayout()

    End Function

    ''' <summary>
    ''' Saves the form as a new driver, or over the driver being updated (Driver_form.id_driver),
    ''' puts the saved driver's ID in Driver_form.id_driver and closes the window that hosts this control.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        ' Update mode reuses the driver the context already tracks under that ID; otherwise Add
        ' returns a new entity, whose ID is read only after SaveChanges.
        Dim d = If(Driver_form.UpdateServer, db.Driver.Find(CInt(Driver_form.id_driver)), db.Driver.Add(New Driver))
        d.ShomareHooshmand = txtShomareHooshmand.Text.Trim()
        d.CodeMelli = txtCodeMelli.Text
        d.ShomareParvande = txtShomareParvande.Text
        d.Name = txtName.Text
        d.Family = txtFamily.Text
        d.FatherName = txtFatherName.Text
        d.TarikhTavalod = txtTarikhTavalod.Text
        d.ShahrMahalTavalod = txtShahrMahalTavalod.Text
        d.ShomareShenasname = txtShomareShenasname.Text
        d.MahalSodoorShenasname = txtMahalSodoorShenasname.Text
        d.ShahrMahalSokoonat = txtShahrMahalSokoonat.Text
        d.Address = txtAddress.Text
        d.ShomareMobile = txtmob.Text
        ' This reverses the load mapping: index 2 is stored as "3", and no selection (-1) is
        ' stored as "0".
        d.TypeDriver = (comboTypeDriver.SelectedIndex + 1).ToString()
        d.TypeGavahiname = txtNoveGavahiname.Text
        d.ShomareGavahiname = txtShomareGavahiname.Text
        d.MahalSodoorGavahiname = txtshahrsodoorgavahiname.Text
        d.Codeshahrsodoorgavahiname = txtshahrsodoorgavahiname.Tag
        d.SodoorCartHooshmand = txtSodoorCartHooshmand.Text
        d.PayanEtebarCartHooshmand = txtPayanEtebarCartHooshmand.Text
        d.CodeCartSalamat = txtCodeCartSalamat.Text
        d.TarikhEtebarKartSalamat = txtTarikhEtebarKartSalamat.Text
        d.ShomareBime = txtShomareBime.Text
        d.ShobeBime = txtShobeBime.Text
        d.Status = R1.IsChecked
        db.SaveChanges()
        ' The ID is passed back through Driver_form so it can still be read after the window
        ' closes.
        Driver_form.id_driver = d.ID.ToString
        Window.GetWindow(Me).Close()
    End Sub

    ''' <summary>
    ''' Loads the organisation's photo of the driver with the smart number in the box into
    ''' Driver_form.bi_sazman1, from the address in ConfigApp.ServiceJpgDriver as
    ''' EstelamDriver.ReceiveImgSazman does. Without a number, or on any failure, it is left as it was.
    ''' </summary>
    Private Sub ReceiveImgSazman()
        If txtShomareHooshmand.Text = "" Then Exit Sub
        Try
            ' The service address is stored encrypted; once decrypted, its JsonName placeholder is
            ' replaced by the untrimmed number. Any failure, including an empty ConfigApp table,
            ' is swallowed by the empty Catch.
            Dim address = CodingWindows.Decrypt(db.ConfigApp.FirstOrDefault().ServiceJpgDriver, True).Replace("JsonName", txtShomareHooshmand.Text)
            ' BitmapImage loads the picture from the absolute web address; the shared field is
            ' replaced only if construction succeeds.
            Driver_form.bi_sazman1 = New BitmapImage(New Uri(address, UriKind.Absolute))
        Catch ex As Exception
        End Try
    End Sub

End Class
