''' <summary>
''' Holds one record of settings as auto-implemented properties with no logic, validation or shared
''' state, so values are only stored here and read back by other code. Every member except ID and
''' the String ones is Nullable, so each can be Nothing as well as zero or False, and readers must
''' handle that unset case. The four _sort members are Nullable(Of Byte), holding 0 to 255 or
''' Nothing, and each sits beside a Boolean flag of the same stem. ID has no access modifier, which
''' for a class property still means Public, and it starts at 0 on a new instance.
''' </summary>
Public Class Pishfarz
    Property ID As Integer
    Public Property ArzeshKala As Nullable(Of Decimal)
    Public Property MeghdarHadaghalKeraye As Nullable(Of Decimal)
    Public Property MeghdarHadeaksarKeraye As Nullable(Of Decimal)
    Public Property OnvanHazineEzafiRanande As String
    Public Property MablaghHazineEzafiRanande As Nullable(Of Decimal)
    Public Property HazineCodeRahgiri As Nullable(Of Decimal)
    Public Property DarsadKomisionAzKerayePaye As String
    Public Property DarsadHaghSazmanAzKerayePaye As String
    Public Property DarsadHazineEjare As String
    Public Property DarsadMaliatBarArzeshAfzoode As String
    Public Property FerestandeDarBarnamehKham As String
    Public Property MablaghArzeshTambar As Nullable(Of Decimal)
    Public Property MablaghPishFarzPayeKeraye As Nullable(Of Decimal)
    Public Property NoveBasteBandi As String
    Public Property Ch_EzafeHazineCodeRahgiri As Nullable(Of Boolean)
    Public Property Ch_FarayandOnline As Nullable(Of Boolean)
    Public Property Ch_EzafeHaghsazman As Nullable(Of Boolean)
    Public Property Ch_EzafeBime As Nullable(Of Boolean)
    Public Property Ch_ArzeshAfzoodeBime As Nullable(Of Boolean)
    Public Property Ch_EzafeHazineBargiri As Nullable(Of Boolean)
    Public Property Ch_EzafeHazineBaskool As Nullable(Of Boolean)
    Public Property Ch_EzafeHazineAnbarDari As Nullable(Of Boolean)
    Public Property Ch_PrintBarnameh As Nullable(Of Boolean)
    Public Property Ch_PrintBarnameh_sort As Nullable(Of Byte)
    Public Property Ch_PrintSoorathesab As Nullable(Of Boolean)
    Public Property Ch_PrintSoorathesab_sort As Nullable(Of Byte)
    Public Property Ch_PrintHavaleKarkhane As Nullable(Of Boolean)
    Public Property Ch_PrintHavaleKarkhane_sort As Nullable(Of Byte)
    Public Property Ch_PrintHavaleBargiri As Nullable(Of Boolean)
    Public Property Ch_PrintHavaleBargiri_sort As Nullable(Of Byte)
    Public Property Ch_SabetBoodanFiltering As Nullable(Of Boolean)
    Public Property Ch_MohasebeSooratHesabAutomatic As Nullable(Of Boolean)
    Public Property Ch_PrintFormModirFani As Nullable(Of Boolean)
    Public Property Ch_MohrModirFani As Nullable(Of Boolean)
    Public Property Ch_PrintSoorathesabMaliat As Nullable(Of Boolean)
    Public Property Ch_AfzayeshAutomaticShomareBarnameh As Nullable(Of Boolean)
    Public Property Ch_PrintCodePostiFerestande As Nullable(Of Boolean)
    Public Property Ch_PrintCodeMelliFerestande As Nullable(Of Boolean)
    Public Property Ch_PrintCodePostiGirande As Nullable(Of Boolean)
    Public Property Ch_PrintCodeMelliGirande As Nullable(Of Boolean)
    Public Property Ch_PrintMobileDriver1 As Nullable(Of Boolean)
    Public Property Ch_PrintMobileDriver2 As Nullable(Of Boolean)
    Public Property Ch_PrintCodeMelliDriver1 As Nullable(Of Boolean)
    Public Property Ch_PrintCodeMelliDriver2 As Nullable(Of Boolean)
    Public Property Ch_PrintAksSazman As Nullable(Of Boolean)
    Public Property Ch_PrintAksWebCam As Nullable(Of Boolean)
    Public Property Ch_PrintEmzaDriver As Nullable(Of Boolean)
    Public Property Ch_PrintAsarAngosht As Nullable(Of Boolean)
    Public Property Ch_UserSysytem As Nullable(Of Boolean)
    Public Property Ch_PrintSahamdarAsli As Nullable(Of Boolean)
    Public Property TozihSabet As String
    Public Property Ch_HazineKhadamatPaye As Nullable(Of Boolean)
    Public Property TarikhTaHavaleZob As Nullable(Of Byte)
    Public Property SaatTaHavaleZob As String
    Public Property darsadbimetakmili As String
    Public Property mainshbime As String
    Public Property maincodebimegar As String
    Public Property internalshbime As String
    Public Property internalcodebimegar As String

    Public Property Ch_komisionexit As Nullable(Of Boolean)
    Public Property DriverfixToMovadian As Nullable(Of Boolean)
    Public Property BarTakhBaskollAddTolazemoldaryaft As Nullable(Of Boolean)
    Public Property ElzamBeTaeidSender As Nullable(Of Boolean)
    Public Property ElzamBeTaeidReciver As Nullable(Of Boolean)
End Class
