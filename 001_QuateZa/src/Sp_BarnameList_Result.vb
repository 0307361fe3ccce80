' Defines a flat row type in which every member is an auto-implemented read/write property, with
' no logic, validation or shared state; instances are filled in by whatever code materialises them
' and then read by consumers. Related fields sit side by side in one object instead of nested
' objects, grouped by name suffixes such as Driver1, Driver2, Vasile, Bargir, Sender, Girande and
' Kala. Properties of non-Nullable value types start at 0 or False, while String and Nullable
' properties start as Nothing, and Nothing is the only way an absent value is signalled. Because
' the class is Partial, other declarations of the same name in the project can add members to it.
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Entity.Core.Objects

Partial Public Class Sp_BarnameList_Result
    ''' <summary>
    ''' Non-nullable Long, so an unassigned value reads as 0 and cannot be told apart from a real
    ''' key of 0.
    ''' </summary>
    Public Property barnamehID As Long
    ''' <summary>
    ''' Values like this one are kept as String, so no date or time format is checked; parsing and
    ''' ordering are left to the caller, and plain string comparison orders text by character (for
    ''' example, "9" sorts after "10").
    ''' </summary>
    Public Property TarikhTahvil As String
    Public Property tarikhsodoor As String
    Public Property Saat As String
    Public Property ShomareBarname As String
    Public Property SerialBarname As String
    Public Property Soorathesab As String
    ''' <summary>
    ''' Start of the Driver1 group; a Driver2 group with matching fields follows, but the pairs
    ''' differ in casing and spelling, so code that copies between the two groups has to map each
    ''' property explicitly.
    ''' </summary>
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
    ''' Plain Boolean, unlike the Nullable(Of Boolean) flags further down, so it reads False both
    ''' when the source gave false and when nothing was assigned.
    ''' </summary>
    Public Property IsshekatDriver1 As Boolean
    Public Property TypeDriver1 As String
    Public Property Driver1ID As String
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
    Public Property ShabaBankiDrv1 As String
    Public Property shobebimeDriver2 As String
    Public Property ShomareBimeDriver2 As String
    Public Property IssherkatDriver2 As Boolean
    Public Property TypeDriver2 As String
    Public Property Driver2ID As String
    ''' <summary>
    ''' Nullable flag: True, False or Nothing. Used directly in an If, Nothing behaves like False in
    ''' Visual Basic, so a missing value and False take the same branch unless HasValue is checked
    ''' first.
    ''' </summary>
    Public Property KolKerayeBaKomision As Nullable(Of Boolean)
    Public Property MeghdarKomisiomKham As Nullable(Of Decimal)
    Public Property MaliatKomisiomKham As Nullable(Of Decimal)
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
    Public Property IsShekatVasile As Boolean
    Public Property CodeEkhtesasiVasile As String
    Public Property VasileSalSakht As String
    Public Property MoayeneVasileNo As String
    Public Property EtebarMoayene As String
    Public Property VinVasile As String
    Public Property NoveNavgan As String
    Public Property Rahgirikkk As String
    Public Property CodeNameVasile As String
    Public Property CodeNameBargir As String
    Public Property NavganID As String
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
    Public Property SenderID As String

    Public Property kootajNo As String
    Public Property kootajDate As String
    Public Property GomrokCode As String
    Public Property shenaseAnbarNaft As String
    Public Property IsRoobari As Nullable(Of Boolean)
    Public Property rahgiriperroobari As String

    Public Property TokenSubject As String
    Public Property movadianResult As String
    Public Property movadianResultEbtal As String
    ''' <summary>
    ''' Amounts are Nullable(Of Decimal), and Visual Basic arithmetic on them propagates Nothing:
    ''' with KerayePaye = 1000 and BargiriCost = Nothing, KerayePaye + BargiriCost is Nothing, not
    ''' 1000. Call GetValueOrDefault on each operand to get 1000.
    ''' </summary>
    Public Property KerayePaye As Nullable(Of Decimal)
    Public Property jamarzeshKala As Nullable(Of Decimal)
    Public Property jambime As Nullable(Of Decimal)
    ''' <summary>
    ''' Most cost amounts in this block are followed by a Nullable(Of Boolean) whose name ends in
    ''' Bekol. The class stores each amount and its flag independently and does not enforce any
    ''' relation between them.
    ''' </summary>
    Public Property AsatBimeBeKol As Nullable(Of Boolean)
    Public Property HaghSazman As Nullable(Of Decimal)
    Public Property AsarHaghSazmanBekol As Nullable(Of Boolean)
    Public Property ArzeshAfzoodeBime As Nullable(Of Decimal)
    Public Property AsarMaaBekol As Nullable(Of Boolean)
    Public Property BargiriCost As Nullable(Of Decimal)
    Public Property asarBargiriCostBekol As Nullable(Of Boolean)
    Public Property baskoolCost As Nullable(Of Decimal)
    Public Property asarBaskoolCostBekol As Nullable(Of Boolean)
    Public Property anbardariCost As Nullable(Of Decimal)
    Public Property AsarAnbardariCostBekol As Nullable(Of Boolean)
    Public Property RahgiriCost As Nullable(Of Decimal)
    Public Property asarrahgiriCostBekol As Nullable(Of Boolean)
    ''' <summary>
    ''' Double, while the amounts around it are Decimal. Visual Basic widens a Decimal times Double
    ''' product to Double (1000D * 0.09 gives a Double of about 90), so the result must be converted
    ''' back to keep Decimal precision.
    ''' </summary>
    Public Property komisionPercent As Nullable(Of Double)
    Public Property Komision As Nullable(Of Decimal)
    Public Property MaliatKomision As Nullable(Of Decimal)
    Public Property Atashza As Nullable(Of Boolean)
    Public Property Trafiki As Nullable(Of Boolean)
    Public Property MazadTrafikiMablagh As Nullable(Of Decimal)
    Public Property AsarTraficPriceBeKomision As Nullable(Of Boolean)
    Public Property IspasAzResid As Nullable(Of Boolean)

    Public Property sahamdarName As String
    Public Property SahamdarID As String
    Public Property BanameTozih As String
    Public Property AsarPishKerayeBekol As Nullable(Of Boolean)
    Public Property Pishkeraye As Nullable(Of Decimal)
    Public Property kolkeraye As Nullable(Of Decimal)


    Public Property onvaeHazineEzafDriver As String
    Public Property MablaghHazineEzafiDriver As Nullable(Of Decimal)
    Public Property LazemOlDaryaftAzDriver As Nullable(Of Decimal)
    Public Property MablaghDaryaftiDriver As Nullable(Of Decimal)
    Public Property MablaghBedehiDriver As Nullable(Of Decimal)

    Public Property CodeRahgiriHavale As String
    Public Property CodeRahgiriBarnameh As String
    Public Property CodeRahgiriBime As String
    Public Property EbtalSystem As Nullable(Of Boolean)
    Public Property EbtalSazman As Nullable(Of Boolean)
    Public Property EbtaltozihSazman As String
    Public Property ReturnKhataSazman As String
    Public Property IssabtNahayi As Nullable(Of Boolean)
    Public Property NameBimeGar As String
    Public Property BimeGarcode As String
    Public Property ShomareGharardadBime As String
    ''' <summary>
    ''' Held as String, unlike komisionPercent. Arithmetic needs parsing first, and Nothing or
    ''' non-numeric text makes Decimal.Parse throw, whereas Decimal.TryParse reports failure without
    ''' an exception.
    ''' </summary>
    Public Property HaghSazmanPercent As String
    Public Property DarsadArzeshAfzoode As String
    ''' <summary>
    ''' Another Nullable(Of Decimal), so the same Nothing propagation applies when it is added to
    ''' other amounts.
    ''' </summary>
    Public Property TambrPrice As Nullable(Of Decimal)
    Public Property DarsadEjareMahal As String

    Public Property OperatorUser As String
    Public Property NameOperator As String
    Public Property girande_AdressNahai As String
    Public Property PrintShode As Nullable(Of Boolean)
    Public Property DarsadArzeshafzoodeBime As String
    Public Property shekatServerRahgiri As String
    Public Property DarayiRahgiri As String
    Public Property BarnameTozihSabet As String
    Public Property SazmancodeSherkat As String
    Public Property NameSherkat As String
    Public Property SherkatAddress As String
    Public Property codeEghtesadiSherkat As String

    Public Property KhadamatPayanePrice As Nullable(Of Decimal)
    Public Property AsarKhadamatPayaneBekol As Nullable(Of Boolean)

    Public Property SazmanWarningMessage As String
    Public Property BimeTakmili As Nullable(Of Decimal)

    ''' <summary>
    ''' Non-nullable Long, while the two IDs below are Nullable(Of Long). A missing value here
    ''' therefore shows up as 0, but a missing value in those two shows up as Nothing.
    ''' </summary>
    Public Property GirandeID As Long

    Public Property GirandeKalaID As Nullable(Of Long)
    Public Property GirandeBarnameID As Nullable(Of Long)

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


    ''' <summary>
    ''' Each instance carries a single KalaID and one set of Kala fields, so several items cannot be
    ''' held in one instance.
    ''' </summary>
    Public Property KalaID As Long
    Public Property KalaParentID As Nullable(Of Long)
    Public Property NameasliKala As String
    Public Property CodeasliKala As String
    Public Property Namekalafarei As String
    ''' <summary>
    ''' Nullable(Of Integer), so only whole numbers fit here. A fractional weight has no exact
    ''' representation in this property.
    ''' </summary>
    Public Property VaznKala As Nullable(Of Integer)

    ''' <summary>
    ''' Three-state flag, like the other Nullable(Of Boolean) members. Code that needs to tell unset
    ''' apart from False must test HasValue.
    ''' </summary>
    Public Property IsVaznNahayi As Nullable(Of Boolean)
    Public Property NmaeBasteBandi As String
    Public Property CodeBasteBandi As String
    Public Property tedadBaste As Nullable(Of Integer)
    Public Property ArzeshKala As Nullable(Of Decimal)
    Public Property BimeKala As Nullable(Of Decimal)
    Public Property RadifBarbariKala As String
    Public Property RadifSefareshKarkhaneKala As String
    ''' <summary>
    ''' These measures are text, unlike the Integer weight properties, so they are neither
    ''' range-checked nor numeric until a caller parses them.
    ''' </summary>
    Public Property MeghdareTabieiLitr As String
    Public Property VaznMakhsoos As String
    Public Property TozihKala As String
    Public Property irancodeKala As String

    Public Property ShomareHavaleKarkhaneKala As String
    Public Property RadifSefareshKala As String
    Public Property BaskoolDateKala As String
    Public Property ShomareBaskoolKala As String
    ''' <summary>
    ''' Separate Nullable(Of Integer) from VaznKala. Nothing in this class links the two weights or
    ''' the IsVaznNahayi flag, so any consistency between them has to be kept by the code that sets
    ''' them.
    ''' </summary>
    Public Property Vazn2Nahayi As Nullable(Of Integer)
    Public Property SahebSefareshName As String
    Public Property MarbootBeName As String
    Public Property shomarefoolad As String
    Public Property ShomareDastoorPooyesh As String
    ''' <summary>
    ''' Like the other String properties, these have no length or format limit in this class, and an
    ''' unassigned value is Nothing rather than an empty string.
    ''' </summary>
    Public Property ShomareHavalePooyesh As String
End Class
