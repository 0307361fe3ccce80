''' <summary>
''' Holds one flat record as auto-implemented public properties with no logic, validation or links
''' between members, so its values can be set and read independently and in any order. Most members
''' are String, so any parsing or checking of their content falls to the code that uses them.
''' Nullable types such as Boolean?, Decimal?, Integer? and Long? let a member be Nothing when it
''' has no value. Non-nullable members, such as BargiriCost, Pishkeraye, MablaghDaryaftiDriver and
''' Vazn2Nahayi, hold zero until assigned, so an unset value and a real zero look the same.
''' </summary>
Public Class Sp_MaliVazni_Result
    Public Property barnamehID As Long

    Public Property TarikhTahvil As String

    Public Property tarikhsodoor As String

    Public Property Saat As String

    Public Property ShomareBarname As String

    Public Property SerialBarname As String

    Public Property Soorathesab As String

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

    Public Property IsshekatDriver1 As Boolean?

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

    Public Property shobebimeDriver2 As String

    Public Property ShomareBimeDriver2 As String

    Public Property IssherkatDriver2 As Boolean?

    Public Property TypeDriver2 As String

    Public Property Driver2ID As String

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

    Public Property IsShekatVasile As Boolean?

    Public Property CodeEkhtesasiVasile As String

    Public Property VasileSalSakht As String

    Public Property MoayeneVasileNo As String

    Public Property EtebarMoayene As String

    Public Property VinVasile As String

    Public Property NoveNavgan As String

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

    Public Property SazmanNameSend As String

    Public Property SazmanFamilySend As String

    Public Property SazmanAddressSend As String

    Public Property kootajNo As String

    Public Property kootajDate As String

    Public Property GomrokCode As String

    Public Property shenaseAnbarNaft As String

    Public Property IsRoobari As Boolean?

    Public Property rahgiriperroobari As String

    Public Property KerayePaye As Decimal?

    Public Property jamarzeshKala As Decimal?

    Public Property jambime As Decimal?

    Public Property AsatBimeBeKol As Boolean?

    Public Property HaghSazman As Decimal?

    Public Property AsarHaghSazmanBekol As Boolean?

    Public Property ArzeshAfzoodeBime As Decimal?

    Public Property AsarMaaBekol As Boolean?

    Public Property BargiriCost As Decimal

    Public Property asarBargiriCostBekol As Boolean?

    Public Property baskoolCost As Decimal

    Public Property asarBaskoolCostBekol As Boolean?

    Public Property anbardariCost As Decimal

    Public Property AsarAnbardariCostBekol As Boolean?

    Public Property RahgiriCost As Decimal

    Public Property asarrahgiriCostBekol As Boolean?

    Public Property komisionPercent As Double?

    Public Property Komision As Decimal?

    Public Property MaliatKomision As Decimal?

    Public Property Atashza As Boolean?

    Public Property Trafiki As Boolean?

    Public Property MazadTrafikiMablagh As Decimal?

    Public Property AsarTraficPriceBeKomision As Boolean?

    Public Property IspasAzResid As Boolean?

    Public Property sahamdarName As String

    Public Property SahamdarID As String

    Public Property BanameTozih As String

    Public Property AsarPishKerayeBekol As Boolean?

    Public Property Pishkeraye As Decimal

    Public Property kolkeraye As Decimal?

    Public Property onvaeHazineEzafDriver As String

    Public Property MablaghHazineEzafiDriver As Decimal?

    Public Property LazemOlDaryaftAzDriver As Decimal

    Public Property MablaghDaryaftiDriver As Decimal

    Public Property MablaghBedehiDriver As Decimal?

    Public Property CodeRahgiriHavale As String

    Public Property CodeRahgiriBarnameh As String

    Public Property CodeRahgiriBime As String

    Public Property EbtalSystem As Boolean?

    Public Property EbtalSazman As Boolean?

    Public Property EbtaltozihSazman As String

    Public Property ReturnKhataSazman As String

    Public Property IssabtNahayi As Boolean?

    Public Property NameBimeGar As String

    Public Property BimeGarcode As String

    Public Property ShomareGharardadBime As String

    Public Property HaghSazmanPercent As String

    Public Property DarsadArzeshAfzoode As String

    Public Property TambrPrice As Decimal?

    Public Property DarsadEjareMahal As String

    Public Property OperatorUser As String

    Public Property NameOperator As String

    Public Property girande_AdressNahai As String

    Public Property PrintShode As Boolean?

    Public Property DarsadArzeshafzoodeBime As String

    Public Property shekatServerRahgiri As String

    Public Property DarayiRahgiri As String

    Public Property BarnameTozihSabet As String

    Public Property SazmancodeSherkat As String

    Public Property NameSherkat As String

    Public Property SherkatAddress As String

    Public Property codeEghtesadiSherkat As String

    Public Property KhadamatPayanePrice As Decimal?

    Public Property AsarKhadamatPayaneBekol As Boolean?

    Public Property SazmanWarningMessage As String

    Public Property BimeTakmili As Decimal?

    Public Property KolKerayeBaKomision As Boolean?

    Public Property MeghdarKomisiomKham As Decimal?

    Public Property MaliatKomisiomKham As Decimal?

    Public Property GirandeID As Long?

    Public Property GirandeKalaID As Long?

    Public Property GirandeBarnameID As Long?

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

    Public Property KalaID As Long?

    Public Property KalaParentID As Long?

    Public Property NameasliKala As String

    Public Property CodeasliKala As String

    Public Property VaznKala As Integer?

    Public Property IsVaznNahayi As Boolean?

    Public Property NmaeBasteBandi As String

    Public Property CodeBasteBandi As String

    Public Property tedadBaste As Integer?

    Public Property ArzeshKala As Decimal?

    Public Property BimeKala As Decimal?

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

    Public Property Vazn2Nahayi As Integer

    Public Property SahebSefareshName As String

    Public Property MarbootBeName As String

    Public Property shomarefoolad As String

    Public Property ShomareDastoorPooyesh As String

    Public Property Namekalafarei As String

    Public Property ShomareHavalePooyesh As String

    Public Property shaba As String

    Public Property bank As String

    Public Property ShabaBankiDrv1 As String

    ''' <summary>
    ''' The transfer-order state of the bill; rows without one are not shown in the summary.
    ''' </summary>
    Public Property HavaleStatus As String

End Class
