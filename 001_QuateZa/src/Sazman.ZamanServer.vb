' Holds two calls to the same remote TRNServiceClient service: one reads the service's current
' date, and the other asks whether a bill of lading with a given serial and number exists. Both
' follow the same pattern as the three-argument inquiry in the other file. Each builds and
' authenticates a fresh client, opens it, awaits one call, closes it, and passes it to
' AbortUnlessClosed in Finally. Neither method throws to its caller; the result and the fault text
' come back together in a tuple, and an empty result string marks failure.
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

    ''' <summary>
    ''' Returns the service date as text in the first item and the collected error text in the
    ''' second; on failure the first item is empty.
    ''' </summary>
    Public Shared Async Function ZamanServer() As Task(Of Tuple(Of String, String))

        Dim res = ""
        Dim resErrors = ""
        Dim QuerySync As Boolean = False
        Dim client As TRNServiceClient = Nothing
        Try
            client = New TRNServiceClient(binding, adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()

            Dim CurrentDate = Await client.GetRmtoCurrentDateAsync()

            client.Close()

            res = CurrentDate.ToString()


        Catch ex As FaultException(Of ValidationFault)
            For Each item In ex.Detail.ValidaitonFaultItems
                resErrors = resErrors & item.ErrorCode & "-" & item.ErrorDescription.ToString & vbCrLf
            Next

        Catch ex As FaultException(Of AccessControlFault)
            ' The typed fault catches must stay ahead of plain FaultException and Exception,
            ' because VB runs the first Catch whose type matches; here only the message text is
            ' kept.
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

        Return New Tuple(Of String, String)(res, resErrors)

    End Function

    ''' <summary>
    ''' Overloads the inquiry in the other file through the String type of Q; this one checks for a
    ''' bill of lading instead and returns True or False together with the error text.
    ''' </summary>
    Public Shared Async Function GetInquiryInsurance(S As String, Q As String, P As String) As Task(Of Tuple(Of Boolean, String))

        Dim ResultStr = ""
        Dim resErrors = ""

        Dim Result As Boolean = False
        Dim client As TRNServiceClient = Nothing
        Try
            client = New TRNServiceClient(binding, adress)
            client.ClientCredentials.UserName.UserName = CodingWindows.Decrypt(co.BarnameOnlineId, True)
            client.ClientCredentials.UserName.Password = CodingWindows.Decrypt(co.BarnameOnlinePass, True)
            client.Open()

            ' CLng throws for a P that is not numeric or overflows a Long, such as abc; the
            ' general Exception catch takes it, so the caller gets False along with the conversion
            ' message.
            Dim _InquiryResult = Await client.CheckExistBillOfLadingBySerialAndNumberAsync(S, CLng(P))

            client.Close()

            ' Kept as text so the return can tell an empty string, meaning the call never
            ' completed, apart from a real answer.
            ResultStr = _InquiryResult

        Catch ex As FaultException(Of ValidationFault)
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

        ' Empty text yields False; otherwise CBool parses it, so the text True gives True.
        Return New Tuple(Of Boolean, String)(If(ResultStr = "", False, CBool(ResultStr)), resErrors)


    End Function

End Class
