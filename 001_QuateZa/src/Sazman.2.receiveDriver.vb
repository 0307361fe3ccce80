' Another version of the driver lookup, kept out of the build: it reads
' DriverInfo members and calls an operation (GetDriverPersianBirthDateAsync) that the service
' proxy does not have, and fills Str_Driver fields that do not exist. DriverInf (Sazman.DriverInf.vb) is built.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Security
Imports System.Windows.Input
Imports System.Net.Http
Imports System.Security.Cryptography.X509Certificates
Imports QuateZa.SazmanService

Partial Public Class Sazman
    ''' <summary>
    ''' Looks up a driver by smart card number on the organisation's service. It returns the driver
    ''' together with the error text gathered along the way. An unknown card gives a Nothing driver
    ''' and a warning. Any fault is caught and its message appended, so callers should check Item2
    ''' before using Item1.
    ''' </summary>
    Public Shared Async Function receiveDriver(ByVal SmartCardNumber As String) As Task(Of Tuple(Of Str_Driver, String))
        Dim str_Driver As Str_Driver = Nothing
        Dim striError As String = ""
        Dim client As SazmanService.TRNServiceClient = Nothing
        Try
            Dim smartCardNumberVal As String = SmartCardNumber
            Call WriteToLogFile("در حال اتصال به سازمان بار...")
            client = New SazmanService.TRNServiceClient(Binding, Adress)
            ' The stored credentials are decrypted here and set before Open, because the channel
            ' takes them when it opens.
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()
            Dim information As New DriverInfo()

            information = Await client.GetDriverBySmartCardNoAsync(smartCardNumberVal)

            ' This method treats a Nothing reply as an unknown card number: it adds the warning
            ' and leaves the driver Nothing.
            If information Is Nothing Then
                striError += "اخطار : شماره هوشمند راننده وجود ندارد!"
            Else
                str_Driver.CartHooshmand = Convert.ToString(information.CardNumber.ToString)
                str_Driver.Name = Convert.ToString(information.FirstName & " " & information.LastName)
                str_Driver.Code = Convert.ToString(information.DutyCode)
                str_Driver.CodeMeli = Convert.ToString(information.NationalCode)
                str_Driver.Mobile = Convert.ToString(information.Mobile)
                str_Driver.Telephone = Convert.ToString(information.MobileNumber)
                str_Driver.Avatag = Convert.ToString(information.Carriage)
                str_Driver.Coorporation = Convert.ToString(information.AgencyDutyTitle)
                str_Driver.NoveKart = Convert.ToString(information.DriverCardType)
                str_Driver.ModirFaaliat = Convert.ToString(information.AgentName)

                ' The birth date needs a second call keyed by both the card number and the
                ' national code, so it only runs after the main lookup has returned a driver.
                Dim ff = Await client.GetDriverPersianBirthDateAsync(Convert.ToString(information.CardNumber.ToString), Convert.ToString(information.NationalCode))
                ' The parts are joined with no zero padding, so year 1360, month 5, day 3 gives
                ' "1360/5/3".
                str_Driver.TarikhTavaloed = Convert.ToString(ff.Year & "/" & ff.Month & "/" & ff.Day)
            End If
        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim FaultMessage As FaultException(Of SazmanService.ValidationFault) = ex
            ' A validation fault can carry several items, and each one becomes its own "code -->
            ' description" line.
            For Each item In FaultMessage.Detail.ValidaitonFaultItems
                striError &= item.ErrorCode & " --> " & item.ErrorDescription.ToString & vbCrLf
            Next
        Catch ex As FaultException(Of SazmanService.AccessControlFault)
            Dim FaultMessage As FaultException(Of SazmanService.AccessControlFault) = ex
            striError &= FaultMessage.Message & vbCrLf
        Catch ex As FaultException(Of SazmanService.ServiceInternalFault)
            Dim FaultMessage As FaultException(Of SazmanService.ServiceInternalFault) = ex
            striError &= FaultMessage.Message & vbCrLf
        Catch ex As FaultException
            Dim FaultMessage As FaultException = ex
            striError &= FaultMessage.Message & vbCrLf
        Catch ex As Exception
            ' The catch-all turns any other failure, such as a network error, into text, so the
            ' method never throws to its caller.
            striError &= ex.Message & vbCrLf
        Finally
            ' Finally runs on every path, so the client goes to AbortUnlessClosed even when it is
            ' still Nothing because construction failed.
            AbortUnlessClosed(client)
        End Try

        Return New Tuple(Of Str_Driver, String)(str_Driver, striError)
    End Function
End Class
