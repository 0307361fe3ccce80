' Shows a read-only summary of one bill record's trip status in a window. On load, the record ID
' is read from Tag, the Barnameh row is fetched through the entity context, and its number, dates,
' sender, driver, trip times and SMS confirmation fields are copied into text boxes. The receiver
' is reached in two steps: through the bill's first Barnameh_Kala child to that child's newest
' Barnameh_Girande row. Escape, the buttons and the image close the window, and mouse-down on the
' labels or rectangles drags it.
Imports System.Data
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports MhClassLib
Imports MD.PersianDateTime.Standard
Imports System.Tuple
Imports System.Threading.Thread
Imports QuateZa.BaseTypes


Public Class VaziatSafar
    ''' <summary>
    ''' One entity context, created with the window, serves every query the load handler runs.
    ''' </summary>
    Dim db As New QuateZaEntities
    Dim id_Sender As String
    Dim Type As String = ""


    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub txtcodehooshmand_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
        End If
    End Sub
    Private Sub EstelamNavgan_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Tag must hold a value convertible to an integer ID. A matching Barnameh row, a
        ' Barnameh_Kala child and a Barnameh_Girande row under that child must all exist, because
        ' each result is used without a Nothing check.
        Dim ID As Integer = Convert.ToInt32(Me.Tag)
        Dim Barname_SenderDate = db.Barnameh.Where(Function(p) p.ID = ID).FirstOrDefault
        txtshomarebarnameh.Text = Barname_SenderDate.ShomareBarnameh
        txttarikhsodoor.Text = Barname_SenderDate.TarikhSodoor
        txtserialbarname.Text = Barname_SenderDate.SerialBarnameh
        azmabda.Text = Barname_SenderDate.CitySend + vbCrLf + Barname_SenderDate.NameSend.ToString + " ," + Barname_SenderDate.FamilySend.ToString + " "
        azmabda.ToolTip = Barname_SenderDate.CitySend + vbCrLf + Barname_SenderDate.NameSend.ToString + " ," + Barname_SenderDate.FamilySend.ToString + " "

        Dim Barname_Reciverdate1 = (From p In db.Barnameh_Kala Where p.ParentID = Barname_SenderDate.ID).FirstOrDefault
        ' Ordering by descending ID picks the most recently inserted receiver, for example ID 9
        ' over ID 4 under the same Kala row.
        Dim Barname_Reciverdate = (From p In db.Barnameh_Girande Where p.ParentID = Barname_Reciverdate1.ID Order By p.ID Descending).FirstOrDefault
        bemaghsad.Text = Barname_Reciverdate.City + vbCrLf + Barname_Reciverdate.Name.ToString() + " ," + Barname_Reciverdate.Family.ToString() + " "
        bemaghsad.ToolTip = Barname_Reciverdate.City + vbCrLf + Barname_Reciverdate.Name.ToString() + " ," + Barname_Reciverdate.Family.ToString() + " "
        txtdrivername.Text = Barname_SenderDate.NameDriver1.ToString + " ," + Barname_SenderDate.FamilyDriver1.ToString + vbCrLf + Barname_SenderDate.CodeMelliDriver1.ToString + " "
        ' Each optional field is set in its own Try, so a failure on one leaves only that box
        ' empty while the rest still fill. For the sender confirmation, a failure leaves the box
        ' with its previous text instead.
        Try
            txtshoroosafar.Text = Barname_SenderDate.DriverTravelStarttime
        Catch ex As Exception
            txtshoroosafar.Text = ""
        End Try
        Try
            txtpayansafar.Text = Barname_SenderDate.DriverTravelEndtime
        Catch ex As Exception
            txtpayansafar.Text = ""
        End Try

        Try

            txtzamantahvil.Text = Barname_SenderDate.ReciverTahvilKala
        Catch ex As Exception
            txtzamantahvil.Text = ""

        End Try
        Try
            txtTimeSendSMSforSender.Text = Barname_SenderDate.TimeSendSMSforSender

        Catch ex As Exception
            txtTimeSendSMSforSender.Text = ""
        End Try

        Try
            txtSenderTaeidResult.Text = Barname_SenderDate.SenderTaeidResult
        Catch ex As Exception
        End Try
        Try
            txtTimeSendSMSforResiver.Text = Barname_SenderDate.TimeSendSMSforResiver
        Catch ex As Exception
            txtTimeSendSMSforResiver.Text = ""
        End Try
        Try
            txtReciverTaeidResult.Text = Barname_SenderDate.ReciverTaeidResult
        Catch ex As Exception
            txtReciverTaeidResult.Text = ""
        End Try
    End Sub
    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws unless the left mouse button is pressed, so that exception is ignored
        ' here and in the other drag handlers.
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub btnno_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
End Class
