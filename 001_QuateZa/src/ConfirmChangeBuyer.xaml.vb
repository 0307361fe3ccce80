' Shows buyer and invoice fields from a "¾"-delimited record in an editable modal window and hands
' the edited values back as a new "¾"-delimited string. ShowDialog splits the record into the text
' boxes and radio buttons, then blocks until the window closes. The confirm button writes
' m_ReturnText and closes the window, while cancel or Escape leave m_ReturnText empty. That shared
' field alone decides the result: non-empty means OK and empty means Cancel.
Imports System.Windows
Imports System.Windows.Input

Public Class ConfirmChangeBuyer
    Public Sub New()
        InitializeComponent()
    End Sub

    Private defaultTypeApp As String
    Protected m_ReturnText As String = ""
    Protected betweenform_sms As Csms.betweenform_sms
    Protected confirm As Boolean
    Protected isclickcancel As Boolean = False
    Protected typeApp As String = "تایید اطلاعات خریدار"
    Protected emailsApp As String = ""
    Protected TextResultApp As String = ""

    Public Overloads Function ShowDialog(ByVal ret As String, ByRef TextResult As String) As Forms.DialogResult
        Mouse.OverrideCursor = Cursors.Arrow
        typeApp = Me.defaultTypeApp
        ' The record needs at least 22 fields, because index 21 is read; fields 18 and 19 are not
        ' shown anywhere.
        Dim arrret As String() = ret.Split("¾".ToCharArray())
        ' Field 21 selects one of three radio buttons; any other value leaves all three unchecked.
        If arrret(21) = "حقیقی" Then
            one.IsChecked = True
        ElseIf arrret(21) = "حقوقی" Then
            two.IsChecked = True
        ElseIf arrret(21) = "خارجی" Then
            three.IsChecked = True
        End If
        txtBuyerType.Text = arrret(0)
        txtBuyerNationalCode.Text = arrret(1)
        txtBuyerCompanyName.Text = arrret(2)
        txtBuyerFirstName.Text = arrret(3)
        txtBuyerLastName.Text = arrret(4)
        txtBuyerEconomicCode.Text = arrret(5)
        txtBuyerPostalCode.Text = arrret(6)
        txtInvoiceNumber.Text = arrret(7)
        txtInvoiceDate.Text = arrret(8)
        txtInvoicePattern.Text = arrret(9)
        txtInvoiceType.Text = arrret(10)
        txtInvoiceSubject.Text = arrret(11)
        txtInvoiceTime.Text = arrret(12)
        txtDescription.Text = arrret(13)
        txtTax17.Text = arrret(14)
        txtpaymentType.Text = arrret(15)
        txtCommodityCode.Text = arrret(16)
        txtUnitPrice.Text = arrret(17)
        ' An empty branch field defaults to "1".
        If arrret(20) = "" Then
            txtBuyerBranch.Text = "1"
        Else
            txtBuyerBranch.Text = arrret(20)
        End If
        Dim result = MyBase.ShowDialog()
        ' For example, confirming fills TextResult and returns OK, while cancelling returns Cancel
        ' with an empty TextResult.
        TextResult = m_ReturnText
        If m_ReturnText <> "" Then
            Return Forms.DialogResult.OK
        End If
        Return Forms.DialogResult.Cancel
    End Function
    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs)
        Me.DialogResult = True
        ' Clearing the text is what makes ShowDialog return Cancel, whatever DialogResult holds.
        m_ReturnText = ""
        isclickcancel = True
        Me.Close()
    End Sub

    Private Sub DialogInput_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim Result As Boolean = Me.btnDefault.Focus()
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As RoutedEventArgs)
        Dim str As String = ""
        ' The output has 19 fields: input fields 0 to 17 in order, then the branch at index 18
        ' rather than 20; field 21 is not returned.
        str = txtBuyerType.Text + "¾" + txtBuyerNationalCode.Text + "¾" + txtBuyerCompanyName.Text + "¾" + txtBuyerFirstName.Text + "¾" + txtBuyerLastName.Text + "¾" + txtBuyerEconomicCode.Text + "¾" + txtBuyerPostalCode.Text + "¾" + txtInvoiceNumber.Text + "¾" + txtInvoiceDate.Text + "¾" + txtInvoicePattern.Text + "¾" + txtInvoiceType.Text + "¾" + txtInvoiceSubject.Text + "¾" + txtInvoiceTime.Text + "¾" + txtDescription.Text + "¾" + txtTax17.Text + "¾" + txtpaymentType.Text + "¾" + txtCommodityCode.Text + "¾" + txtUnitPrice.Text + "¾" + txtBuyerBranch.Text
        m_ReturnText = str
        ' The wait cursor stays after the window closes, because ShowDialog only resets it to an
        ' arrow when the dialog next opens.
        Mouse.OverrideCursor = Cursors.Wait
        Me.Close()
    End Sub

    Private Sub ConfirmChangeBuyer_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' Escape closes without writing m_ReturnText, which is still empty on a first showing, so
        ' the caller gets Cancel.
        If e.Key = Input.Key.Escape Then
            Me.Close()
        End If
    End Sub
End Class
