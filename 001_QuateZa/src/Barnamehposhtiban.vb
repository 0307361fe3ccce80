''' <summary>
''' Holds one record as a flat set of auto-implemented properties with no logic, validation or
''' computed members, so each field keeps exactly what a caller assigns. Data enters and leaves only
''' through the public getters and setters, and no property reads or updates another, so totals such
''' as KolKeraye are not derived here and must be kept consistent by whatever fills the object. The
''' nullable value types let an unset number or flag stay Nothing, separate from zero or False.
''' Several numeric-looking values are typed as String, so any arithmetic on them needs parsing by
''' the caller.
''' </summary>
Public Class Barnamehposhtiban

    ''' <summary>
    ''' ID is a plain Long, so a new instance starts at 0 rather than Nothing, and this property
    ''' alone cannot tell an unassigned ID from a real 0.
    ''' </summary>
    Public Property ID As Long
    Public Property oldBarnamehGuid As String
    Public Property TarikhTahvil As String
    Public Property TarikhSodoor As String
    Public Property saat As String
    Public Property ShomareBarnameh As String
    Public Property SerialBarnameh As String
    Public Property SooratHesabBedehiHavale As String
    ''' <summary>
    ''' The Driver1 fields here and the Driver2 fields that follow use the same suffixes in the same
    ''' order, so a field added to one block has no counterpart in the other unless it is added
    ''' there too.
    ''' </summary>
    Public Property NameDriver1 As String
    Public Property FamilyDriver1 As String
    Public Property HooshmandDriver1 As String
    Public Property ShGavahinameDriver1 As String
    Public Property CityGavahinameDriver1 As String
    Public Property CodeCityGavahinameDriver1 As String
    Public Property NameCityDriver1 As String
    Public Property CodeNameCityDriver1 As String
    Public Property TelSabetDriver1 As String
    Public Property MobileDriver1 As String
    Public Property CodeMelliDriver1 As String
    Public Property CodeShobeBimeDriver1 As String
    Public Property NameDriver2 As String
    Public Property FamilyDriver2 As String
    Public Property HooshmandDriver2 As String
    Public Property ShGavahinameDriver2 As String
    Public Property CityGavahinameDriver2 As String
    Public Property CodeCityGavahinameDriver2 As String
    Public Property NameCityDriver2 As String
    Public Property CodeNameCityDriver2 As String
    Public Property TelSabetDriver2 As String
    Public Property MobileDriver2 As String
    Public Property CodeMelliDriver2 As String
    Public Property CodeShobeBimeDriver2 As String
    Public Property HooshmandVasile As String
    Public Property NameVasileKarkhane As String
    Public Property NameBargir As String
    Public Property PelakVasile As String
    Public Property SerialVasile As String
    Public Property CityPelakVasile As String
    Public Property MobileVasile As String
    Public Property CodeCityPelakVasile As String
    Public Property PelakBargir As String
    Public Property SerialBargir As String
    Public Property CityPelakBargir As String
    Public Property CodeCityPelakBargir As String
    Public Property BimeSales As String
    Public Property TarikhBimeNameh As String
    Public Property NameSend As String
    Public Property FamilySend As String
    Public Property TelSend As String
    Public Property MobileSend As String
    Public Property CitySend As String
    Public Property CodeCitySend As String
    Public Property CityFari As String
    Public Property CodeCityFariSend As String
    Public Property AddressSend As String
    Public Property CodeMelliSend As String
    Public Property CodePostiSend As String
    Public Property CodeAnbarSend As String
    Public Property KootajNumber As String
    Public Property KootajTarikh As String
    Public Property CodeGomrok As String
    Public Property ShenaseAnbarNaft As String
    ''' <summary>
    ''' Being Boolean?, this flag has three states: True, False and Nothing when never set.
    ''' </summary>
    Public Property BarnamehRoobari As Boolean?
    Public Property CodeRahgiriBarnamehAsli As String
    ''' <summary>
    ''' Several Decimal? amounts below are followed by a Boolean? whose name starts with Asar and
    ''' ends with KolKeraye, for example HaghSazman with AsarHaghSazmanKolKeraye. The class never
    ''' applies these flags to KolKeraye; it only stores them.
    ''' </summary>
    Public Property KerayePaye As Decimal?
    Public Property JamArzeshKala As Decimal?
    Public Property MablaghBime As Decimal?
    Public Property AsarBimeKolKeraye As Boolean?
    Public Property HaghSazman As Decimal?
    Public Property AsarHaghSazmanKolKeraye As Boolean?
    Public Property ArzeshafzoodeBime As Decimal?
    Public Property AsarArzeshafzoodeKolKeraye As Boolean?
    Public Property HazineBargiri As Decimal?
    Public Property AsarBargiriKolKeraye As Boolean?
    Public Property HazineBaskool As Decimal?
    Public Property AsarBaskoolKolKeraye As Boolean?
    Public Property HazineAnbarDari As Decimal?
    Public Property AsarAnbardariKolKeraye As Boolean?
    Public Property HazineCodeRahgiri As Decimal?
    Public Property AsarHazineCodeRahgiriKolKeraye As Boolean?
    ''' <summary>
    ''' Unlike the Decimal? amounts around it, this is a Double?, and in Visual Basic, mixing it
    ''' with a Decimal in arithmetic yields a Double. Money computed that way can pick up binary
    ''' rounding unless it is converted back to Decimal first.
    ''' </summary>
    Public Property DarsadKomisiomKham As Double?
    Public Property MeghdarKomisiomKham As Decimal?
    Public Property MaliatKomisiomKham As Decimal?
    Public Property BarAtashZa As Boolean?
    Public Property BarTerafiki As Boolean?
    Public Property MablaghMazadTerafiki As Decimal?
    Public Property AsarMablaghMazadTerafiki As Boolean?
    Public Property KerayePasAzResid As Boolean?
    Public Property NameSahamdarBarnameh As String
    Public Property IDSahamdarBarnameh As String
    Public Property TozihBarnameh As String
    ''' <summary>
    ''' Here the flag comes before its amount, reversing the order used by the other Asar pairs.
    ''' Code that pairs fields by position would mismatch them.
    ''' </summary>
    Public Property AsarPishKeraye As Boolean?
    Public Property PishKeraye As Decimal?
    ''' <summary>
    ''' KolKeraye is a stored value only; nothing in this class sums the amounts above into it.
    ''' </summary>
    Public Property KolKeraye As Decimal?
    Public Property OnvanHazineEzafiDriver As String
    Public Property MablaghHazineEzafiDriver As Decimal?
    Public Property MablaghLazenaldaryaftDriver As Decimal?
    Public Property MablaghDaryaftiDriver As Decimal?
    Public Property MablaghBedehiDriver As Decimal?
    Public Property CodeRahgiriHavale As String
    Public Property CodeRahgiriBarnameh As String
    Public Property CodeRahgiriBime As String
    Public Property NameBimeGar As String
    Public Property CodeBimeGar As String
    Public Property ShomareGharardadBimegar As String
    ''' <summary>
    ''' This percentage, like DarsadArzeshAfzoode, DarsadArzeshafzoodeBime and darsadbimetakmili, is
    ''' a String rather than a number. Decimal.Parse throws on Nothing or non-numeric text, whereas
    ''' Decimal.TryParse returns False instead.
    ''' </summary>
    Public Property DarsadHaghSazman As String
    Public Property DarsadArzeshAfzoode As String
    Public Property UserOperator As String
    Public Property NameOperator As String
    Public Property ShomareBimeDriver1 As String
    Public Property ShomareBimeDriver2 As String
    Public Property DarsadArzeshafzoodeBime As String
    Public Property SherkatDriver1 As Boolean?
    Public Property SherkatDriver2 As Boolean?
    Public Property SherkatVasile As Boolean?
    Public Property CodeEkhtesasiVasile As String
    Public Property OstanSendName As String
    Public Property OstanSendCode As String
    Public Property CodeRahgiriServer As String
    Public Property CodeRahgiriDarai As String
    Public Property TypeDriver1 As String
    Public Property TypeDriver2 As String
    Public Property SalSakhtVasile As String
    Public Property MoayeneFaniVasile As String
    Public Property MoayeneFaniEtebarVasile As String
    Public Property VinVasile As String
    Public Property NoveNavgan As String
    Public Property CodeVasile As String
    Public Property CodeBargir As String
    Public Property Tsabet As String
    Public Property khpayane As Decimal?
    Public Property Asarkhpayane As Boolean?

    Public Property IDDriver1 As String
    Public Property IDDriver2 As String
    Public Property IDNavgan As String
    Public Property IDSender As String

    Public Property warningMessage As String
    Public Property codeEghtesadi As String
    Public Property darsadbimetakmili As String
    Public Property bimetakmili As Decimal?
    Public Property YadaHooshmand As String
    Public Property YadakPelack As String
    Public Property YadakSerial As String
    Public Property YadakMahalShomaregozari As String
    Public Property YadakCodeMahalShomaregozari As String
    Public Property isreturned As Boolean?
    Public Property TokenSubject As String

    Public Property kolkerayebakomision As Boolean?
    Public Property ShabaBankiDrv1 As String
    Public Property elambar_sh As String
    Public Property emailsr As String

#Region "girande"
    ''' <summary>
    ''' These fields mirror the Send block above with a girande suffix. The sub-city pair, though,
    ''' is CityFari and CodeCityFariSend on the Send side, so mapping the two blocks purely by
    ''' suffix misses that pair.
    ''' </summary>
    Public Property Namegirande As String
    Public Property Familygirande As String
    Public Property Telgirande As String
    Public Property Mobilegirande As String
    Public Property Citygirande As String
    Public Property CodeCitygirande As String
    Public Property CityFarigirande As String
    Public Property CodeCityFarigirande As String
    Public Property Addressgirande As String
    Public Property CodeMelligirande As String
    Public Property CodePostigirande As String
    Public Property CodeAnbargirande As String
#End Region

    Public Property KalaAsli As String
    Public Property CodeKala As String
    Public Property KalaFari As String
    ''' <summary>
    ''' Vazn holds whole numbers only as Integer?, while GrossWeight further down is a String.
    ''' Comparing the two needs parsing and a choice about fractional values.
    ''' </summary>
    Public Property Vazn As Integer?
    Public Property NameBasteBandi As String
    Public Property CodeBasteBandi As String
    Public Property TedadBaste As Integer?
    Public Property MeghdareTabieiLitr As String
    Public Property VaznMakhsoos As String
    Public Property Tozihat As String
    Public Property IranCode As String

    Public Property ContainerNumber As String
    Public Property HSCode As String
    ''' <summary>
    ''' ContainerCount, like TedadBaste, is Integer?, so Nothing means unset and 0 is a distinct,
    ''' explicit count.
    ''' </summary>
    Public Property ContainerCount As Integer?
    Public Property GrossWeight As String
    Public Property ContainerType As String
    Public Property ContainerID As String
    ''' <summary>
    ''' ArzeshKalakol and MablaghBimekol are stored separately from JamArzeshKala and MablaghBime,
    ''' and the class does not link or reconcile any of them.
    ''' </summary>
    Public Property ArzeshKalakol As Decimal?
    Public Property MablaghBimekol As Decimal?
End Class
