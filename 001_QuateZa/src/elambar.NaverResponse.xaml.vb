' Declares plain data classes nested in the window class elambar, plus one shared helper that
' posts a text body over HTTP and returns the reply text. The classes have no behaviour of their
' own: they only group credentials, identifiers, route codes and signatures into named properties.
' PostRequestAsync switches the process to TLS 1.2, lowercases the URL, sends the body as UTF-8
' bytes and returns the reply with its surrounding double quotes removed.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Windows
Imports System.Windows.Markup

Partial Public Class elambar
    Inherits Window
    Implements IComponentConnector
    Partial Public Class return_naver_response2

        Public Property GoodID As String
        Public Property GoodxID As String
        Public Property CompanyID As String
        Public Property CompanyName As String
        Public Property UseShare As String
        ''' <summary>
        ''' Price is the only Decimal and Expired the only Boolean; amounts, weights, codes and
        ''' dates are all kept as strings, so callers must parse them before doing arithmetic or
        ''' comparisons.
        ''' </summary>
        Public Property Price As Decimal
        Public Property Amount As String

        Public Property Weight As String
        Public Property ShipmentType As String
        Public Property GoodType As String
        Public Property GoodDescription As String
        Public Property CityCode As String
        Public Property CityName As String
        Public Property StateCode As String
        Public Property StateName As String
        Public Property TargetCityCode As String
        Public Property TargetCityName As String
        Public Property TargetStateCode As String
        Public Property TargetStateName As String
        Public Property VehicleCapacityID As String
        Public Property VehicleCapacityName As String
        Public Property VehicleLoaderTypeID As String
        Public Property VehicleLoaderTypeName As String
        Public Property Status As String
        Public Property AllocationAccept As String
        Public Property CreditExtensionHour As String
        Public Property AllocationExpireDate As String
        Public Property AllocationExpireTime As String

        Public Property CurrentDate As String
        Public Property CurrentTime As String
        Public Property Expired As Boolean

    End Class
    ''' <summary>
    ''' Carries the login fields, the allocation ID and the Barnameh number, series, date, time and
    ''' code, plus inquiryId and sign.
    ''' </summary>
    Public Class setBarnamehInfoForAllocation

        Public Property address As String
        Public Property username As String
        Public Property token As String
        Public Property User As String
        Public Property Password As String
        Public Property AllocationID As String
        Public Property BarnamehNumber As String
        Public Property BarnamehSeries As String
        Public Property BarnamehDate As String
        Public Property BarnamehTime As String
        ''' <summary>
        ''' inquiryId and BarnamehCode are Long, so they read 0 when never set rather than Nothing.
        ''' </summary>
        Public Property inquiryId As Long
        Public Property BarnamehCode As Long
        ''' <summary>
        ''' Starts as an empty string, so an unset licence field is never Nothing.
        ''' </summary>
        Public Property licenseNr_etebar As String = ""
        Public Property sign As String
    End Class
    ''' <summary>
    ''' Holds the same login fields as setBarnamehInfoForAllocation, then the origin and target
    ''' state and city codes, the vehicle type and smart number, and the goods type.
    ''' </summary>
    Public Class checkDispatchExemptionsForCompany

        Public Property address As String
        Public Property username As String
        Public Property token As String
        Public Property User As String
        Public Property Password As String
        Public Property VehicleTypeCode As String
        Public Property StateCode As String
        Public Property CityCode As String

        Public Property TargetStateCode As String
        Public Property TargetCityCode As String
        Public Property VehicleSmartNumber As String
        Public Property GoodsTypeId As String
        Public Property InquiryId As Long
        Public Property BarnamehCode As Long
        Public Property licenseNr_etebar As String = ""
        Public Property Sign As String
    End Class


    ''' <summary>
    ''' Unlike the two classes above it has no address property; it identifies one allocation by
    ''' AllocationID.
    ''' </summary>
    Public Class getOneAllocationForCompany

        Public Property username As String
        Public Property token As String
        Public Property User As String
        Public Property Password As String
        Public Property AllocationID As String
        Public Property inquiryId As Long
        Public Property licenseNr_etebar As String = ""
        Public Property sign As String
    End Class
    ''' <summary>
    ''' Holds only InquiryId and Sign.
    ''' </summary>
    Public Class cancel_result
        Public Property InquiryId As Long
        Public Property Sign As String
    End Class

    Private Shared Async Function PostRequestAsync(url As String, body As String) As Task(Of String)
        ' SecurityProtocol is a process-wide setting, so it also applies to every later request
        ' made through ServicePointManager.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        Try
            ' The whole URL is lowercased, including its path and query, so any upper-case letters
            ' there are not sent as written.
            Dim requestUri As New Uri(url.ToLower())
            Dim request As WebRequest = WebRequest.Create(requestUri)
            request.Method = ""
            request.ContentType = ""
            Dim postData As String = "" & body & ""
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(postData)
            ' ContentLength uses the byte count rather than the string length, because a non-ASCII
            ' character takes more than one byte in UTF-8.
            request.ContentLength = bytes.Length
            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(bytes, 0, bytes.Length)
            ' The request stream is closed before GetResponse so that the body upload is finished.
            requestStream.Close()
            Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            Using reader As New StreamReader(response.GetResponseStream())
                Try
                    response = CType(request.GetResponse(), HttpWebResponse)
                Catch webEx As WebException
                    Dim errorText As String = New StreamReader(webEx.Response.GetResponseStream()).ReadToEnd().ToString()
                End Try
                Dim result As String = reader.ReadToEnd()
                ' Trim removes every leading and trailing double quote, so a reply of "abc" with
                ' its quotes comes back as abc, while quotes inside the text are kept.
                Return result.Trim(""""c)
            End Using
        Catch ex As Exception
            ' Any failure, including an error status that GetResponse raises as WebException,
            ' is passed on to the caller, so it is not mistaken for an empty reply.
            Throw
        End Try
    End Function
End Class
