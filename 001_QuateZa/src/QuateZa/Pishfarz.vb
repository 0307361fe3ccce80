' Holds a flat record of auto-implemented properties with no logic, constructor or methods; nearly
' every value is nullable or a reference type, so an unset value stays Nothing rather than taking
' a zero or False default.
Namespace QuateZa
''' <summary>
''' A new instance has ID 0 and every other property Nothing until a caller assigns it, since no
''' initial values are given.
''' </summary>
Public Class Pishfarz
    Public Property ID As Int32
    Public Property ArzeshKala As Decimal?
    Public Property MeghdarHadaghalKeraye As Decimal?
    Public Property MeghdarHadeaksarKeraye As Decimal?
    Public Property OnvanHazineEzafiRanande As String
    Public Property MablaghHazineEzafiRanande As Decimal?
    Public Property HazineCodeRahgiri As Decimal?
    ''' <summary>
    ''' String properties accept any text as is, including Nothing and the empty string, with no
    ''' parsing or format check at assignment.
    ''' </summary>
    Public Property DarsadKomisionAzKerayePaye As String
    Public Property DarsadHaghSazmanAzKerayePaye As String
    Public Property DarsadHazineEjare As String
    Public Property DarsadMaliatBarArzeshAfzoode As String
    Public Property FerestandeDarBarnamehKham As String
    Public Property MablaghArzeshTambar As Decimal?
    Public Property MablaghPishFarzPayeKeraye As Decimal?
    Public Property NoveBasteBandi As String
    ''' <summary>
    ''' Each Boolean? here is three-valued: True, False or Nothing, so a caller testing one with If
    ''' must handle Nothing separately, for example If(x, False) treats unset as False.
    ''' </summary>
    Public Property Ch_EzafeHazineCodeRahgiri As Boolean?
    Public Property Ch_FarayandOnline As Boolean?
    Public Property Ch_EzafeHaghsazman As Boolean?
    Public Property Ch_EzafeBime As Boolean?
    Public Property Ch_ArzeshAfzoodeBime As Boolean?
    Public Property Ch_EzafeHazineBargiri As Boolean?
    Public Property Ch_EzafeHazineBaskool As Boolean?
    Public Property Ch_EzafeHazineAnbarDari As Boolean?
    Public Property Ch_PrintBarnameh As Boolean?
    ''' <summary>
    ''' Byte? values are limited to 0 through 255; converting a larger number such as 300 into one
    ''' throws OverflowException.
    ''' </summary>
    Public Property Ch_PrintBarnameh_sort As Byte?
    Public Property Ch_PrintSoorathesab As Boolean?
    Public Property Ch_PrintSoorathesab_sort As Byte?
    Public Property Ch_PrintHavaleKarkhane As Boolean?
    Public Property Ch_PrintHavaleKarkhane_sort As Byte?
    Public Property Ch_PrintHavaleBargiri As Boolean?
    Public Property Ch_PrintHavaleBargiri_sort As Byte?
    Public Property Ch_SabetBoodanFiltering As Boolean?
    Public Property Ch_MohasebeSooratHesabAutomatic As Boolean?
    Public Property Ch_PrintFormModirFani As Boolean?
    Public Property Ch_MohrModirFani As Boolean?
    Public Property Ch_PrintSoorathesabMaliat As Boolean?
    Public Property Ch_AfzayeshAutomaticShomareBarnameh As Boolean?
    Public Property Ch_PrintCodePostiFerestande As Boolean?
    Public Property Ch_PrintCodeMelliFerestande As Boolean?
    Public Property Ch_PrintCodePostiGirande As Boolean?
    Public Property Ch_PrintCodeMelliGirande As Boolean?
    Public Property Ch_PrintMobileDriver1 As Boolean?
    Public Property Ch_PrintMobileDriver2 As Boolean?
    Public Property Ch_PrintCodeMelliDriver1 As Boolean?
    Public Property Ch_PrintCodeMelliDriver2 As Boolean?
    Public Property Ch_PrintAksSazman As Boolean?
    Public Property Ch_PrintAksWebCam As Boolean?
    Public Property Ch_PrintEmzaDriver As Boolean?
    Public Property Ch_PrintAsarAngosht As Boolean?
    Public Property Ch_UserSysytem As Boolean?
    Public Property Ch_PrintSahamdarAsli As Boolean?
    Public Property TozihSabet As String
    Public Property Ch_HazineKhadamatPaye As Boolean?
    Public Property TarikhTaHavaleZob As Byte?
    Public Property SaatTaHavaleZob As String

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so adding a member that differs from one of these
    ''' only by letter case would clash and not compile.
    ''' </summary>
    Public Property darsadbimetakmili As String
    Public Property mainshbime As String
    Public Property maincodebimegar As String
    Public Property internalshbime As String
    Public Property internalcodebimegar As String


    ''' <summary>
    ''' Like the flags above, this is nullable, so Nothing here stays distinct from False.
    ''' </summary>
    Public Property Ch_komisionexit As Boolean?
    Public Property DriverfixToMovadian As Boolean?
End Class
End Namespace
