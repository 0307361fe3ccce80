''' <summary>
''' A flat data record made only of public auto-implemented properties, with no methods, constructor
''' or validation, so each value is exactly what the caller last assigned. Properties fall into
''' blocks by name suffix or prefix (Driver1, Driver2, Vasile and Bargir, Sender, Girande, Kala),
''' and each person or item is a separate set of scalar properties rather than a nested object or
''' collection. Unassigned values take the language defaults: Nothing for String and nullable types,
''' 0 for numeric types, and False for Boolean.
''' </summary>
Public Class Sp_BarnameListKol_Single_Result
    ''' <summary>
    ''' A Long with no nullable wrapper, so 0 after construction cannot be told apart from an ID
    ''' that was really assigned as 0.
    ''' </summary>
    Public Property barnamehID As Long
    ''' <summary>
    ''' Text is stored as given with no parsing or format check, so sorting or comparing these
    ''' values compares characters, not numbers.
    ''' </summary>
    Public Property TarikhTahvil As String
    Public Property tarikhsodoor As String
    Public Property Saat As String
    Public Property ShomareBarname As String
    Public Property SerialBarname As String
    Public Property Soorathesab As String

    '//=====vasile1
    Public Property NameDriver1 As String
    Public Property FamilyDriver1 As String
    Public Property HooshmanDriver1 As String
    Public Property ShGavahinameDriver1 As String
    Public Property mahalgavahinameDriver1 As String
    Public Property codemahalgavahinameDriver1 As String
    Public Property shahrsokoonatDriver1 As String
    Public Property codeshahrsokoonatDriver1 As String
    Public Property TelDriver1 As String
    Public Property MobileDriver1 As String
    Public Property codemelliDriver1 As String
    Public Property shobebimeDriver1 As String
    Public Property ShomareBimeDriver1 As String
    ''' <summary>
    ''' A plain Boolean can only be True or False, so a record whose value was never set reads the
    ''' same as one explicitly set to False.
    ''' </summary>
    Public Property IsshekatDriver1 As Boolean
    Public Property TypeDriver1 As String
    ''' <summary>
    ''' This ID is a String, unlike the Long barnamehID, so joining or comparing it with numeric IDs
    ''' needs an explicit conversion, which throws on text that is not a number.
    ''' </summary>
    Public Property Driver1ID As String
    Public Property KolKerayeBaKomision As Boolean

    ''' <summary>
    ''' Visual Basic identifiers ignore case, so adding a property here that differs from an
    ''' existing name only by letter case, such as NameDriver2 beside namedriver2, will not compile.
    ''' </summary>
    Public Property namedriver2 As String
    Public Property familyDriver2 As String
    Public Property HooshmandDriver2 As String
    Public Property shgavahinameDriver2 As String
    Public Property mahalgavahinameDriver2 As String
    Public Property codemahalgavahinamedriver2 As String
    Public Property shahrsokoonatdriver2 As String
    Public Property codeshahrsokoonatDriver2 As String
    Public Property teldriver2 As String
    Public Property mobileDriver2 As String
    Public Property codemellidriver2 As String
    Public Property shobebimeDriver2 As String
    Public Property ShomareBimeDriver2 As String
    Public Property IssherkatDriver2 As Boolean
    Public Property TypeDriver2 As String
    ''' <summary>
    ''' A String ID, like Driver1ID, so an empty string and Nothing are two different states that
    ''' readers must both handle.
    ''' </summary>
    Public Property Driver2ID As String


    '========Vasile==========
    Public Property hooshmanVasile As String
    Public Property nameVasile As String
    Public Property nameBargir As String
    Public Property pelakVasile As String
    Public Property serialVasile As String
    Public Property citypelakVasile As String
    Public Property mobileMalekVasile As String
    Public Property codeCitypelakVasile As String
    Public Property pelakBargir As String
    Public Property serialBargir As String
    Public Property citypelakBargir As String
    Public Property codecitypelakbargir As String

    Public Property BimeSalesVasile As String
    Public Property TarikhBimeSalesVasile As String
    ''' <summary>
    ''' A non-nullable Boolean among mostly String fields, so it defaults to False when unassigned.
    ''' </summary>
    Public Property IsShekatVasile As Boolean
    Public Property CodeEkhtesasiVasile As String
    Public Property VasileSalSakht As String
    Public Property MoayeneVasileNo As String
    Public Property EtebarMoayene As String
    Public Property VinVasile As String
    Public Property NoveNavgan As String
    Public Property CodeNameVasile As String
    Public Property CodeNameBargir As String
    ''' <summary>
    ''' Stored as text, so checking this ID for presence needs a test for Nothing or empty text, not
    ''' a test for 0.
    ''' </summary>
    Public Property NavganID As String
    '=======Sender========
    Public Property nameSender As String
    Public Property FamilySender As String
    Public Property TelSender As String
    Public Property MobileSender As String
    Public Property citySender As String
    Public Property codeCitySender As String
    Public Property CityfareiSender As String
    Public Property codecityFareiSender As String
    Public Property SenderAddress As String
    Public Property Sendercodemelli As String
    Public Property SenderCodePosti As String
    Public Property codeanbarSender As String
    Public Property SenderOstanname As String
    Public Property SenderOstanCode As String
    ''' <summary>
    ''' A String like the other ID properties in this block, so no numeric default hides a missing
    ''' value.
    ''' </summary>
    Public Property SenderID As String
    Public Property SazmanNameSend As String
    Public Property SazmanFamilySend As String
    Public Property SazmanAddressSend As String
    Public Property ShabaBankiDrv1 As String
    Public Property TokenSubject As String
    Public Property movadianResult As String
    Public Property movadianResultEbtal As String
    Public Property kootajNo As String
    Public Property kootajDate As String
    Public Property GomrokCode As String
    Public Property shenaseAnbarNaft As String


    'Naghl ha
    Public Property IsRoobari As Boolean?
    Public Property rahgiriperroobari As String
    ''' <summary>
    ''' The ? form and System.Nullable(Of Decimal) declare the same type. Arithmetic on these
    ''' propagates Nothing: with KerayePaye = 100 and jambime = Nothing, KerayePaye + jambime yields
    ''' Nothing, not 100, so totals need GetValueOrDefault() on each term.
    ''' </summary>
    Public Property KerayePaye As Decimal?
    Public Property jamarzeshKala As Decimal?
    Public Property jambime As Decimal?
    ''' <summary>
    ''' Many amounts here are followed by a similarly named Boolean? property. The class stores both
    ''' values but links or applies neither, so any effect of a flag on a total must happen in the
    ''' code that reads them.
    ''' </summary>
    Public Property AsatBimeBeKol As Boolean?
    Public Property HaghSazman As Decimal?
    Public Property AsarHaghSazmanBekol As Boolean?
    Public Property ArzeshAfzoodeBime As System.Nullable(Of Decimal)
    Public Property AsarMaaBekol As System.Nullable(Of Boolean)
    Public Property BargiriCost As System.Nullable(Of Decimal)
    Public Property asarBargiriCostBekol As System.Nullable(Of Boolean)
    Public Property baskoolCost As System.Nullable(Of Decimal)
    Public Property asarBaskoolCostBekol As System.Nullable(Of Boolean)
    Public Property anbardariCost As System.Nullable(Of Decimal)
    Public Property AsarAnbardariCostBekol As System.Nullable(Of Boolean)
    Public Property RahgiriCost As System.Nullable(Of Decimal)
    Public Property asarrahgiriCostBekol As System.Nullable(Of Boolean)
    ''' <summary>
    ''' This percentage is a Double? while the amounts are Decimal?. In Visual Basic, Decimal times
    ''' Double yields Double, so a product stored back into Komision needs an explicit conversion
    ''' under Option Strict On and can pick up Double rounding error.
    ''' </summary>
    Public Property komisionPercent As System.Nullable(Of Double)
    Public Property Komision As System.Nullable(Of Decimal)
    Public Property MaliatKomision As System.Nullable(Of Decimal)
    Public Property Atashza As System.Nullable(Of Boolean)
    Public Property Trafiki As System.Nullable(Of Boolean)
    Public Property MazadTrafikiMablagh As System.Nullable(Of Decimal)
    Public Property AsarTraficPriceBeKomision As System.Nullable(Of Boolean)
    Public Property IspasAzResid As System.Nullable(Of Boolean)
    Public Property sahamdarName As String
    Public Property SahamdarID As String
    Public Property BanameTozih As String
    Public Property AsarPishKerayeBekol As System.Nullable(Of Boolean)
    Public Property Pishkeraye As System.Nullable(Of Decimal)
    Public Property kolkeraye As System.Nullable(Of Decimal)
    Public Property onvaeHazineEzafDriver As String
    Public Property MablaghHazineEzafiDriver As System.Nullable(Of Decimal)
    Public Property LazemOlDaryaftAzDriver As System.Nullable(Of Decimal)
    Public Property MablaghDaryaftiDriver As System.Nullable(Of Decimal)
    Public Property MablaghBedehiDriver As System.Nullable(Of Decimal)
    Public Property CodeRahgiriHavale As String
    Public Property CodeRahgiriBarnameh As String
    Public Property CodeRahgiriBime As String
    Public Property EbtalSystem As System.Nullable(Of Boolean)
    Public Property EbtalSazman As System.Nullable(Of Boolean)
    Public Property EbtaltozihSazman As String
    Public Property ReturnKhataSazman As String
    Public Property IssabtNahayi As System.Nullable(Of Boolean)
    Public Property NameBimeGar As String
    Public Property BimeGarcode As String
    Public Property ShomareGharardadBime As String
    ''' <summary>
    ''' This percentage is text, unlike komisionPercent, so using it in arithmetic means parsing it
    ''' first; empty or non-numeric text makes Decimal.Parse throw, while TryParse returns False.
    ''' </summary>
    Public Property HaghSazmanPercent As String
    Public Property DarsadArzeshAfzoode As String
    Public Property TambrPrice As System.Nullable(Of Decimal)
    Public Property DarsadEjareMahal As String
    Public Property OperatorUser As String
    Public Property NameOperator As String
    Public Property girande_AdressNahai As String
    Public Property PrintShode As System.Nullable(Of Boolean)
    Public Property DarsadArzeshafzoodeBime As String
    Public Property shekatServerRahgiri As String
    Public Property DarayiRahgiri As String
    Public Property BarnameTozihSabet As String
    Public Property SazmancodeSherkat As String
    Public Property NameSherkat As String
    Public Property SherkatAddress As String
    Public Property codeEghtesadiSherkat As String
    Public Property KhadamatPayanePrice As System.Nullable(Of Decimal)
    Public Property AsarKhadamatPayaneBekol As System.Nullable(Of Boolean)
    Public Property SazmanWarningMessage As String
    Public Property OnlineIDPooyesh As String
    ''' <summary>
    ''' A plain Boolean among nullable flags, so it is False rather than Nothing when unset.
    ''' </summary>
    Public Property OnlineDestroyPooyesh As Boolean
    ''' <summary>
    ''' Uses the ? shorthand for the same Nullable(Of Decimal) type declared in long form above, so
    ''' the two forms can be mixed freely.
    ''' </summary>
    Public Property bimetakmili As Decimal?
    Public Property MablaghMazadTerafiki As Decimal?

    ''' <summary>
    ''' These three IDs are Long and default to 0, and nothing here ties them to barnamehID or
    ''' KalaID, so keeping them consistent is the caller's job.
    ''' </summary>
    Public Property GirandeID As Long
    Public Property GirandeKalaID As Long
    Public Property GirandeBarnameID As Long
    Public Property GirandeName As String
    Public Property GirandeFamily As String
    Public Property GirandeTel As String
    Public Property GirandeMobile As String
    Public Property GirandeCityName As String
    Public Property GirandeCityCode As String
    Public Property CityFariGirande As String
    Public Property GirandeAddress As String
    Public Property CodeMelliGirande As String
    Public Property CodePostiGirande As String
    Public Property CodeAnbarGirande As String
    Public Property OstanNameGirande As String
    Public Property OstanCodeGirande As String
    Public Property gSazmanName As String
    Public Property gSazmanFamily As String
    Public Property gSazmanAddress As String

    '====kala

    Public Property KalaID As Long
    Public Property KalaParentID As Long
    Public Property NameasliKala As String
    Public Property CodeasliKala As String
    Public Property Namekalafarei As String
    ''' <summary>
    ''' An Integer holds whole numbers only. Under Option Strict Off, assigning a fractional value
    ''' rounds half to even, so 2.5 is stored as 2 and 3.5 as 4; under Option Strict On the
    ''' assignment does not compile without a conversion.
    ''' </summary>
    Public Property VaznKala As Integer
    Public Property IsVaznNahayi As Boolean
    Public Property NmaeBasteBandi As String
    Public Property CodeBasteBandi As String
    Public Property tedadBaste As Integer
    Public Property HSCode As String
    ''' <summary>
    ''' A non-nullable Decimal that reads 0 when unset, unlike the nullable jamarzeshKala, so adding
    ''' it into that total needs no GetValueOrDefault on this term.
    ''' </summary>
    Public Property ArzeshKala As Decimal
    Public Property BimeKala As Decimal
    Public Property RadifBarbariKala As String
    Public Property RadifSefareshKarkhaneKala As String
    Public Property MeghdareTabieiLitr As String
    Public Property VaznMakhsoos As String
    Public Property TozihKala As String
    Public Property irancodeKala As String
    Public Property ShomareHavaleKarkhaneKala As String
    Public Property RadifSefareshKala As String
    Public Property BaskoolDateKala As String
    Public Property ShomareBaskoolKala As String
    ''' <summary>
    ''' Another Integer weight, while GrossWeight below is text, so comparing the two needs a parse
    ''' step that can fail on non-numeric input.
    ''' </summary>
    Public Property Vazn2Nahayi As Integer
    Public Property SahebSefareshName As String
    Public Property MarbootBeName As String
    Public Property shomarefoolad As String

    Public Property SahebOnlineName As String
    Public Property ShomareDastoorPooyesh As String
    Public Property ShomareHavalePooyesh As String

    ''' <summary>
    ''' A numeric count held next to a single String ContainerID, so this record keeps one container
    ''' identifier no matter what this count says.
    ''' </summary>
    Public Property ContainerCount As Integer
    Public Property GrossWeight As String
    Public Property ContainerType As String
    Public Property ContainerID As String
    ''' <summary>
    ''' The last property, a plain String that is Nothing until assigned.
    ''' </summary>
    Public Property BankName As String
End Class
