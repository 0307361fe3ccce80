' Runs an insurance inquiry against the remote TRNServiceClient service and returns the message,
' the pin and any error text as a tuple of three strings, without throwing. Each call builds its
' own client, authenticates it and opens it, awaits one InquiryInsuranceAsync call, and closes it.
' The client is then passed to AbortUnlessClosed in Finally. Faults are merged into one
' CRLF-separated error string, the same pattern the ZamanServer file uses.
Imports QuateZa.SazmanService
Imports MD.PersianDateTime.Standard
Imports QuateZa.servicesms
Imports nl = QuateZa.servicesms
Imports rsnsms = QuateZa.rsnsms
Imports ippanels = QuateZa.ippanels
Imports MhClassLib
Imports System.ServiceModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports QuateZa.My
Imports System.Threading.Tasks
Imports Stimulsoft.Report.Chart
Imports Xceed.Wpf.Toolkit.Calculator
Imports System.Data.SqlClient
Imports System.Net.Http.Headers
Imports System.Runtime.CompilerServices
Imports tfl = QuateZa._2048133995078407502

Partial Public Class Sazman

    Public Shared Async Function GetInquiryInsurance(s As String, Q As InsuranceCompanyEnum, P As String) As Task(Of Tuple(Of String, String, String))

        Dim ResultStr = ""
        Dim Result As InquiryInsuranceResultCnt
        Dim resErrors = ""
        Dim QPin = ""
        ' Declared before Try and set to Nothing so the Finally block can reach it even when
        ' construction or opening throws.
        Dim client As TRNServiceClient = Nothing

        Try
            client = New TRNServiceClient(binding, adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()

            Dim _InquiryResult = Await client.InquiryInsuranceAsync(s, Q, P, False)

            Result = _InquiryResult

            QPin = Result.Pin.ToString()

            client.Close()

            ' A message of Done with pin 57 gives Done - 57, while QPin holds 57 alone.
            ResultStr = Result.Message & " - " & Result.Pin.ToString()

        Catch ex As FaultException(Of ValidationFault)
            ' Each item in a validation fault becomes one code-description line, so two items give
            ' two lines, each ending in CRLF.
            For Each item In ex.Detail.ValidaitonFaultItems
                resErrors = resErrors & item.ErrorCode & "-" & item.ErrorDescription.ToString & vbCrLf
            Next

        Catch ex As FaultException(Of AccessControlFault)
            resErrors = resErrors & ex.Message & vbCrLf

        Catch ex As FaultException(Of ServiceInternalFault)
            resErrors = resErrors & ex.Message & vbCrLf

        Catch ex As FaultException
            resErrors = resErrors & ex.Message & vbCrLf

        Catch ex As Exception
            resErrors = resErrors & ex.Message & vbCrLf
        Finally
            AbortUnlessClosed(client)
        End Try

        ' On any failure ResultStr and QPin stay empty, and only the third item holds text.
        Return New Tuple(Of String, String, String)(ResultStr, QPin, resErrors)


    End Function

End Class
