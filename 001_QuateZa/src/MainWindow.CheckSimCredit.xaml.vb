' Checks the SIM credit of the first company record through Csms.get_balance and returns True only
' when the count before any "/" is under 30000.
Partial Public Class MainWindow
    Inherits System.Windows.Window

    Private Async Function CheckSimCreditForSendSokhtForOneSystem_active() As Task(Of Boolean)
        Try
            Dim CompanyInfData = db.CompanyInf.Select(Function(a) a).FirstOrDefault

            Dim ret = Csms.get_balance(CompanyInfData.SazmanCode.ToString())
            Dim su As Long = 0
            If ret.success Then
                Dim qty As String
                Dim su_ind As String
                qty = ret.fq
                su_ind = ret.fq.IndexOf("/")
                If su_ind >= 0 Then
                    ' For "1200/5000" this keeps "1200", so su is 1200 and the function returns
                    ' True.
                    qty = ret.fq.Substring(0, su_ind)
                Else
                    qty = ret.fq
                End If
                su = Integer.Parse(qty)
                If su < 30000 Then
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        ' Reached when the balance call fails, when the count is 30000 or more, or on any
        ' exception, such as when there is no company row.
        Return False
    End Function
End Class
