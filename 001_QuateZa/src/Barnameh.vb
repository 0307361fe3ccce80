''' <summary>
''' Holds one set of related values as a flat collection of auto-implemented read-write properties,
''' with no constructor, methods, validation or computation of its own. Text and code fields are
''' String, numeric amounts are Nullable(Of Decimal), flags are Nullable(Of Boolean), one rate is
''' Nullable(Of Double) and ID is Long. A new instance starts with every String and every Nullable
''' property as Nothing and ID as 0, so callers fill it field by field. Any consistency between
''' fields, such as a total against its parts, is left to the code that sets or reads them.
''' </summary>
Public Class Barnameh
    ''' <summary>
    ''' ID is a plain Long, not nullable, so an instance whose ID was never assigned reads as 0 and
    ''' cannot be told apart from one set to 0.
    ''' </summary>
    Public Property ID As Long
    Public Property oldBarnamehGuid As String
    ''' <summary>
    ''' TarikhTahvil, TarikhSodoor and saat, like every other Tarikh, tarikh_ and saat property
    ''' below, are String, so the class imposes no format and comparing or sorting them works only
    ''' as text unless the caller parses them.
    ''' </summary>
    Public Property TarikhTahvil As String
    Public Property TarikhSodoor As String
    Public Property saat As String
    Public Property ShomareBarnameh As String
    Public Property SerialBarnameh As String
    Public Property SooratHesabBedehiHavale As String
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

    ''' <summary>
    ''' The Driver2 block mirrors the Driver1 block one-for-one with the same String types; nothing
    ''' links the two, so either block may be filled while the other stays Nothing.
    ''' </summary>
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
    ''' Nullable(Of Boolean) properties such as BarnamehRoobari have three states: Nothing, True and
    ''' False. In Visual Basic, If x.BarnamehRoobari Then treats Nothing as False, while
    ''' x.BarnamehRoobari.Value throws InvalidOperationException when it is Nothing.
    ''' </summary>
    Public Property BarnamehRoobari As Nullable(Of Boolean)
    Public Property CodeRahgiriBarnamehAsli As String
    ''' <summary>
    ''' Amounts from here on are Nullable(Of Decimal). Visual Basic arithmetic on a Nothing operand
    ''' yields Nothing, so KerayePaye = 1000 plus HazineBargiri = Nothing gives Nothing rather than
    ''' 1000 unless each term is read with GetValueOrDefault().
    ''' </summary>
    Public Property KerayePaye As Nullable(Of Decimal)
    Public Property JamArzeshKala As Nullable(Of Decimal)
    Public Property MablaghBime As Nullable(Of Decimal)
    ''' <summary>
    ''' Each amount in this run, from MablaghBime to MablaghMazadTerafiki, is followed by a
    ''' Nullable(Of Boolean) whose name starts with Asar and shares the amount's stem. The pairing
    ''' exists only in the names: the class has no code that reads a flag together with its amount
    ''' or updates KolKeraye.
    ''' </summary>
    Public Property AsarBimeKolKeraye As Nullable(Of Boolean)
    Public Property HaghSazman As Nullable(Of Decimal)
    Public Property AsarHaghSazmanKolKeraye As Nullable(Of Boolean)
    Public Property ArzeshafzoodeBime As Nullable(Of Decimal)
    Public Property AsarArzeshafzoodeKolKeraye As Nullable(Of Boolean)
    Public Property HazineBargiri As Nullable(Of Decimal)
    Public Property AsarBargiriKolKeraye As Nullable(Of Boolean)
    Public Property HazineBaskool As Nullable(Of Decimal)
    Public Property AsarBaskoolKolKeraye As Nullable(Of Boolean)
    Public Property HazineAnbarDari As Nullable(Of Decimal)
    Public Property AsarAnbardariKolKeraye As Nullable(Of Boolean)
    Public Property HazineCodeRahgiri As Nullable(Of Decimal)
    Public Property AsarHazineCodeRahgiriKolKeraye As Nullable(Of Boolean)
    ''' <summary>
    ''' DarsadKomisiomKham is the only Double in the class, while MeghdarKomisiomKham and
    ''' MaliatKomisiomKham are Decimal. Multiplying a Decimal by this Double produces a Double, so
    ''' assigning the result back to a Decimal property needs CDec under Option Strict On.
    ''' </summary>
    Public Property DarsadKomisiomKham As Nullable(Of Double)
    Public Property MeghdarKomisiomKham As Nullable(Of Decimal)
    Public Property MaliatKomisiomKham As Nullable(Of Decimal)
    Public Property BarAtashZa As Nullable(Of Boolean)
    Public Property BarTerafiki As Nullable(Of Boolean)
    Public Property MablaghMazadTerafiki As Nullable(Of Decimal)
    Public Property AsarMablaghMazadTerafiki As Nullable(Of Boolean)
    Public Property KerayePasAzResid As Nullable(Of Boolean)

    Public Property NameSahamdarBarnameh As String
    Public Property IDSahamdarBarnameh As String
    Public Property TozihBarnameh As String
    Public Property AsarPishKeraye As Nullable(Of Boolean)
    Public Property PishKeraye As Nullable(Of Decimal)
    ''' <summary>
    ''' KolKeraye is stored rather than derived, so it keeps whatever value was last assigned even
    ''' after the amounts and flags above change.
    ''' </summary>
    Public Property KolKeraye As Nullable(Of Decimal)
    Public Property OnvanHazineEzafiDriver As String
    Public Property MablaghHazineEzafiDriver As Nullable(Of Decimal)
    Public Property MablaghLazenaldaryaftDriver As Nullable(Of Decimal)
    Public Property MablaghDaryaftiDriver As Nullable(Of Decimal)
    Public Property MablaghBedehiDriver As Nullable(Of Decimal)
    Public Property CodeRahgiriHavale As String
    Public Property CodeRahgiriBarnameh As String
    Public Property CodeRahgiriBime As String
    Public Property EbtalSystem As Nullable(Of Boolean)
    Public Property EbtalSazman As Nullable(Of Boolean)
    Public Property Ebtaltozih As String
    Public Property ReturnKhataSazman As String
    Public Property SabtNahai As Nullable(Of Boolean)
    Public Property NameBimeGar As String
    Public Property CodeBimeGar As String
    Public Property ShomareGharardadBimegar As String
    ''' <summary>
    ''' DarsadHaghSazman, DarsadArzeshAfzoode and DarsadEjareMahal, and later
    ''' DarsadArzeshafzoodeBime and darsadbimetakmili, are String, unlike DarsadKomisiomKham. Using
    ''' any of them in arithmetic needs parsing, and parsing fails on Nothing or non-numeric text;
    ''' for example, Decimal.Parse(Nothing) throws ArgumentNullException.
    ''' </summary>
    Public Property DarsadHaghSazman As String
    Public Property DarsadArzeshAfzoode As String
    Public Property MablaghArzeshTambarBarnameh As Nullable(Of Decimal)
    Public Property DarsadEjareMahal As String
    Public Property UserOperator As String
    Public Property NameOperator As String
    Public Property girande_AdressNahai As String
    Public Property PrintShode As Nullable(Of Boolean)
    Public Property ShomareBimeDriver1 As String
    Public Property ShomareBimeDriver2 As String
    Public Property DarsadArzeshafzoodeBime As String
    Public Property SherkatDriver1 As Nullable(Of Boolean)
    Public Property SherkatDriver2 As Nullable(Of Boolean)
    Public Property SherkatVasile As Nullable(Of Boolean)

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
    Public Property SazmanCode As String
    Public Property ShName As String
    Public Property AdressCompany As String

    ''' <summary>
    ''' khpayane and Asarkhpayane follow the same amount-plus-Asar-flag naming pattern as the
    ''' earlier pairs but sit outside that block; nothing here ties them to KolKeraye either.
    ''' </summary>
    Public Property khpayane As Nullable(Of Decimal)
    Public Property Asarkhpayane As Nullable(Of Boolean)
    Public Property IDDriver1 As String
    Public Property IDDriver2 As String
    Public Property IDNavgan As String

    Public Property IDSender As String
    Public Property warningMessage As String
    Public Property codeEghtesadi As String

    Public Property OnlineIDPooyesh As String
    Public Property OnlineDestroyPooyesh As Nullable(Of Boolean)

    Public Property SazmanNameSend As String
    Public Property SazmanFamilySend As String
    Public Property SazmanAddressSend As String
    Public Property darsadbimetakmili As String
    Public Property bimetakmili As Nullable(Of Decimal)
    Public Property YadaHooshmand As String
    Public Property YadakPelack As String
    Public Property YadakSerial As String
    Public Property YadakMahalShomaregozari As String
    Public Property YadakCodeMahalShomaregozari As String
    Public Property isreturned As Nullable(Of Boolean)
    Public Property NameBimeGarinternal As String
    Public Property CodeBimeGarinternal As String
    Public Property ShomareGharardadBimegarinternal As String
    Public Property TokenSubject As String
    Public Property Rahgirikkk As String
    Public Property kolkerayebakomision As Nullable(Of Boolean)
    Public Property ShabaBankiDrv1 As String
    Public Property elambar_sh As String
    Public Property emailsr As String
    Public Property ebtaltime As String
    Public Property kerayeinmaghsad As Nullable(Of Boolean)
    
    Public Property movadianResult As String
    Public Property kharidarsoorathesab As String
    Public Property movadianResultEbtal As String
    Public Property OTPCode As String
    Public Property SHIPPINGREQUESTID As String
    ''' <summary>
    ''' The Payer and Owner fields, including the DateOfBirth ones, are all String. An empty string
    ''' and Nothing stay distinct values, since the class does not normalize or trim what it is
    ''' given.
    ''' </summary>
    Public Property PayerNationalCode As String
    Public Property PayerPhoneNumber As String
    Public Property PayerDateOfBirth As String
    Public Property PayerCompanyNationalCode As String
    Public Property PayerCompanyCEONationalCode As String
    Public Property PayerCompanyCEODateOfBirth As String
    Public Property PayerCompanyCEOPhoneNumber As String
    Public Property OwnerNationalCode As String
    Public Property OwnerPhoneNumber As String
    Public Property OwnerDateOfBirth As String
    Public Property opend As Nullable(Of Boolean)
    Public Property masir_id As String
    Public Property masir_path_id As String
    ''' <summary>
    ''' masir_km and masir_kilometr are separate String properties with no shared backing field, so
    ''' setting one leaves the other unchanged.
    ''' </summary>
    Public Property masir_km As String
    Public Property tarikh_shoru_safar As String
    Public Property saat_shoru_safar As String
    Public Property tarikh_payan_safar As String
    Public Property saat_payan_safar As String
    Public Property masir_locations As String
    Public Property masir_kilometr As String
    ''' <summary>
    ''' BarTakhBaskollAddTolazemoldaryaft and HasRobari are Nullable like the earlier flags, so on a
    ''' fresh instance they read as Nothing, not False, until assigned.
    ''' </summary>
    Public Property BarTakhBaskollAddTolazemoldaryaft As Nullable(Of Boolean)
    Public Property HasRobari As Nullable(Of Boolean)
    Public Property DriverTravelStarttime As String
    Public Property DriverTravelEndtime As String
    Public Property ReciverTahvilKala As String
    ''' <summary>
    ''' TimeSendSMSforSender, TimeSendSMSforResiver and the two TaeidResult fields are plain Strings
    ''' with no default, so readers must handle Nothing for any of them that was never set.
    ''' </summary>
    Public Property TimeSendSMSforSender As String
    Public Property TimeSendSMSforResiver As String
    Public Property SenderTaeidResult As String
    Public Property ReciverTaeidResult As String
End Class
