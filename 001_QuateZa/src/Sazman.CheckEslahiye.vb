' Queries a remote service for a real person by national code and turns the reply into a status
' triple. A client is built with credentials passed through CodingWindows.Decrypt, opened, awaited
' for the inquiry and closed, and then a detail text is assembled from the reply's fields. Each
' fault kind adds to a separate validation text, and the Finally block hands the client to
' AbortUnlessClosed.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Web.Services.Protocols
Imports System.Windows.Forms.LinkLabel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports QuateZa.SazmanService
Imports QuateZa.DocSazmanService


Partial Public Class Sazman

    Private Shared Async Function Check_Eslahiye_RealAsync(National_Code As String) As Threading.Tasks.Task(Of Tuple(Of String, String, Boolean))
        Dim error_validation As String = ""
        Dim error_detailed As String = ""
        Dim result As Boolean = False
        ' Starts as Nothing so the Finally block can still run if the constructor throws.
        Dim client As TRNServiceClient = Nothing
        Try
            'step=0.3
            Log("Check_Eslahiye_Real beging.")

            client = New TRNServiceClient(Sazman.binding, Sazman.adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)

            client.Open()
            'با توجه به نام ملی موارد لازم برای نمایش فرد در سامانه برده میشود
            'step=1
            Dim _Return As New InquiryResultCnt()

            _Return = Await client.Inquiry_RealPersonAsync(National_Code)

            client.Close()
            'step=2
            If _Return.IsSuccessful Then
                result = True
                error_detailed &= "اطلاعات از سامانه فراخوانی شد." & vbCrLf
            Else
                result = False
                error_detailed &= "اطلاعات در سامانه موجود نبود."
            End If
            ' The status label is added whether or not the inquiry succeeded, so on failure the
            ' text still carries the reply's warning and error descriptions.
            error_detailed &= "وضعیت کارت : "
            ' In VB a Nothing string compares equal to "", so a missing name is skipped by the
            ' first test already.
            If _Return.Name <> "" AndAlso Not IsNothing(_Return.Name) Then error_detailed &= "" & _Return.Name & " "
            If _Return.LastName <> "" AndAlso Not IsNothing(_Return.LastName) Then error_detailed &= "" & _Return.LastName & " "
            If _Return.FullAddress <> "" AndAlso Not IsNothing(_Return.FullAddress) Then error_detailed &= _Return.FullAddress & " "
            If _Return.WarningDesc <> "" Then error_detailed &= _Return.WarningDesc & " "
            If _Return.ErrorDesc <> "" Then error_detailed &= _Return.ErrorDesc & " "
        Catch exValidation As FaultException(Of ValidationFault)
            Dim ex = exValidation
            ' A validation fault can carry several items, and each becomes one line of code and
            ' description.
            For Each value In ex.Detail.ValidaitonFaultItems
                error_validation &= value.ErrorCode & " " & value.ErrorDescription.ToString & vbCrLf
            Next

        Catch exAccessControly As FaultException(Of AccessControlFault)
            Dim ex = exAccessControly

            error_validation &= ex.Message & " "
        Catch exServiceInternal As FaultException(Of ServiceInternalFault)
            Dim ex = exServiceInternal
            error_validation &= ex.Message & " "

        Catch ex As FaultException
            error_validation &= ex.Message & " "

        Catch ex As Exception
            error_validation &= ex.Message & " "
        Finally
            AbortUnlessClosed(client)
        End Try

        ' Result is set only from a returned reply.
        Return New Tuple(Of String, String, Boolean)(error_detailed, error_validation, result)
    End Function

End Class
