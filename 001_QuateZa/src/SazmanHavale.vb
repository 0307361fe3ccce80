Imports System.ServiceModel
Imports QuateZa.HavaleSazman

''' <summary>
''' Transfer orders (havale) and their consignments (bijak) on the organisation's WSCompany
''' service, at the address the settings hold for it. Every call sends the user name and password
''' stored for it, and returns its error text in the second item rather than throwing.
''' </summary>
Public Class SazmanHavale

    Private Shared client As WSCompanySoapClient

    ''' <summary>
    ''' One transfer order as the windows fill it; HavaleInsert sends it field by field.
    ''' </summary>
    Public Structure str_Havale
        Public AnyType As Integer
        Public DocWithOwningAndPlaceTransportation As String
        Public ShomareSanad As String
        Public AnbCode As String
        Public KarteHooshmandRanandeh As String
        Public KartHooshmandNavgan As String
        Public BargirPlateSerial As String
        Public BargirPlateNo As String
        Public TarikheSanad As String
        Public ShomareMelliFerestandeh As String
        Public NameFerestandeh As String
        Public FamileFerestandeh As String
        Public ShomareMelliGirandeh As String
        Public NameGirandeh As String
        Public FamileGirandeh As String
        Public AdreseMaghsad As String
        Public Adresesender As String
        Public hooshmandYadak As String
        Public CodeMaghsad As Integer
        Public CodePostiMaghsad As String
        Public CodeMabdaa As Integer
        Public AnbCodeReceive As String
        Public HavaleBargashti As Boolean
        Public DriverPassword As String
        Public NavganPassword As String
        Public codemelliDriver1 As String
        Public TrafficLoad As Boolean
        Public IsRobari As Boolean
    End Structure

    ''' <summary>
    ''' A client for the address in the settings; over https the transport is protected.
    ''' </summary>
    Private Shared Function NewClient() As WSCompanySoapClient
        Dim address As New EndpointAddress(Sazman.co.SazmanHavaleOnlineWebserviceAddress)
        Dim binding As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue}
        If address.Uri.Scheme = Uri.UriSchemeHttps Then binding.Security.Mode = BasicHttpSecurityMode.Transport
        client = New WSCompanySoapClient(binding, address)
        Return client
    End Function

    Private Shared Function UserID() As String
        Return CodingWindows.Decrypt(Sazman.co.HavaleOnlineId, True)
    End Function

    Private Shared Function Password() As String
        Return CodingWindows.Decrypt(Sazman.co.HavaleOnlinePass, True)
    End Function

    ''' <summary>
    ''' Drops the connection of the call made last, so a call still waiting ends with its error text.
    ''' </summary>
    Public Shared Sub Abort()
        If client IsNot Nothing Then client.Abort()
    End Sub

    ''' <summary>
    ''' One call on a new client with the stored user: (its answer, "") or, when anything fails,
    ''' (failed, the error text).
    ''' </summary>
    Private Shared Async Function Ask(Of T)(callService As Func(Of WSCompanySoapClient, Task(Of T)), failed As T) As Task(Of Tuple(Of T, String))
        Dim value As T = failed
        Dim err As String = ""
        Dim c As WSCompanySoapClient = Nothing
        Try
            c = NewClient()
            Dim answer = Await callService(c)
            c.Close()
            value = answer
        Catch ex As Exception
            err = ex.Message
        Finally
            Sazman.AbortUnlessClosed(c)
        End Try
        Return New Tuple(Of T, String)(value, err)
    End Function

    ''' <summary>
    ''' Registers a transfer order. Returns (tracking code, error text, tracking code).
    ''' </summary>
    Public Shared Async Function HavaleInsert(h As str_Havale) As Task(Of Tuple(Of String, String, String))
        Dim r = Await Ask(Function(c) c.InsertIntroduceAsync(UserID(), Password(), New RcwIntroduceInfoCnt With {
                .AnyType = h.AnyType, .DocWithOwningAndPlaceTransportation = h.DocWithOwningAndPlaceTransportation,
                .ShomareSanad = h.ShomareSanad, .AnbCode = h.AnbCode, .KarteHooshmandRanandeh = h.KarteHooshmandRanandeh,
                .KartHooshmandNavgan = h.KartHooshmandNavgan, .BargirPlateSerial = h.BargirPlateSerial,
                .BargirPlateNo = h.BargirPlateNo, .TarikheSanad = h.TarikheSanad,
                .ShomareMelliFerestandeh = h.ShomareMelliFerestandeh, .NameFerestandeh = h.NameFerestandeh,
                .FamileFerestandeh = h.FamileFerestandeh, .ShomareMelliGirandeh = h.ShomareMelliGirandeh,
                .NameGirandeh = h.NameGirandeh, .FamileGirandeh = h.FamileGirandeh, .AdreseMaghsad = h.AdreseMaghsad,
                .Adresesender = h.Adresesender, .hooshmandYadak = h.hooshmandYadak, .CodeMaghsad = h.CodeMaghsad,
                .CodePostiMaghsad = h.CodePostiMaghsad, .CodeMabdaa = h.CodeMabdaa, .AnbCodeReceive = h.AnbCodeReceive,
                .HavaleBargashti = h.HavaleBargashti, .DriverPassword = h.DriverPassword, .NavganPassword = h.NavganPassword,
                .codemelliDriver1 = h.codemelliDriver1, .TrafficLoad = h.TrafficLoad, .IsRobari = h.IsRobari}), "")
        Return New Tuple(Of String, String, String)(r.Item1, r.Item2, r.Item1)
    End Function

    ''' <summary>
    ''' Cancels a transfer order. Returns (confirmation text, error text).
    ''' </summary>
    Public Shared Function EbtalHavale(traceCode As String) As Task(Of Tuple(Of String, String))
        Return Ask(Async Function(c)
                       Await c.CancelIntroduceAsync(UserID(), Password(), traceCode)
                       Return "حواله با کد رهگیری " & traceCode & " باطل شد"
                   End Function, "")
    End Function

    ''' <summary>
    ''' The consignments of a transfer order, one "label : value" line per field and a blank line
    ''' between consignments; "" when it has none. Returns (text, error text).
    ''' </summary>
    Public Shared Function HavaleBijak(traceCode As String) As Task(Of Tuple(Of String, String))
        Return Ask(Async Function(c)
                       Dim text As String = ""
                       For Each b In If(Await c.GetBijakInfo2Async(UserID(), Password(), traceCode), New BijakInfoCnt2() {})
                           If text <> "" Then text &= vbCrLf
                           text &= "کد بیجک : " & b.CodeBijak & vbCrLf &
                               "نوع بیجک : " & b.BijakType & vbCrLf &
                               "کد سند : " & b.CodeSanad & vbCrLf &
                               "تاریخ سند : " & b.TarikhSanad & vbCrLf &
                               "کد واحد شمارش : " & b.CodeVahedeShomaresh & vbCrLf &
                               "واحد شمارش : " & b.VahedeShomaresh & vbCrLf &
                               "شرح کالا : " & b.SharheKala & vbCrLf &
                               "کد کالا : " & b.CodeKala & vbCrLf &
                               "تعداد : " & b.Tedad & vbCrLf &
                               "وزن خالص : " & b.VazneKhales & vbCrLf &
                               "وزن ناخالص : " & b.VazneNaKhales & vbCrLf &
                               "وزن مخصوص : " & b.VazneMakhsoos & vbCrLf &
                               "مقدار طبیعی لیتر : " & b.MeghdareTabieiLitr & vbCrLf &
                               "شماره کانتینر : " & b.ShomareKantinar & vbCrLf &
                               "اندازه کانتینر : " & b.AndazeKantiner & vbCrLf
                       Next
                       Return text
                   End Function, "")
    End Function

    ''' <summary>
    ''' The state number the service holds for a transfer order, as text. Returns (state, error text).
    ''' </summary>
    Public Shared Function HavaleCurrentState(traceCode As String) As Task(Of Tuple(Of String, String))
        Return Ask(Async Function(c) (Await c.GetCurrentStateAsync(UserID(), Password(), traceCode)).ToString(), "")
    End Function

    ''' <summary>
    ''' The name of the loading place registered under a postal code in a county. Returns (name,
    ''' error text).
    ''' </summary>
    Public Shared Function GetSourcePlaceName(postCode As String, cityCode As Integer) As Task(Of Tuple(Of String, String))
        Return Ask(Function(c) c.GetSourcePlaceNameAsync(UserID(), Password(), postCode, cityCode), "")
    End Function

    ''' <summary>
    ''' Asks the service to send the driver a one-time password. Returns (the service's answer,
    ''' error text).
    ''' </summary>
    Public Shared Function CodeYekBarMasrafDriver(nationalID As String) As Task(Of Tuple(Of Boolean, String))
        Return Ask(Function(c) c.SendPasswordForDriverByNationalIDAsync(UserID(), Password(), nationalID), False)
    End Function

    ''' <summary>
    ''' Asks the service to send the vehicle's one-time password, by its smart card number. Returns
    ''' (the service's answer, error text).
    ''' </summary>
    Public Shared Function CodeYekBarMasrafNavgan(cardNo As String) As Task(Of Tuple(Of Boolean, String))
        Return Ask(Function(c) c.SendPasswordForFreighterBySmartCardNoAsync(UserID(), Password(), cardNo), False)
    End Function

End Class
