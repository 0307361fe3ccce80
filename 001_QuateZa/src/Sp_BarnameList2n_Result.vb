''' <summary>
''' A flat, mutable record with only auto-implemented properties and no logic, so nothing is
''' validated, derived or kept consistent between fields: kolkeraye, for example, is stored as given
''' and is never computed from the cost fields. Dates, times, codes and most percentages
''' (HaghSazmanPercent, DarsadArzeshAfzoode) are plain String, while komisionPercent is Nullable(Of
''' Double). Amounts are Nullable(Of Decimal), so a missing value stays Nothing rather than zero.
''' The non-nullable fields barnamehID, IsshekatDriver1, IssherkatDriver2 and IsShekatVasile default
''' to 0 or False when unset. Field groups repeat with the suffixes Driver1/Driver2 and 2/nahayi.
''' </summary>
Public Class Sp_BarnameList2n_Result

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
    Public Property ShabaBankiDrv1 As String
    Public Property shobebimeDriver1 As String
    Public Property ShomareBimeDriver1 As String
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
    Public Property shobebimeDriver2 As String
    Public Property ShomareBimeDriver2 As String
    Public Property IssherkatDriver2 As Boolean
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
    Public Property TokenSubject As String
    Public Property movadianResult As String
    Public Property movadianResultEbtal As String
    Public Property kootajNo As String
    Public Property kootajDate As String
    Public Property GomrokCode As String
    Public Property shenaseAnbarNaft As String
    Public Property IsRoobari As Nullable(Of Boolean)
    Public Property rahgiriperroobari As String
    Public Property KerayePaye As Nullable(Of Decimal)
    Public Property jamarzeshKala As Nullable(Of Decimal)
    Public Property jambime As Nullable(Of Decimal)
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
    Public Property HaghSazmanPercent As String
    Public Property DarsadArzeshAfzoode As String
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
    Public Property GirandeID2 As Nullable(Of Long)
    Public Property GirandeKalaID2 As Nullable(Of Long)
    Public Property GirandeBarnameID2 As Nullable(Of Long)
    Public Property GirandeName2 As String
    Public Property GirandeFamily2 As String
    Public Property GirandeTel2 As String
    Public Property GirandeMobile2 As String
    Public Property GirandeCityName2 As String
    Public Property GirandeCityCode2 As String
    Public Property CityFariGirande2 As String
    Public Property GirandeAddress2 As String
    Public Property CodeMelliGirande2 As String
    Public Property CodePostiGirande2 As String
    Public Property CodeAnbarGirande2 As String
    Public Property OstanNameGirande2 As String
    Public Property OstanCodeGirande2 As String
    Public Property GirandeIDnahayi As Nullable(Of Long)
    Public Property GirandeKalaIDnahayi As Nullable(Of Long)
    Public Property GirandeBarnameIDnahayi As Nullable(Of Long)
    Public Property GirandeNamenahayi As String
    Public Property GirandeFamilynahayi As String
    Public Property GirandeTelnahayi As String
    Public Property GirandeMobilenahayi As String
    Public Property GirandeCityNamenahayi As String
    Public Property GirandeCityCodenahayi As String
    Public Property CityFariGirandenahayi As String
    Public Property GirandeAddressnahayi As String
    Public Property CodeMelliGirandenahayi As String
    Public Property CodePostiGirandenahayi As String
    Public Property CodeAnbarGirandenahayi As String
    Public Property OstanNameGirandenahayi As String
    Public Property OstanCodeGirandenahayi As String
    Public Property KalaID As Nullable(Of Long)
    Public Property KalaParentID As Nullable(Of Long)
    Public Property NameasliKala As String
    Public Property CodeasliKala As String
    Public Property Namekalafarei As String
    Public Property VaznKala As Nullable(Of Integer)
    Public Property IsVaznNahayi As Nullable(Of Boolean)
    Public Property NmaeBasteBandi As String
    Public Property CodeBasteBandi As String
    Public Property tedadBaste As Nullable(Of Integer)
    Public Property ArzeshKala As Nullable(Of Decimal)
    Public Property BimeKala As Nullable(Of Decimal)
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
    Public Property Vazn2Nahayi As Nullable(Of Integer)
    Public Property SahebSefareshName As String
    Public Property MarbootBeName As String
    Public Property shomarefoolad As String
    Public Property ShomareDastoorPooyesh As String
    Public Property ShomareHavalePooyesh As String

End Class
