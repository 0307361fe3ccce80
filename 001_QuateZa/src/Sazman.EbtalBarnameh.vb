' Reports a bill of lading as damaged to the remote TRN service, and looks up a freighter by smart
' card number. Each method builds a new TRNServiceClient from the shared Binding and Adress, sets
' credentials decrypted from stored settings, opens it and awaits one service call. Every kind of
' fault is turned into error text instead of being thrown. Each method returns a tuple that pairs
' its data with that error text, which stays empty unless a fault was caught or, in the lookup, no
' freighter came back.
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
    ''' The result tuple holds the success message, the accumulated error text, and a flag that is
    ''' True only when a validation fault carries error code 400150.
    ''' </summary>
    Public Shared Async Function EbtalBarnameh(ByVal ShomareBeyanname As String, ByVal JadvalKalaCode As String, Optional ByVal InvoiceNumber As String = "", Optional ByVal ShomareHavale As String = "") As Task(Of Tuple(Of String, String, Boolean))
        Dim DamagedReporting As Boolean = False
        ' Normalises the number by round-tripping it through Integer, so "00123" is sent as "123".
        ' This runs before the Try block, so non-numeric or out-of-range input throws to the
        ' caller instead of landing in the error text.
        ShomareBeyanname = CStr(CInt(ShomareBeyanname))
        Dim striError As String = ""
        Dim strShomarePRO As String = ""
        Dim client As SazmanService.TRNServiceClient = Nothing
        Try
            Call Log(My.Resources.str_SazmanConnection)
            client = New SazmanService.TRNServiceClient(Binding, Adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()
            ' The service reply itself is not read; reaching the next lines without a fault is
            ' what counts as success.
            Dim ress = Await client.RegisterBillOfLadingFormAsDamagedAsync(JadvalKalaCode, ShomareBeyanname, InvoiceNumber, ShomareHavale)

            client.Close()
            ' The success message is built only after Close returns, so any caught fault leaves it
            ' empty.
            strShomarePRO = " " & My.Resources.str_RequestNumber & ShomareBeyanname.ToString & "و شماره جواز " & JadvalKalaCode.ToString & " ثبت شد"
        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim FaultMessage As FaultException(Of SazmanService.ValidationFault) = ex
            ' Every validation item is appended as "code --> description" on its own line, so one
            ' fault can report several problems.
            For Each item In FaultMessage.Detail.ValidaitonFaultItems
                striError &= item.ErrorCode & " --> " & item.ErrorDescription.ToString & vbCrLf
                If item.ErrorCode = 400150 Then
                    DamagedReporting = True
                End If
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
            striError &= ex.Message & vbCrLf
        Finally
            ' Runs on every path, including after a successful Close, so the client is handed to
            ' AbortUnlessClosed whether or not the call failed.
            AbortUnlessClosed(client)
        End Try
        ' Clears any cursor override. Because every exception is caught above, this is reached
        ' after both success and failure.
        Mouse.OverrideCursor = Nothing
        Return New Tuple(Of String, String, Boolean)(strShomarePRO, striError, DamagedReporting)
    End Function
    ''' <summary>
    ''' Returns the freighter details with an empty error string on success. If a fault is caught or
    ''' the service returns no freighter, it returns the error text and the details as they were
    ''' left.
    ''' </summary>
    Public Shared Async Function NavganInf(ByVal SmartCardNumber As String) As Task(Of Tuple(Of Str_Navgan, String))
        Dim str_Freighter As Str_Navgan = Nothing
        Dim striError As String = ""
        Dim client As SazmanService.TRNServiceClient = Nothing
        Try
            Dim smartCardNumberVal As String = SmartCardNumber
            Call Log(My.Resources.str_SazmanConnection)
            client = New SazmanService.TRNServiceClient(Binding, Adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()
            Dim information As New FreighterInfo()
            information = Await client.GetFreighterBySmartCardNoAsync(smartCardNumberVal)

            ' A Nothing reply is not a fault, so it is reported through the resource message
            ' instead of a catch clause.
            If information Is Nothing Then
                striError += My.Resources.str_InvalidSmartCardNumber
            Else
                str_Freighter.CartHooshmand = Convert.ToString(information.CardNumber.ToString)
                str_Freighter.ShomarePelak = Convert.ToString(information.PlaqueNumber)
                str_Freighter.ShomareSerial = Convert.ToString(information.PlaqueSerialNumber)

                ' A missing or zero city code falls back to the resource placeholder code and
                ' name, instead of converting the service's values.
                If IsNothing(information.PlaqueCityCode) Or information.PlaqueCityCode = 0 Then
                    str_Freighter.codeMahalShomareGozari = My.Resources.str_CodeMahalShomareGozariPakeNashode
                    str_Freighter.MahalShomareGozari = My.Resources.str_MahalShomareGozariPakeNashode
                Else
                    str_Freighter.codeMahalShomareGozari = Convert.ToString(information.PlaqueCityCode)
                    str_Freighter.MahalShomareGozari = Convert.ToString(information.PlaqueCityName)
                End If

                str_Freighter.SalSakht = Convert.ToString(information.MadeYear)
                str_Freighter.TarikhEtebarMoayene = Convert.ToString(tarikhSplit(information.TARIKH_ETEBAR_MOAYENE_FANI))
                str_Freighter.MobileMalek = Convert.ToString(information.Mobile)
                str_Freighter.VIN = Convert.ToString(information.VINCode)
                str_Freighter.Status = Convert.ToString(information.IsActive)

                str_Freighter.NoveKeshande = Convert.ToString(information.LOADER_LINK_TYPE)
                str_Freighter.novepelak = Convert.ToString(information.PlaqueType)
                str_Freighter.novegavahiname = Convert.ToString(information.NOVE_GAVAHINAMEH)
                str_Freighter.YearType = Convert.ToString(information.YearType)
                str_Freighter.novenavgan = Convert.ToString(information.NOVE_NAVGAN_BARI)
                str_Freighter.Nove_bargir = Convert.ToString(information.LoadingTypeTitle)
                str_Freighter.Nove_bargir_id = Convert.ToString(information.BARGIR_ID)
            End If

        Catch ex As FaultException(Of SazmanService.ValidationFault)
            Dim FaultMessage As FaultException(Of SazmanService.ValidationFault) = ex
            ' Unlike the damaged report, no error code is singled out here; all validation items
            ' are only collected as text.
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
            striError &= ex.Message & vbCrLf
        Finally
            AbortUnlessClosed(client)
        End Try

        ' The freighter details and error text are returned together, so the caller gets whatever
        ' the service supplied along with any fault text.
        Return New Tuple(Of Str_Navgan, String)(str_Freighter, striError)
    End Function
End Class
