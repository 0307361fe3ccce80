' Sends one record to the active insurer's web service and reports the outcome as three texts.
' Save finds the active TarifBime, looks up its InsuranceCompany for the service address, and
' opens a TISWebServiceClient over the BasicHttpBinding_ITISWebService binding. It passes the
' Str_Bime text fields converted to the numeric types the call needs, along with the online id and
' password that CodingWindows.Decrypt recovers from co. The result holds a display message, the
' error texts, and the reply text after "ok:" when that marker is present.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Net
Imports System.ServiceModel
Imports QuateZa.BimeService
Imports MhclassLib

''' <summary>
''' All calls share one database context and settings row, loaded when the type is first used.
''' </summary>
Public Class Bime

#Region "intial"

    Shared db As New QuateZaEntities
    ''' <summary>
    ''' co is read only once, so a change to ConfigApp after first use is not seen by later Save
    ''' calls.
    ''' </summary>
    Shared co As ConfigApp = db.ConfigApp.FirstOrDefault()

    ''' <summary>
    ''' One bill of lading as the insurer's Save takes it, every value as text.
    ''' </summary>
    Public Structure Str_Bime
        Public ShGharardad As String
        Public CodeDaftar As String
        Public SerialBarnameh As String
        Public ShomareBarnameh As String
        Public TarikhSodoor As String
        Public Saat As String
        Public NoveMahmoole As String
        Public VasileHaml As String
        Public NoveBasteBandi As String
        Public SenderNAme As String
        Public CitySend As String
        Public SenderAddress As String
        Public ReciveName As String
        Public CityGirandeh As String
        Public ReciveAddress As String
        Public ShomarePelak As String
        Public SerialPelak As String
        Public CityPelak As String
        Public ArzeshMahmoole As String
        Public KerayeBar As String
        Public HaghBimeDaryafti As String
        Public NameDriver As String
        Public OperatorBarnameh As String
        Public CodeEbtal As String
        Public Key As String
    End Structure



#End Region

#Region "send_data"
    ''' <summary>
    ''' Returns msg, Errors and simplemsg, in that order. If Open, the call or a CInt/CLng
    ''' conversion of a text field fails (for example CInt("12a")), the channel is aborted, msg
    ''' stays empty and the exception text goes into Errors.
    ''' </summary>
    Public Shared Async Function Save(data As Str_Bime) As Task(Of Tuple(Of String, String, String))


        Dim msg As String = ""
        Dim Errors As String = ""
        Dim simplemsg As String = ""
        Dim tuplRresult As Tuple(Of String, String, String)

        Dim activeTarif As TarifBime = Nothing
        Try
            ' The first tariff with Vaziat True is taken as the active insurer; none, or a query
            ' failure, returns early with only Errors set.
            activeTarif = (From x In db.TarifBime Where x.Vaziat = True).First
        Catch ex As Exception
            Errors = "بیمه ای به صورت فعال برای سیستم تعریف نشده است ، لطفا از قسمت بیمه مسئولیت یک بیمه را به طور فعال انتخاب کنید"
            tuplRresult = New Tuple(Of String, String, String)(msg, Errors, simplemsg)
            Return tuplRresult
        End Try

        Dim bimeCompany As InsuranceCompany = (From x In db.InsuranceCompany Where x.Id = activeTarif.Id_bime).FirstOrDefault()

        ' BasicHttpBinding with a name reads that binding section from the application
        ' configuration, so the name must exist there.
        Dim binding As New BasicHttpBinding("BasicHttpBinding_ITISWebService")
        Dim endpoint As New EndpointAddress(bimeCompany.WebServiceAddress)
        Dim channelFactory As New TISWebServiceClient(binding, endpoint)
        Try
            channelFactory.Open()

            Dim Result = Await channelFactory.SaveAsync(CodingWindows.Decrypt(co.BimeOnlineId, True), CodingWindows.Decrypt(co.BimeOnlinePass, True), data.ShGharardad, CInt(data.CodeDaftar), data.SerialBarnameh, CInt(data.ShomareBarnameh), data.TarikhSodoor, data.Saat, data.NoveMahmoole, data.VasileHaml, data.NoveBasteBandi, data.SenderNAme, data.CitySend, data.SenderAddress, data.ReciveName, data.CityGirandeh, data.ReciveAddress, data.ShomarePelak, data.SerialPelak, data.CityPelak, CLng(data.ArzeshMahmoole), CLng(data.KerayeBar), CLng(data.HaghBimeDaryafti), data.NameDriver, data.OperatorBarnameh, CInt(data.CodeEbtal), CInt(data.Key))
            Dim Result2 = Result
            channelFactory.Close()
            msg = "نام بیمه : " & activeTarif.NameBime & vbCrLf
            msg = msg & "شماره قرارداد بیمه : " & activeTarif.ShomareGharardad & vbCrLf & vbCrLf
            msg = msg & "نتیجه ارسال به سرور بیمه : " & Result2.ToString

            ' The reply is searched for "ok:" without regard to case. When it is found, simplemsg
            ' is the lowercased reply with each "ok:" replaced by a space and then trimmed, so
            ' "OK:12345" gives "12345"; otherwise simplemsg stays empty.
            Dim index As Integer = Result2.ToString.ToLower.IndexOf("ok:")
            If index = -1 Then
                simplemsg = ""
            Else
                simplemsg = Result2.ToLower.Replace("ok:", " ").Trim
            End If
        Catch ex As Exception
            channelFactory.Abort()
            Errors = Errors & ex.Message & vbCrLf
        End Try

        tuplRresult = New Tuple(Of String, String, String)(msg, Errors, simplemsg)
        Return tuplRresult
    End Function

#End Region


End Class
