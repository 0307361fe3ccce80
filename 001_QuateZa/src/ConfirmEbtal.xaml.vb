' Shows a modal dialog for one Barnameh record and returns the text typed into txtotp and txttozih
' to the caller. ShowDialog splits its input into three '#'-separated values and keeps them in
' fields for the button handlers to read, so it must run before any of them. The OTP button sends
' shHavale to Sazman.otpSMS. When the reply carries a fixed confirmation phrase, the Barnameh row
' matching shBarnameh and serialBarnameh gets EbtalSazman set and is saved through the shared
' Csms.db context.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib.PersianMessageBox_Mhclass
Imports MhclassLib.PersianMessageBox_Mhclass.MsgMhButton
Imports MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon
Imports NobatClient.NobatWebService

Public Class ConfirmEbtal

    ''' <summary>
    ''' Handed back through ShowDialog's ByRef TextResult; it stays empty unless the confirm button
    ''' filled it.
    ''' </summary>
    Protected m_ReturnText As String = ""
    Protected betweenform_sms As Csms.betweenform_sms
    Protected confirm As Boolean
    Protected isclickcancel As Boolean = False

    Protected shBarnameh As String = ""
    Protected serialBarnameh As String = ""
    Protected shHavale As String = ""
    Protected TextResultApp As String = ""

    Public Overloads Function ShowDialog(ret As String, ByRef TextResult As String) As System.Windows.Forms.DialogResult
        Mouse.OverrideCursor = Nothing

        ' Needs at least three '#'-separated parts or the indexing below throws; "12#3#45" gives
        ' shBarnameh "12", serialBarnameh "3" and shHavale "45".
        Dim data = ret.Split("#".ToCharArray())

        txtsubject.Content = "برنامه تحت کد " & data(0) & " با سریال " & data(1) & " برای حواله کد " & data(2)
        shBarnameh = data(0)
        serialBarnameh = data(1)
        shHavale = data(2)

        Dim asDiglog As Boolean? = MyBase.ShowDialog()
        TextResult = m_ReturnText
        ' The cancel button sets DialogResult to True, so the caller gets Cancel; closing by the
        ' confirm button or Escape leaves it unset, so the caller gets None.
        Return If(DialogResult.GetValueOrDefault(), System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.None)
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        DialogResult = True
        m_ReturnText = ""
        isclickcancel = True
        Me.Close()
    End Sub

    Private Sub DialogInput_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim x As Boolean = Me.txttozih.Focus
    End Sub

    Private Sub btnDefault_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim mm As String = ""
        ' Produces "otp#description#" with a trailing '#'.
        mm = txtotp.Text & "#" & txttozih.Text & "#"
        m_ReturnText = mm
        ' The wait cursor outlives the dialog until something resets it, as ShowDialog does when
        ' it opens.
        Mouse.OverrideCursor = Cursors.Wait
        Me.Close()
    End Sub

    Private Sub ConfirmChangeBuyer_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Async Sub btnotp_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim text As Tuple(Of String, String) = Await Sazman.otpSMS(shHavale, 2)
        ' A non-empty Item2 is treated as the service's error, and Item1 is then ignored.
        If text.Item2 <> "" Then
            Dim asd12 = MhclassLib.PersianMessageBox_Mhclass.Show("خطا: " & text.Item2.ToString, "", MsgMhButton.OK, MsgMhIcon.Error)
        Else

            Dim errSave As String = ""
            Try
                ' Only a reply containing this exact phrase marks the record; any other reply is
                ' just displayed.
                If (text.Item1.ToString.Contains("دریافت تاییدیه تغییر برنامه بیمار")) Then

                    ' Matches on both number and serial and takes the first hit.
                    Dim badterin As Barnameh = (From q In Csms.db.Barnameh
                                                Where q.ShomareBarnameh = Me.shBarnameh And q.SerialBarnameh = Me.serialBarnameh
                                                Select q).FirstOrDefault

                    If badterin Is Nothing Then
                        errSave = "فاقد اطلاعات سند"
                    Else
                        badterin.EbtalSazman = True
                        Csms.db.SaveChanges()
                    End If
                End If
            Catch ex As Exception
                errSave = ex.Message
            End Try
            ' A failed lookup or save shows the error instead of the reply.
            If errSave <> "" Then
                Dim asd2 = MhclassLib.PersianMessageBox_Mhclass.Show("خطا: " & errSave, "", MsgMhButton.OK, MsgMhIcon.Error)
            Else
                Dim asd = MhclassLib.PersianMessageBox_Mhclass.Show(text.Item1.ToString, "", MsgMhButton.OK, MsgMhIcon.Information)
            End If

        End If

    End Sub
End Class
