Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
''' <summary>
''' Sends one waybill record to a remote JSON API for a specific province. SendBarnameh checks the
''' company code, builds the request body with table, and attaches a bearer token. It gets a token
''' from gettoken when none is stored, or when the server rejects the current one. All three methods
''' are Shared and open their own QuateZaEntities context, so state passes between them only through
''' the database row ConfigApp.tokenk.
''' </summary>
Public Class ServiceKanoonEsfahan
    Dim safinetokencount As Integer = 0
    ''' <summary>
    ''' Returns a status string: "200" or "201" on success, an exception message, or one of two
    ''' Persian error messages (token missing, or company code not matching the city code).
    ''' Idbarnameh picks the Barnameh row. A non-empty statusmain overrides the computed
    ''' cancellation code that table writes into the "Code" column. On an authorization failure the
    ''' method fetches a new token and calls itself again with the same arguments.
    ''' </summary>
    Public Shared Function SendBarnameh(Idbarnameh As Long, statusmain As String) As String
        ' A fresh context on every call means a recursive retry rereads ConfigApp, and so sees the
        ' token that gettoken has just saved in its own context.
        Dim entity As New QuateZaEntities
        ' Both lookups take the first row with no filter, so ConfigApp and CompanyInf are each
        ' expected to hold one row. If either table is empty, config or companyinfo is Nothing and
        ' the member accesses below throw outside any Try.
        Dim config As ConfigApp = entity.ConfigApp.Select(Function(a) a).FirstOrDefault
        Dim companyinfo As CompanyInf = entity.CompanyInf.Select(Function(a) a).FirstOrDefault
        ' The first two characters of SazmanCode act as a province prefix. Substring(0, 2)
        ' requires at least two characters and throws on a shorter code.
        Dim codeostan As String = companyinfo.SazmanCode.ToString.Substring(0, 2)
        ' The send proceeds for code "4102" or any code starting with "42". For example, "4201"
        ' passes through the prefix, "4102" passes by exact match, and "4105" fails both tests. An
        ' empty kanoonservice also blocks the send, because the decrypted settings below come from
        ' it.
        If (companyinfo.SazmanCode = "4102" Or codeostan = "42") And companyinfo.kanoonservice <> "" Then
            ' The decrypted setting is a "*"-separated list. Element 0 is the base URL and is
            ' concatenated directly with the path, so it must end with a slash. gettoken uses
            ' elements 1 and 2 as credentials.
            Dim data1 As String() = CodingWindows.Decrypt(companyinfo.kanoonservice, True).Split("*")
            Dim request As WebRequest = WebRequest.Create(data1(0) & "api/Bar/barnameh")
            request.Method = "POST"
            request.ContentType = "application/json"
            ' Json.NET serializes a DataTable as an array of row objects keyed by column name. The
            ' body is therefore a one-element array whose keys are exactly the column names
            ' defined in table.
            Dim jsonData As String = JsonConvert.SerializeObject(table(Idbarnameh, statusmain))
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(jsonData)
            ' ContentLength is the UTF-8 byte count, not the string length. The Persian text in
            ' the row takes several bytes per character, so using jsonData.Length would truncate
            ' the body. It must be set before GetRequestStream is called.
            request.ContentLength = bytes.Length
            ' tokenk caches the last bearer token between runs. When it is empty, a token is
            ' fetched now. The returned value is used directly, because gettoken saves it through
            ' a different context and this config instance still holds the old empty value.
            If config.tokenk = "" Then
                Dim token As String = gettoken()
                If token = "error" Then
                    Return "توکن یافت نشد"
                Else
                    request.Headers.Add("Authorization", "Bearer " & token)
                End If
            Else
                request.Headers.Add("Authorization", "Bearer " & config.tokenk)
            End If

            ' The body is written and the stream closed before GetResponse. The request is not
            ' sent until the stream is closed.
            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(bytes, 0, bytes.Length)
            requestStream.Close()
            Dim ResponseApi As WebResponse
            Try
                ' For HTTP error statuses such as 401 or 500, GetResponse throws WebException
                ' instead of returning. Server rejections are therefore handled in the Catch,
                ' while a 2xx reply continues below.
                ResponseApi = request.GetResponse()
            Catch ex As WebException
                ' A WebException without a Response means no HTTP reply arrived, such as a
                ' connection or name-resolution failure. The only information is the exception
                ' message.
                If ex.Response Is Nothing Then
                    Return ex.Message.ToString
                End If
                Dim content As String = New StreamReader(ex.Response.GetResponseStream()).ReadToEnd().ToString()
                ' The rejection is recognized by text in the error body, in English or Persian,
                ' not by the status code. Any other error body falls through to return the
                ' exception message.
                If content.Contains("Authorization has been denied for this request") Or content.Contains("شما به این قسمت دسترسی ندارید") Then
                    ' After a successful refresh the stored token is new, so the recursive call
                    ' finds a non-empty tokenk and sends the same waybill with it. A failed
                    ' refresh stops with the token-missing message, without retrying.
                    Dim newtoken As String = gettoken()
                    If newtoken = "error" Then Return "توکن یافت نشد"
                    ' Assigning to the function name sets the return value, and Exit Function then
                    ' leaves with it. This is equivalent to returning the recursive call's result.
                    SendBarnameh = SendBarnameh(Idbarnameh, statusmain)
                    Exit Function
                End If
                SendBarnameh = ex.Message.ToString
                Exit Function
            End Try
            requestStream = ResponseApi.GetResponseStream()
            Dim reader = New StreamReader(requestStream)
            Dim json As String = reader.ReadToEnd()
            ' Without a target type, DeserializeObject returns a Json.NET token. For an object
            ' body it is a JObject, and objResponseobj("Code") is a late-bound lookup of the
            ' "Code" property. A body of literal null gives Nothing and takes the Else branch.
            Dim objResponseobj As Object = JsonConvert.DeserializeObject(json)
            If Not IsNothing(objResponseobj) Then
                ' Success returns the code itself as text. Callers receive "200" or "201", not a
                ' separate success flag.
                If objResponseobj("Code") = 200 Or objResponseobj("Code") = 201 Then
                    Return CType(objResponseobj("Code"), String)
                ElseIf objResponseobj("Code") = 401 Then
                    Dim newtoken As String = gettoken()
                    If newtoken = "error" Then
                        Return "توکن یافت نشد"
                    Else
                        Dim newbar As String = SendBarnameh(Idbarnameh, statusmain)
                        Return newbar
                    End If
                End If
            Else
                ' A body that deserializes to Nothing is reported with the same message as a
                ' missing token.
                Return "توکن یافت نشد"
            End If
        Else
            Return "کد سازمان با کدشهر سازگار نیست"
        End If
    End Function

    ''' <summary>
    ''' Requests a bearer token with HTTP Basic credentials taken from the decrypted company
    ''' setting. On a 200 or 201 reply it saves the token to ConfigApp.tokenk and returns it. Every
    ''' other outcome, including any exception from the database, decryption, network or parsing,
    ''' returns the literal "error", which SendBarnameh tests for.
    ''' </summary>
    Public Shared Function gettoken() As String
        Try
            Dim entity As New QuateZaEntities
            Dim config As ConfigApp = entity.ConfigApp.Select(Function(a) a).FirstOrDefault
            Dim companyinfo As CompanyInf = entity.CompanyInf.Select(Function(a) a).FirstOrDefault
            ' The same "*"-separated setting as in SendBarnameh: element 0 is the base URL, and
            ' elements 1 and 2 form the credential pair.
            Dim data1 As String() = CodingWindows.Decrypt(companyinfo.kanoonservice, True).Split("*")
            Dim request As WebRequest = WebRequest.Create(data1(0) & "AuthServices/gettoken")
            request.Method = "POST"
            ' The two parts are joined with "^" rather than the usual ":" before Base64 encoding.
            ' For example, parts "u" and "p" give "u^p", which encodes to "dV5w" and is sent as
            ' "Basic dV5w".
            Dim credentials As String = data1(1) & "^" & data1(2)
            credentials = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(credentials))
            request.Headers.Add("Authorization", "Basic " & credentials)

            ' The stream is opened and closed without writing, so the POST goes out with an empty
            ' body. Everything the server needs is in the Authorization header.
            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Close()
            ' A non-success HTTP status makes GetResponse throw. The outer Catch turns that into
            ' "error", the same as a rejected login.
            Dim ResponseApi As WebResponse = request.GetResponse()


            requestStream = ResponseApi.GetResponseStream()


            Dim reader = New StreamReader(requestStream)
            Dim json As String = reader.ReadToEnd()

            Dim objResponseobj As Object = JsonConvert.DeserializeObject(json)
            If Not IsNothing(objResponseobj) Then
                ' The reply carries its own status in "Code" and the token string in "Data". Only
                ' 200 and 201 count as success.
                Select Case objResponseobj("Code")
                    Case 200, 201
                        config.tokenk = objResponseobj("Data")
                        ' Saving here is what lets later SendBarnameh calls, including its
                        ' recursive retries, find the token in ConfigApp without calling this
                        ' method again.
                        entity.SaveChanges()
                        Return objResponseobj("Data")
                    Case Else
                        Return "error"
                End Select
            End If
        Catch ex As Exception
            Return "error"
        End Try
        ' Reached only when the reply body deserializes to Nothing.
        Return "error"
    End Function

    ''' <summary>
    ''' Builds the request payload: a DataTable with one row, whose column names become the JSON
    ''' keys. Columns added without a type are String. Values from the Barnameh record, its latest
    ''' recipient, its goods rows and the company's ModirFanni fill the row. Each read sits in its
    ''' own Try, so a missing record, a missing recipient or an unconvertible value leaves a default
    ''' ("", 0 or False) in that column instead of failing the whole payload.
    ''' </summary>
    Public Shared Function table(Idbarnameh As Long, statusmain As String) As DataTable
        ' The column list fixes the complete key set and order of the JSON object. Adding,
        ' renaming or retyping a column changes what the server receives.
        Dim dt As New DataTable("Barnameh_Insert")
        ' Typed columns convert what is assigned to them. An unconvertible or out-of-range value
        ' throws inside the matching Try and falls back to the default there.
        Dim colIdBarnameh As DataColumn = dt.Columns.Add("Idbarnameh", GetType(ULong))
        Dim colCodeBarnameh As DataColumn = dt.Columns.Add("CodeBarnameh")
        Dim colShomareBarnameh As DataColumn = dt.Columns.Add("ShomareBarnameh", GetType(Long))
        Dim colSerialShomareBarnameh As DataColumn = dt.Columns.Add("SerialBarnameh")
        Dim colSaat As DataColumn = dt.Columns.Add("saat")
        Dim colTarikh As DataColumn = dt.Columns.Add("TarikhSodoor")
        Dim colCodeCompany As DataColumn = dt.Columns.Add("CodeOstan", GetType(Long))
        Dim colNameCompanySend As DataColumn = dt.Columns.Add("NameCompanySend")
        Dim colNameSend As DataColumn = dt.Columns.Add("NameSend")
        Dim colFamilySend As DataColumn = dt.Columns.Add("FamilySend")
        Dim colCodeMelliSend As DataColumn = dt.Columns.Add("CodeMelliSend")
        Dim colCodePostiSend As DataColumn = dt.Columns.Add("CodePostiSend")
        Dim colCitySend As DataColumn = dt.Columns.Add("CitySend")
        Dim colAddressSend As DataColumn = dt.Columns.Add("AddressSend")
        Dim colTelSend As DataColumn = dt.Columns.Add("TelSend")
        Dim colCodeOstanReceip As DataColumn = dt.Columns.Add("CodeOstanReceip", GetType(ULong))
        Dim colNameCompanyReceip As DataColumn = dt.Columns.Add("NameCompanyReceip")
        Dim colNameReceip As DataColumn = dt.Columns.Add("NameReceip")
        Dim colFmilyReceip As DataColumn = dt.Columns.Add("FamilyReceip")
        Dim colCodeMelliReceip As DataColumn = dt.Columns.Add("CodeMelliReceip")
        Dim colCodePostiReceip As DataColumn = dt.Columns.Add("CodePostiReceip")
        Dim colCityReceip As DataColumn = dt.Columns.Add("CityReceip")
        Dim colAddressReceip As DataColumn = dt.Columns.Add("AddressReceip")
        Dim colTelReceip As DataColumn = dt.Columns.Add("TelReceip")
        Dim colHooshmandDriver As DataColumn = dt.Columns.Add("HooshmandDriver1")
        Dim colNameDriver As DataColumn = dt.Columns.Add("NameDriver1")
        Dim colFamilyDriver1 As DataColumn = dt.Columns.Add("FamilyDriver1")
        Dim colCodeMelliDriver1 As DataColumn = dt.Columns.Add("CodeMelliDriver1")
        Dim colMobileDriver1 As DataColumn = dt.Columns.Add("MobileDriver1")
        Dim colShComapny1 As DataColumn = dt.Columns.Add("ShComapny")
        Dim colNameCity1 As DataColumn = dt.Columns.Add("NameCityDriver1")
        Dim colShomareBimeDriver1 As DataColumn = dt.Columns.Add("ShomareBimeDriver1")
        Dim colNameShBimeat1 As DataColumn = dt.Columns.Add("ShBimeat1")
        Dim colNameShGavahiname1 As DataColumn = dt.Columns.Add("ShGavahinameDriver1")
        Dim colNameCityGavahiname1 As DataColumn = dt.Columns.Add("CityGavahinameDriver1")
        Dim colHooshmandDriver2 As DataColumn = dt.Columns.Add("HooshmandDriver2")
        Dim colNameDriver2 As DataColumn = dt.Columns.Add("NameDriver2")
        Dim colFamilyDriver2 As DataColumn = dt.Columns.Add("FamilyDriver2")
        Dim colCodeMelliDriver2 As DataColumn = dt.Columns.Add("CodeMelliDriver2")
        Dim colMobileDriver2 As DataColumn = dt.Columns.Add("MobileDriver2")
        Dim colNameCompany2 As DataColumn = dt.Columns.Add("ShCompany2")
        Dim colNameCity2 As DataColumn = dt.Columns.Add("NameCityDriver2")
        Dim colShomareBimeDriver2 As DataColumn = dt.Columns.Add("ShomareBimeDriver2")
        Dim colshbimeat2 As DataColumn = dt.Columns.Add("Shbimeat2")
        Dim colNameShGavahiname2 As DataColumn = dt.Columns.Add("ShGavahinameDriver2")
        Dim colNameCityGavahiname2 As DataColumn = dt.Columns.Add("CityGavahinameDriver2")
        Dim colHooshmandVasile As DataColumn = dt.Columns.Add("HooshmandVasile")
        Dim colPelakMadeEnteghal As DataColumn = dt.Columns.Add("PelakVasile")
        Dim colSerialVasile As DataColumn = dt.Columns.Add("SerialVasile")
        Dim colCitySokhanVasile As DataColumn = dt.Columns.Add("CityPelakVasile")
        Dim colNameCompanyVasile As DataColumn = dt.Columns.Add("NameBargir")
        Dim colNameCityVasile As DataColumn = dt.Columns.Add("CityBargir")
        Dim colAddressVasile As DataColumn = dt.Columns.Add("AddressBargir")
        Dim colVinVasile As DataColumn = dt.Columns.Add("VinVasile")
        Dim colTypeVasile As DataColumn = dt.Columns.Add("TypeVasile", GetType(Integer))
        Dim colTarefeStandard As DataColumn = dt.Columns.Add("TarefeStandard")
        Dim colNoeKeraye As DataColumn = dt.Columns.Add("NoeKeraye")
        Dim colKerayePaye As DataColumn = dt.Columns.Add("KerayePaye", GetType(Long))
        Dim colPishKeraye As DataColumn = dt.Columns.Add("PishKeraye", GetType(Long))
        Dim colKolKeraye As DataColumn = dt.Columns.Add("KolKeraye", GetType(Long))
        Dim colEzafeKeraye As DataColumn = dt.Columns.Add("EzafeKeraye", GetType(Long))
        Dim colMeghdarKomisiom As DataColumn = dt.Columns.Add("MeghdarKomisiomKham", GetType(Long))
        Dim colHazineAnbarDari As DataColumn = dt.Columns.Add("HazineAnbarDari", GetType(Long))
        Dim colHaghSazman As DataColumn = dt.Columns.Add("HaghSazman", GetType(Long))
        Dim colHazineBaskool As DataColumn = dt.Columns.Add("HazineBaskool", GetType(Long))
        Dim colHazinePelomb As DataColumn = dt.Columns.Add("MablaghBime", GetType(Long))
        Dim colMoalafeGharardadBimegar As DataColumn = dt.Columns.Add("MoalafeGharardadBimegar")
        Dim colHazineTadilAzNazar As DataColumn = dt.Columns.Add("HazineTadilAzNazar", GetType(Long))
        Dim colHazineBargiri As DataColumn = dt.Columns.Add("HazineBargiri", GetType(Long))
        Dim colMaliat As DataColumn = dt.Columns.Add("MaliatKomisiomKham", GetType(Long))
        Dim colArzeshAfzoodeBime As DataColumn = dt.Columns.Add("ArzeshafzoodeBime", GetType(Long))
        Dim colEbtalSaz As DataColumn = dt.Columns.Add("Code", GetType(Integer))
        Dim colAmanatNashkas As DataColumn = dt.Columns.Add("AmanatNashkas")
        Dim colNerkhYed As DataColumn = dt.Columns.Add("NerkhYed")
        Dim colKerayePasAzResid As DataColumn = dt.Columns.Add("KerayePasAzResid", GetType(Boolean))
        Dim colMablaghDaryaftiDriver As DataColumn = dt.Columns.Add("MablaghDaryaftiDriver", GetType(Long))
        Dim colKasrAzKargozar As DataColumn = dt.Columns.Add("KasrAzKargozar", GetType(Long))
        Dim colKasrDroopi As DataColumn = dt.Columns.Add("KasrDroopi", GetType(Long))
        Dim colPadash As DataColumn = dt.Columns.Add("PayanKhadmat", GetType(Long))
        Dim colSahebAnbar As DataColumn = dt.Columns.Add("SahebAnbar")
        Dim colNobatDehi As DataColumn = dt.Columns.Add("NobatDehi")
        Dim colPersantKarmozd As DataColumn = dt.Columns.Add("PersantKarmozd", GetType(Long))
        Dim colNoeBarnameh As DataColumn = dt.Columns.Add("NoeBarnameh")
        Dim colBimeSales As DataColumn = dt.Columns.Add("BimeSales")
        Dim colPrintShode As DataColumn = dt.Columns.Add("PrintShode", GetType(Boolean))
        Dim colAddBimeSales As DataColumn = dt.Columns.Add("AddBimeSales", GetType(Short))
        Dim colTakhfifThird As DataColumn = dt.Columns.Add("TakhfifThird", GetType(Short))
        Dim colTakhfifLaghv As DataColumn = dt.Columns.Add("TakhfifLaghv", GetType(Short))
        Dim colTakhfifNagd As DataColumn = dt.Columns.Add("TakhfifNagd")
        Dim colTakhfifMontazer As DataColumn = dt.Columns.Add("TakhfifMontazer")
        Dim colMablaghBargashti As DataColumn = dt.Columns.Add("MablaghBargashti", GetType(Long))
        Dim colMablaghKarkard As DataColumn = dt.Columns.Add("MablaghKarkard", GetType(Long))
        Dim colMablaghSaierAnbari As DataColumn = dt.Columns.Add("MablaghSaierAnbari")
        Dim colMablaghSaierDarji As DataColumn = dt.Columns.Add("MablaghSaierDarji")
        Dim colCodeShahrFerestandeganeBarnameh As DataColumn = dt.Columns.Add("CodeShahrFerestandeganeBarnameh", GetType(Long))
        Dim colCodeCityReceip As DataColumn = dt.Columns.Add("CodeCityReceip", GetType(Long))
        Dim colCodeVasileNagliyeh As DataColumn = dt.Columns.Add("CodeVasileNagliyeh", GetType(Long))
        Dim colMablaghTakmilGhabz As DataColumn = dt.Columns.Add("MablaghTakmilGhabz", GetType(Long))
        Dim colCodeBargir As DataColumn = dt.Columns.Add("CodeBargir", GetType(Long))
        Dim colMablaghTakhfifArzeshAfzoode As DataColumn = dt.Columns.Add("MablaghTakhfifArzeshAfzoode", GetType(Long))
        Dim colMablaghKarbordiGhabz As DataColumn = dt.Columns.Add("MablaghKarbordiGhabz", GetType(Long))
        Dim colModatZamanBandari As DataColumn = dt.Columns.Add("ModatZamanBandari", GetType(Short))
        Dim colBargVaredeShodeBeGomrok As DataColumn = dt.Columns.Add("BargVaredeShodeBeGomrok")
        Dim colCodeShahrBargiriBargVared As DataColumn = dt.Columns.Add("CodeShahrBargiriBargVared")
        Dim colCodeShahrBargiriBarDar As DataColumn = dt.Columns.Add("CodeShahrBargiriBarDar")
        Dim colVazeiatBandari As DataColumn = dt.Columns.Add("VazeiatBandari")
        Dim colBimeSalesVoroodi As DataColumn = dt.Columns.Add("BimeSalesVoroodi")
        Dim colKalaAsli As DataColumn = dt.Columns.Add("KalaAsli")
        Dim colVaznKala As DataColumn = dt.Columns.Add("VaznKala", GetType(Long))
        Dim colTedadBasteBandiKala As DataColumn = dt.Columns.Add("TedadBasteBandiKala", GetType(Long))
        Dim colArzeshKala As DataColumn = dt.Columns.Add("ArzeshKala", GetType(Long))
        Dim colBarTerafiki As DataColumn = dt.Columns.Add("BarTerafiki", GetType(Boolean))
        Dim colBarAtashZa As DataColumn = dt.Columns.Add("BarAtashZa", GetType(Boolean))
        Dim colKalaEzafeTanzil As DataColumn = dt.Columns.Add("KalaEzafeTanzil", GetType(Boolean))
        Dim colCodeAnbardari As DataColumn = dt.Columns.Add("CodeAnbardari")
        Dim colNameBasteBandi As DataColumn = dt.Columns.Add("NameBasteBandi")
        Dim colNotaNaghlieh As DataColumn = dt.Columns.Add("NotaNaghlieh")
        Dim colCodeBandariMabda As DataColumn = dt.Columns.Add("CodeBandariMabda")
        Dim colCodeBandariMaghsad As DataColumn = dt.Columns.Add("CodeBandariMaghsad")
        Dim colCodeBarnamehRoobari As DataColumn = dt.Columns.Add("CodeBarnamehRoobari")
        Dim colCodeShomareGharardadBimegar As DataColumn = dt.Columns.Add("CodeShomareGharardadBimegar")
        Dim colNotaMahdodiat As DataColumn = dt.Columns.Add("NotaMahdodiat")
        Dim colZamanHavaleh As DataColumn = dt.Columns.Add("ZamanHavaleh")
        Dim colCodeKootaj As DataColumn = dt.Columns.Add("CodeKootaj")
        Dim colKootajMojoodi As DataColumn = dt.Columns.Add("KootajMojoodi")
        Dim colCodeKootajDar As DataColumn = dt.Columns.Add("CodeKootajDar")
        Dim colNameSendCoverBarnameh As DataColumn = dt.Columns.Add("NameSendCoverBarnameh")
        Dim colZamanKootaj As DataColumn = dt.Columns.Add("KootajZaman")
        Dim colModatZamanEmail As DataColumn = dt.Columns.Add("ModatZamanEmail")
        Dim colTedadBarNaghlieh As DataColumn = dt.Columns.Add("TedadBarNaghlieh", GetType(Short))
        Dim colisreturned As DataColumn = dt.Columns.Add("isreturned", GetType(Boolean))
        Dim colHazineCodeRahgiri As DataColumn = dt.Columns.Add("HazineCodeRahgiri", GetType(Long))
        Dim colKoutajCode As DataColumn = dt.Columns.Add("KoutajCode", GetType(Long))
        Dim colShGavahinameBarnameh As DataColumn = dt.Columns.Add("ShGavahinameBarnameh")
        Dim colCodePostiBarnameh As DataColumn = dt.Columns.Add("CodePostiBarnameh")
        Dim colNameModir As DataColumn = dt.Columns.Add("NameModir")
        Dim colMablaghCodeRahgiri As DataColumn = dt.Columns.Add("MablaghCodeRahgiri", GetType(Long))
        Dim colFamilySendBarnameh As DataColumn = dt.Columns.Add("FamilySendBarnameh")
        Dim colNameCityGhabz As DataColumn = dt.Columns.Add("NameCityGhabz")
        Dim colMablaghGheirSepordeh As DataColumn = dt.Columns.Add("MablaghGheirSepordeh", GetType(Long))
        Dim colMablaghDarAmad As DataColumn = dt.Columns.Add("MablaghDarAmad")
        Dim colBarNamehRoobari As DataColumn = dt.Columns.Add("BarNamehRoobari", GetType(Boolean))
        Dim colShomareGharardadBimeGar As DataColumn = dt.Columns.Add("ShomareGharardadBimeGar")
        Dim colCodeBimeGar As DataColumn = dt.Columns.Add("CodeBimeGar", GetType(UShort))
        Dim colNoBanglBargiri As DataColumn = dt.Columns.Add("NoBanglBargiri", GetType(ULong))
        Dim colCodeRahgiriBarnamehAsli As DataColumn = dt.Columns.Add("CodeRahgiriBarnamehAsli")
        Dim colTedadBarPalet As DataColumn = dt.Columns.Add("TedadBarPalet", GetType(UShort))
        Dim colNoeBima As DataColumn = dt.Columns.Add("NoeBima")
        Dim colPelakBargir As DataColumn = dt.Columns.Add("PelakBargir")
        Dim colSerialBargir As DataColumn = dt.Columns.Add("SerialBargir")
        Dim colNameSherkatBimeVasile As DataColumn = dt.Columns.Add("NameSherkatBimeVasile")
        Dim colBarNamehRavaniGavahiNameh As DataColumn = dt.Columns.Add("BarNamehRavaniGavahiNameh")
        Dim colCodeRahgiriHavale As DataColumn = dt.Columns.Add("CodeRahgiriHavale")
        Dim colCodeRahgiriParvane As DataColumn = dt.Columns.Add("CodeRahgiriParvane")
        Dim colKootajTarikh As DataColumn = dt.Columns.Add("KootajTarikh")
        Dim colCodeAFRahgiri As DataColumn = dt.Columns.Add("CodeAFRahgiri")
        Dim colPelakVasileAF As DataColumn = dt.Columns.Add("PelakVasileAF")
        Dim colNoBanglBargiriBargVared As DataColumn = dt.Columns.Add("NoBanglBargiriBargVared", GetType(Short))
        Dim colNoBanglBargiriBargDar As DataColumn = dt.Columns.Add("NoBanglBargiriBargDar", GetType(Short))
        Dim colSerialVasileAF As DataColumn = dt.Columns.Add("SerialVasileAF")
        Dim colBarnamehAF As DataColumn = dt.Columns.Add("BarnamehAF", GetType(Boolean))
        Dim colMablaghDaryaftiAF As DataColumn = dt.Columns.Add("MablaghDaryaftiAF", GetType(Long))
        Dim colkotajcodeAF As DataColumn = dt.Columns.Add("kotajcodeAF", GetType(Long))
        Dim colMablaghCodeRahgiriAF As DataColumn = dt.Columns.Add("MablaghCodeRahgiriAF", GetType(Long))
        Dim colMablaghGheirSepordehAF As DataColumn = dt.Columns.Add("MablaghGheirSepordehAF", GetType(Long))
        Dim colKootajmojoodiAF As DataColumn = dt.Columns.Add("KootajmojoodiAF", GetType(Long))
        Dim colZamanHavaleAF As DataColumn = dt.Columns.Add("ZamanHavaleAF")
        Dim colCodeKootajdarAF As DataColumn = dt.Columns.Add("CodeKootajdarAF", GetType(Long))
        Dim colKootajtarikhaAF As DataColumn = dt.Columns.Add("KootajtarikhaAF", GetType(Long))
        Dim colModatZamanEmailAF As DataColumn = dt.Columns.Add("ModatZamanEmailAF", GetType(Long))
        Dim colKootajzamanAF As DataColumn = dt.Columns.Add("KootajzamanAF")
        Dim colNameModirAF As DataColumn = dt.Columns.Add("NameModirAF")
        Dim colCodeRahgiriHavaleAF As DataColumn = dt.Columns.Add("CodeRahgiriHavaleAF")
        Dim colBarnamehAFn As DataColumn = dt.Columns.Add("BarnamehAFn", GetType(Boolean))
        Dim colNameShBima As DataColumn = dt.Columns.Add("BimeSazmanName")
        ' The row stays detached while it is filled and is added to the table only at the end.
        ' Columns never assigned would serialize as null.
        Dim dr As DataRow = dt.NewRow()
        Dim entity As New QuateZaEntities
        Dim companyinfo As CompanyInf = entity.CompanyInf.Select(Function(a) a).FirstOrDefault
        ' If no Barnameh has this ID, barnameh is Nothing. Every later barnameh.* read then throws
        ' NullReferenceException and its Catch stores the default, so an unknown ID still produces
        ' a full row of empty and zero values.
        Dim barnameh As Barnameh = entity.Barnameh.Where(Function(a) a.ID = Idbarnameh).Select(Function(a) a).FirstOrDefault
        Dim bargirande As Barnameh_Girande = Nothing
        ' listkala is just the first goods row, in whatever order the database returns, and
        ' supplies KalaAsli and NameBasteBandi. listbasteh is an unexecuted query, so each of the
        ' three summing loops below runs it against the database again.
        Dim listkala As Barnameh_Kala = entity.Barnameh_Kala.Where(Function(a) a.ParentID = Idbarnameh).FirstOrDefault
        Dim listbasteh As IQueryable(Of Barnameh_Kala) = entity.Barnameh_Kala.Where(Function(a) a.ParentID = Idbarnameh)
        Try

            ' When several recipient rows exist, the one with the highest ID is used. The Try
            ' matters when barnameh is Nothing: reading barnameh.ID for the query throws, and
            ' bargirande stays Nothing, so each recipient field takes its default.
            bargirande = entity.Barnameh_Girande.Where(Function(a) a.BarnamehID = barnameh.ID).OrderByDescending(Function(a) a.ID).FirstOrDefault
        Catch ex As Exception
        End Try

        ' The local ID is never sent. The column is always 0, converted into the ULong column.
        dr(colIdBarnameh) = Convert.ToInt64(0)
        Try
            dr(colCodeBarnameh) = barnameh.CodeRahgiriBarnameh
        Catch ex As Exception
            dr(colCodeBarnameh) = ""
        End Try
        Try
            ' Convert.ToInt64 throws for text that is not a whole number, and the Catch then sends
            ' 0. The same pattern applies to every numeric Barnameh field below.
            dr(colShomareBarnameh) = Convert.ToInt64(barnameh.ShomareBarnameh)
        Catch ex As Exception
            dr(colShomareBarnameh) = 0
        End Try
        Try
            dr(colSerialShomareBarnameh) = barnameh.SerialBarnameh
        Catch ex As Exception
            dr(colSerialShomareBarnameh) = ""
        End Try
        Try
            dr(colSaat) = barnameh.saat
        Catch ex As Exception
            dr(colSaat) = ""
        End Try
        Try
            dr(colTarikh) = barnameh.TarikhSodoor
        Catch ex As Exception
            dr(colTarikh) = ""
        End Try
        ' Columns with no local source get a fixed "" or 0 so that the key is still present in the
        ' JSON. The same applies to the other constant assignments throughout this method.
        dr(colCodeCompany) = 0
        dr(colNameCompanySend) = ""
        Try
            dr(colNameSend) = barnameh.NameSend
        Catch ex As Exception
            dr(colNameSend) = ""
        End Try
        Try
            dr(colFamilySend) = barnameh.FamilySend
        Catch ex As Exception
            dr(colFamilySend) = ""
        End Try
        Try
            dr(colCodeMelliSend) = barnameh.CodeMelliSend
        Catch ex As Exception
            dr(colCodeMelliSend) = ""
        End Try
        Try
            dr(colCodePostiSend) = barnameh.CodePostiSend
        Catch ex As Exception
            dr(colCodePostiSend) = ""
        End Try
        Try
            dr(colCitySend) = barnameh.CitySend
        Catch ex As Exception
            dr(colCitySend) = ""
        End Try
        Try
            dr(colAddressSend) = barnameh.AddressSend
        Catch ex As Exception
            dr(colAddressSend) = ""
        End Try
        Try
            dr(colTelSend) = barnameh.TelSend
        Catch ex As Exception
            dr(colTelSend) = ""
        End Try
        dr(colCodeOstanReceip) = 0
        dr(colNameCompanyReceip) = ""
        Try
            ' These fields come from the recipient row, not from barnameh. When no recipient
            ' exists, each one throws on Nothing and becomes "".
            dr(colNameReceip) = bargirande.Name
        Catch ex As Exception
            dr(colNameReceip) = ""
        End Try
        Try
            dr(colFmilyReceip) = bargirande.Family
        Catch ex As Exception
            dr(colFmilyReceip) = ""
        End Try
        Try
            dr(colCodeMelliReceip) = bargirande.CodeMelli
        Catch ex As Exception
            dr(colCodeMelliReceip) = ""
        End Try
        Try
            dr(colCodePostiReceip) = bargirande.CodePosti
        Catch ex As Exception
            dr(colCodePostiReceip) = ""
        End Try
        Try
            dr(colCityReceip) = bargirande.City
        Catch ex As Exception
            dr(colCityReceip) = ""
        End Try
        Try
            dr(colAddressReceip) = bargirande.Address
        Catch ex As Exception
            dr(colAddressReceip) = ""
        End Try
        Try
            dr(colTelReceip) = bargirande.Tel
        Catch ex As Exception
            dr(colTelReceip) = ""
        End Try
        Try
            dr(colHooshmandDriver) = barnameh.HooshmandDriver1
        Catch ex As Exception
            dr(colHooshmandDriver) = ""
        End Try
        Try
            dr(colNameDriver) = barnameh.NameDriver1
        Catch ex As Exception
            dr(colNameDriver) = ""
        End Try
        Try
            dr(colFamilyDriver1) = barnameh.FamilyDriver1
        Catch ex As Exception
            dr(colFamilyDriver1) = ""
        End Try
        Try
            dr(colCodeMelliDriver1) = barnameh.CodeMelliDriver1
        Catch ex As Exception
            dr(colCodeMelliDriver1) = ""
        End Try
        Try
            dr(colMobileDriver1) = barnameh.MobileDriver1
        Catch ex As Exception
            dr(colMobileDriver1) = ""
        End Try
        dr(colShComapny1) = ""
        Try
            dr(colNameCity1) = barnameh.NameCityDriver1
        Catch ex As Exception
            dr(colNameCity1) = ""
        End Try
        Try
            dr(colShomareBimeDriver1) = barnameh.ShomareBimeDriver1
        Catch ex As Exception
            dr(colShomareBimeDriver1) = ""
        End Try
        dr(colNameShBimeat1) = ""
        Try
            dr(colNameShGavahiname1) = barnameh.ShGavahinameDriver1
        Catch ex As Exception
            dr(colNameShGavahiname1) = ""
        End Try
        Try
            dr(colNameCityGavahiname1) = barnameh.CityGavahinameDriver1
        Catch ex As Exception
            dr(colNameCityGavahiname1) = ""
        End Try
        Try
            dr(colHooshmandDriver2) = barnameh.HooshmandDriver2
        Catch ex As Exception
            dr(colHooshmandDriver2) = ""
        End Try
        Try
            dr(colNameDriver2) = barnameh.NameDriver2
        Catch ex As Exception
            dr(colNameDriver2) = ""
        End Try
        Try
            dr(colFamilyDriver2) = barnameh.FamilyDriver2
        Catch ex As Exception
            dr(colFamilyDriver2) = ""
        End Try
        Try
            dr(colCodeMelliDriver2) = barnameh.CodeMelliDriver2
        Catch ex As Exception
            dr(colCodeMelliDriver2) = ""
        End Try
        Try
            dr(colMobileDriver2) = barnameh.MobileDriver2
        Catch ex As Exception
            dr(colMobileDriver2) = ""
        End Try
        dr(colNameCompany2) = ""
        Try
            dr(colNameCity2) = barnameh.NameCityDriver2
        Catch ex As Exception
            dr(colNameCity2) = ""
        End Try
        Try
            dr(colShomareBimeDriver2) = barnameh.ShomareBimeDriver2
        Catch ex As Exception
            dr(colShomareBimeDriver2) = ""
        End Try
        dr(colshbimeat2) = ""
        Try
            dr(colNameShGavahiname2) = barnameh.ShGavahinameDriver2
        Catch ex As Exception
            dr(colNameShGavahiname2) = ""
        End Try
        Try
            dr(colNameCityGavahiname2) = barnameh.CityGavahinameDriver2
        Catch ex As Exception
            dr(colNameCityGavahiname2) = ""
        End Try
        Try
            dr(colHooshmandVasile) = barnameh.HooshmandVasile
        Catch ex As Exception
            dr(colHooshmandVasile) = ""
        End Try
        Try
            dr(colPelakMadeEnteghal) = barnameh.PelakVasile
        Catch ex As Exception
            dr(colPelakMadeEnteghal) = ""
        End Try
        Try
            dr(colSerialVasile) = barnameh.SerialVasile
        Catch ex As Exception
            dr(colSerialVasile) = ""
        End Try
        Try
            dr(colCitySokhanVasile) = barnameh.CityPelakVasile
        Catch ex As Exception
            dr(colCitySokhanVasile) = ""
        End Try
        Try
            dr(colNameCompanyVasile) = barnameh.NameBargir
        Catch ex As Exception
            dr(colNameCompanyVasile) = ""
        End Try
        dr(colNameCityVasile) = ""
        dr(colAddressVasile) = ""
        Try
            dr(colVinVasile) = barnameh.VinVasile
        Catch ex As Exception
            dr(colVinVasile) = ""
        End Try
        dr(colTypeVasile) = 0
        dr(colTarefeStandard) = ""
        dr(colNoeKeraye) = ""
        Try
            dr(colKerayePaye) = Convert.ToInt64(barnameh.KerayePaye)
        Catch ex As Exception
            dr(colKerayePaye) = 0
        End Try
        Try
            dr(colPishKeraye) = Convert.ToInt64(barnameh.PishKeraye)
        Catch ex As Exception
            dr(colPishKeraye) = 0
        End Try
        Try
            dr(colKolKeraye) = Convert.ToInt64(barnameh.KolKeraye)
        Catch ex As Exception
            dr(colKolKeraye) = 0
        End Try
        dr(colEzafeKeraye) = 0
        Try
            dr(colMeghdarKomisiom) = Convert.ToInt64(barnameh.MeghdarKomisiomKham)
        Catch ex As Exception
            dr(colMeghdarKomisiom) = 0
        End Try
        Try
            dr(colHazineAnbarDari) = Convert.ToInt64(barnameh.HazineAnbarDari)
        Catch ex As Exception
            dr(colHazineAnbarDari) = 0
        End Try
        Try
            dr(colHaghSazman) = Convert.ToInt64(barnameh.HaghSazman)
        Catch ex As Exception
            dr(colHaghSazman) = 0
        End Try
        Try
            dr(colHazineBaskool) = Convert.ToInt64(barnameh.HazineBaskool)
        Catch ex As Exception
            dr(colHazineBaskool) = 0
        End Try
        Try
            dr(colHazinePelomb) = Convert.ToInt64(barnameh.MablaghBime)
        Catch ex As Exception
            dr(colHazinePelomb) = 0
        End Try
        dr(colMoalafeGharardadBimegar) = ""
        dr(colHazineTadilAzNazar) = 0
        Try
            dr(colHazineBargiri) = Convert.ToInt64(barnameh.HazineBargiri)
        Catch ex As Exception
            dr(colHazineBargiri) = 0
        End Try
        Try
            dr(colMaliat) = Convert.ToInt64(barnameh.MaliatKomisiomKham)
        Catch ex As Exception
            dr(colMaliat) = 0
        End Try
        Try
            dr(colArzeshAfzoodeBime) = Convert.ToInt64(barnameh.ArzeshafzoodeBime)
        Catch ex As Exception
            dr(colArzeshAfzoodeBime) = 0
        End Try
        ' Sets the "Code" column. A non-empty statusmain wins, but it must be integer text,
        ' because a value like "x" throws and gives 0. Otherwise the flags decide. With a tracking
        ' code and neither cancellation flag set, the value is 1. With EbtalSazman True it is 4;
        ' otherwise, with EbtalSystem True, it is 3. For example, code "ABC" with EbtalSystem True
        ' gives 3. An empty tracking code with neither flag set matches no branch and leaves the
        ' column unset. A missing record throws and gives 0.
        Try
            If statusmain <> "" Then
                dr(colEbtalSaz) = statusmain
            Else
                If barnameh.CodeRahgiriBarnameh <> "" AndAlso Not barnameh.EbtalSazman AndAlso Not barnameh.EbtalSystem Then
                    dr(colEbtalSaz) = 1
                ElseIf barnameh.EbtalSazman = True Then
                    dr(colEbtalSaz) = 4
                ElseIf barnameh.EbtalSystem = True Then
                    dr(colEbtalSaz) = 3
                End If
            End If
        Catch ex As Exception
            dr(colEbtalSaz) = 0
        End Try
        dr(colAmanatNashkas) = ""
        dr(colNerkhYed) = ""
        Try
            dr(colKerayePasAzResid) = barnameh.KerayePasAzResid
        Catch ex As Exception
            dr(colKerayePasAzResid) = False
        End Try
        Try
            dr(colMablaghDaryaftiDriver) = Convert.ToInt64(barnameh.MablaghDaryaftiDriver)
        Catch ex As Exception
            dr(colMablaghDaryaftiDriver) = 0
        End Try
        dr(colKasrAzKargozar) = 0
        dr(colKasrDroopi) = 0
        dr(colPadash) = 0
        dr(colSahebAnbar) = ""
        dr(colNobatDehi) = ""
        dr(colPersantKarmozd) = 0
        dr(colNoeBarnameh) = ""
        Try
            dr(colBimeSales) = barnameh.BimeSales

        Catch ex As Exception
            dr(colBimeSales) = ""
        End Try
        Try
            dr(colPrintShode) = barnameh.PrintShode
        Catch ex As Exception
            dr(colPrintShode) = False
        End Try
        dr(colAddBimeSales) = 0
        dr(colTakhfifThird) = 0
        dr(colTakhfifLaghv) = 0
        dr(colTakhfifNagd) = ""
        dr(colTakhfifMontazer) = ""
        dr(colMablaghBargashti) = 0
        dr(colMablaghKarkard) = 0
        dr(colMablaghSaierAnbari) = ""
        dr(colMablaghSaierDarji) = ""
        Try
            dr(colCodeShahrFerestandeganeBarnameh) = Convert.ToInt64(barnameh.CodeCitySend)
        Catch ex As Exception
            dr(colCodeShahrFerestandeganeBarnameh) = 0
        End Try
        Try
            dr(colCodeCityReceip) = Convert.ToInt64(bargirande.CodeCity)
        Catch ex As Exception
            dr(colCodeCityReceip) = 0
        End Try
        Try
            dr(colCodeVasileNagliyeh) = Convert.ToInt64(barnameh.CodeVasile)
        Catch ex As Exception
            dr(colCodeVasileNagliyeh) = 0
        End Try
        dr(colMablaghTakmilGhabz) = 0
        Try
            dr(colCodeBargir) = Convert.ToInt64(barnameh.CodeBargir)
        Catch ex As Exception
            dr(colCodeBargir) = 0
        End Try
        dr(colMablaghTakhfifArzeshAfzoode) = 0
        dr(colMablaghKarbordiGhabz) = 0
        dr(colModatZamanBandari) = 0
        dr(colBargVaredeShodeBeGomrok) = ""
        dr(colCodeShahrBargiriBargVared) = ""
        dr(colCodeShahrBargiriBarDar) = ""
        dr(colVazeiatBandari) = ""
        dr(colBimeSalesVoroodi) = ""
        ' Falls back to "" both when there is no goods row and when its KalaAsli is Nothing.
        dr(colKalaAsli) = If(listkala?.KalaAsli, "")
        Try
            ' Weights from all goods rows of this waybill are summed. For example, rows with Vazn
            ' 1000 and 500 give 1500, and no rows give 0. If any single row fails to convert, the
            ' Catch replaces the whole total with 0, not a partial sum. The same holds for the
            ' package count and value totals below.
            Dim sumVazn As Long = 0
            For Each kala As Barnameh_Kala In listbasteh
                sumVazn += Convert.ToInt64(kala.Vazn)
            Next
            dr(colVaznKala) = sumVazn
        Catch ex As Exception
            dr(colVaznKala) = 0
        End Try
        Try
            Dim sumTedad As Long = 0
            For Each kala As Barnameh_Kala In listbasteh
                sumTedad += Convert.ToInt64(kala.TedadBaste)
            Next
            dr(colTedadBasteBandiKala) = sumTedad
        Catch ex As Exception
            dr(colTedadBasteBandiKala) = 0
        End Try
        Try
            Dim sumArzesh As Long = 0
            For Each kala As Barnameh_Kala In listbasteh
                sumArzesh += Convert.ToInt64(kala.ArzeshKala)
            Next
            dr(colArzeshKala) = sumArzesh
        Catch ex As Exception
            dr(colArzeshKala) = 0
        End Try
        Try
            dr(colBarTerafiki) = barnameh.BarTerafiki
        Catch ex As Exception
            dr(colBarTerafiki) = False
        End Try
        Try
            dr(colBarAtashZa) = barnameh.BarAtashZa
        Catch ex As Exception
            dr(colBarAtashZa) = False
        End Try
        dr(colKalaEzafeTanzil) = False
        dr(colCodeAnbardari) = ""
        Try
            ' NameBasteBandi is a String column, so the fallback 0 is stored as the text "0",
            ' unlike the "" used by the other text columns.
            dr(colNameBasteBandi) = listkala.NameBasteBandi
        Catch ex As Exception
            dr(colNameBasteBandi) = 0
        End Try
        dr(colNotaNaghlieh) = ""
        dr(colCodeBandariMabda) = ""
        dr(colCodeBandariMaghsad) = ""
        dr(colCodeBarnamehRoobari) = ""
        dr(colCodeShomareGharardadBimegar) = ""
        dr(colNotaMahdodiat) = ""
        dr(colZamanHavaleh) = ""
        dr(colCodeKootaj) = ""
        dr(colKootajMojoodi) = ""
        dr(colCodeKootajDar) = ""
        dr(colNameSendCoverBarnameh) = ""
        dr(colZamanKootaj) = ""
        dr(colModatZamanEmail) = ""
        dr(colTedadBarNaghlieh) = 0
        Try
            dr(colisreturned) = barnameh.isreturned
        Catch ex As Exception
            dr(colisreturned) = False
        End Try
        Try
            dr(colHazineCodeRahgiri) = Convert.ToInt64(barnameh.HazineCodeRahgiri)
        Catch ex As Exception
            dr(colHazineCodeRahgiri) = 0
        End Try
        Try
            dr(colKoutajCode) = Convert.ToInt64(barnameh.KootajNumber)
        Catch ex As Exception
            dr(colKoutajCode) = 0
        End Try
        dr(colShGavahinameBarnameh) = ""
        dr(colCodePostiBarnameh) = ""
        Try
            ' The only value in the row taken from the company record rather than from the
            ' waybill.
            dr(colNameModir) = companyinfo.ModirFanni
        Catch ex As Exception
            dr(colNameModir) = ""
        End Try
        dr(colMablaghCodeRahgiri) = 0
        dr(colFamilySendBarnameh) = ""
        dr(colNameCityGhabz) = ""
        dr(colMablaghGheirSepordeh) = 0
        dr(colMablaghDarAmad) = ""
        Try
            dr(colBarNamehRoobari) = barnameh.BarnamehRoobari
        Catch ex As Exception
            dr(colBarNamehRoobari) = False
        End Try
        Try
            dr(colShomareGharardadBimeGar) = barnameh.ShomareGharardadBimegar
        Catch ex As Exception
            dr(colShomareGharardadBimeGar) = ""
        End Try
        Try
            ' The value is converted to UInt64 and then stored in a UShort column. A negative
            ' value, or one above 65535, throws during one of these conversions, and the Catch
            ' sends 0.
            dr(colCodeBimeGar) = Convert.ToUInt64(barnameh.CodeBimeGar)
        Catch ex As Exception
            dr(colCodeBimeGar) = 0
        End Try
        dr(colNoBanglBargiri) = 0
        Try
            dr(colCodeRahgiriBarnamehAsli) = barnameh.CodeRahgiriBarnamehAsli
        Catch ex As Exception
            dr(colCodeRahgiriBarnamehAsli) = ""
        End Try
        dr(colTedadBarPalet) = 0
        dr(colNoeBima) = ""
        Try
            dr(colPelakBargir) = barnameh.PelakBargir
        Catch ex As Exception
            dr(colPelakBargir) = ""
        End Try
        Try
            dr(colSerialBargir) = barnameh.SerialBargir
        Catch ex As Exception
            dr(colSerialBargir) = ""
        End Try
        dr(colNameSherkatBimeVasile) = ""
        dr(colBarNamehRavaniGavahiNameh) = ""
        Try
            dr(colCodeRahgiriHavale) = barnameh.CodeRahgiriHavale
        Catch ex As Exception
            dr(colCodeRahgiriHavale) = ""
        End Try
        dr(colCodeRahgiriParvane) = ""
        Try
            dr(colKootajTarikh) = barnameh.KootajTarikh
        Catch ex As Exception
            dr(colKootajTarikh) = ""
        End Try
        dr(colCodeAFRahgiri) = ""
        dr(colPelakVasileAF) = ""
        dr(colNoBanglBargiriBargVared) = 0
        dr(colNoBanglBargiriBargDar) = 0
        dr(colSerialVasileAF) = ""
        dr(colBarnamehAF) = False
        dr(colMablaghDaryaftiAF) = 0
        dr(colkotajcodeAF) = 0
        dr(colMablaghCodeRahgiriAF) = 0
        dr(colMablaghGheirSepordehAF) = 0
        dr(colKootajmojoodiAF) = 0
        dr(colZamanHavaleAF) = ""
        dr(colCodeKootajdarAF) = 0
        dr(colKootajtarikhaAF) = 0
        dr(colModatZamanEmailAF) = 0
        dr(colKootajzamanAF) = ""
        dr(colNameModirAF) = ""
        dr(colCodeRahgiriHavaleAF) = ""
        Try
            ' BarnamehAFn carries the same isreturned value as the isreturned column.
            dr(colBarnamehAFn) = barnameh.isreturned
        Catch ex As Exception
            dr(colBarnamehAFn) = False
        End Try
        dr(colNameShBima) = ""
        ' Adding the row attaches it to the table, which makes the serialized body a one-element
        ' array.
        dt.Rows.Add(dr)
        Return dt
    End Function
End Class
