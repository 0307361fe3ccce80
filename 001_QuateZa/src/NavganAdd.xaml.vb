' Edits one vehicle record through an Entity Framework context that lives as long as the control.
' In update mode the Loaded handler fills the boxes from the stored row. ReceiveSazman then asks
' Sazman.NavganInf for the vehicle by smart card number and overwrites the boxes with the reply.
' btn_Click writes the boxes back through the same context, records the saved Id in
' Navgan_form.id_navgan and closes the host window. The loader type travels from load or fetch to
' save in bargirid and bargirname, because no box shows it.
Imports System.Windows
Imports System.Data.Entity
Imports MhclassLib

Partial Public Class NavganAdd
    ''' <summary>
    ''' One context for the control's life, so the entity that btn_Click finds in update mode is
    ''' tracked and SaveChanges writes the edits to it.
    ''' </summary>
    Dim db As New QuateZaEntities
    Dim Codebargir As Boolean
    ''' <summary>
    ''' Set only by the Loaded handler or ReceiveSazman; if neither runs, btn_Click saves them as
    ''' Nothing.
    ''' </summary>
    Dim bargirname As String
    Dim bargirid As String
    Private Async Sub btnOk_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Await ReceiveSazman()
        ' In update mode the fetch and the save run one after the other. If ReceiveSazman returned
        ' early (empty number or an error reply), the save still writes what the boxes already
        ' hold.
        If Navgan_form.UpdateServer = True = True Then
            btn_Click(sender, e)
        End If
    End Sub

    Private Async Sub btnCartTaradod_Click(sender As Object, e As RoutedEventArgs)
        ' ReceiveSazman returns silently on an empty number, so this button shows an error first
        ' instead.
        If txtCartHooshmand.Text = "" Then
            PersianMessageBox_Mhclass.Show("برای دریافت اطلاعات ناوگان از سازمان ورود شماره هوشمند ناوگان اجباری است", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Return
        End If
        Await ReceiveSazman()
    End Sub

    ''' <summary>
    ''' Opened to update a vehicle (Navgan_form.UpdateServer), the form first shows that vehicle as
    ''' stored, so that neither the organisation's update nor a save blanks what it leaves out.
    ''' </summary>
    Private Sub NavganAdd_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If Navgan_form.UpdateServer Then
            ' id_navgan is kept as a string, so it is converted before the key lookup.
            Dim n = db.Navgan.Find(CInt(Navgan_form.id_navgan))
            txtCartHooshmand.Text = n.CartHooshmand
            txtShomarePelak.Text = n.ShomarePelak
            txtShomareSerial.Text = n.ShomareSerial
            txtMahalShomareGozari.Text = n.MahalShomareGozari
            txtMahalShomareGozari.Tag = n.CodeMahalShomareGozari
            txtSalSakht.Text = n.SalSakht
            txtTarikhEtebarMoayene.Text = n.TarikhEtebarMoayene
            txtMobileMalek.Text = n.MobileMalek
            txtVIN.Text = n.VIN
            txtnovenavgan.Text = n.NoveNavgan
            bargirid = n.TypeBargir_Id
            bargirname = n.TypeBargir
            R1.IsChecked = n.Status = True
            R2.IsChecked = n.Status = False
        End If
    End Sub

    ''' <summary>
    ''' Asks the organisation for the vehicle with the smart card number in the box and fills the
    ''' form. With no number it does nothing.
    ''' </summary>
    Private Async Function ReceiveSazman() As Task
        If txtCartHooshmand.Text = "" Then Return
        busyIndicator.IsBusy = True
        ' Item1 carries the vehicle fields and Item2 the error text; an empty Item2 means success.
        Dim tup = Await Sazman.NavganInf(txtCartHooshmand.Text.Trim)
        Dim tup1 = tup

        busyIndicator.IsBusy = False
        If tup1.Item2 <> "" Then
            PersianMessageBox_Mhclass.Show("خطاهای زیر رخ داده است" & vbCrLf & vbCrLf & tup1.Item2, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            ' On an error the boxes keep their previous values.
            Sazman.Abort()
            busyIndicator.IsBusy = False
            Return
        End If

        txtCartHooshmand.Text = tup1.Item1.CartHooshmand
        txtShomarePelak.Text = tup1.Item1.ShomarePelak
        txtShomareSerial.Text = tup1.Item1.ShomareSerial
        ' The place name and its code are replaced only when the reply has them, so values shown
        ' at load survive a partial reply.
        If tup1.Item1.MahalShomareGozari <> Nothing Then
            txtMahalShomareGozari.Text = tup1.Item1.MahalShomareGozari
        End If
        If tup1.Item1.codeMahalShomareGozari <> Nothing Then
            ' A code of "0" is stored in the Tag as the fixed code "99960000"; btn_Click saves the
            ' Tag as CodeMahalShomareGozari.
            If tup1.Item1.codeMahalShomareGozari = "0" Then
                txtMahalShomareGozari.Tag = "99960000"
            Else
                txtMahalShomareGozari.Tag = tup1.Item1.codeMahalShomareGozari
            End If
        End If
        txtSalSakht.Text = tup1.Item1.SalSakht
        txtTarikhEtebarMoayene.Text = tup1.Item1.TarikhEtebarMoayene
        txtMobileMalek.Text = tup1.Item1.MobileMalek
        txtVIN.Text = tup1.Item1.VIN
        bargirid = tup1.Item1.Nove_bargir_id
        bargirname = tup1.Item1.Nove_bargir
        Dim mmm As String = tup1.Item1.novenavgan
        ' Codes "1" to "4" map to display labels; any other code leaves the box's earlier text.
        If mmm = "1" Then
            txtnovenavgan.Text = "عمومی"
        ElseIf mmm = "2" Then
            txtnovenavgan.Text = "زیر20کیلومتر"
        ElseIf mmm = "3" Then
            txtnovenavgan.Text = "وانت بار"
        ElseIf mmm = "4" Then
            txtnovenavgan.Text = "منطقه آزاد"
        End If
        If Convert.ToBoolean(tup1.Item1.Status) Then
            R1.IsChecked = True
        Else
            R2.IsChecked = True
        End If

        UpdateLayout()
    End Function

    ''' <summary>
    ''' Saves the form as a new vehicle, or over the vehicle being updated (Navgan_form.id_navgan),
    ''' puts the saved vehicle's Id in Navgan_form.id_navgan and closes the window that hosts this control.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        ' In update mode this edits the tracked row; otherwise a new Navgan is added to the
        ' context and is inserted by SaveChanges.
        Dim n = If(Navgan_form.UpdateServer, db.Navgan.Find(CInt(Navgan_form.id_navgan)), db.Navgan.Add(New Navgan))
        n.CartHooshmand = txtCartHooshmand.Text.Trim()
        n.ShomarePelak = txtShomarePelak.Text
        n.ShomareSerial = txtShomareSerial.Text
        n.MahalShomareGozari = txtMahalShomareGozari.Text
        n.CodeMahalShomareGozari = txtMahalShomareGozari.Tag
        n.SalSakht = txtSalSakht.Text
        n.TarikhEtebarMoayene = txtTarikhEtebarMoayene.Text
        n.MobileMalek = txtMobileMalek.Text
        n.VIN = txtVIN.Text
        n.NoveNavgan = txtnovenavgan.Text
        n.TypeBargir_Id = bargirid
        n.TypeBargir = bargirname
        ' IsChecked is a nullable Boolean, so Status receives R1's state, which may be Nothing.
        n.Status = R1.IsChecked
        db.SaveChanges()
        ' Read after SaveChanges, so a new row's Id is the one the save produced.
        Navgan_form.id_navgan = n.Id.ToString
        ' Closes whichever window hosts this control.
        Window.GetWindow(Me).Close()
    End Sub

End Class
