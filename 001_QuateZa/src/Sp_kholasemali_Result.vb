''' <summary>
''' Holds one flat record of 45 read-write auto-properties with no logic, validation or shared
''' state, so any values assigned are kept exactly as given and callers must check them themselves.
''' ID is a plain Long and reads as 0 until set. The Boolean, Decimal and Double members are
''' Nullable, so a missing value stays Nothing rather than becoming False or 0. Code reading them
''' should test HasValue or use GetValueOrDefault before arithmetic or comparisons. The String
''' members default to Nothing, including the date and time text in TarikhSodoor and saat, which is
''' kept as text rather than a date type. DarsadKomisiomKham is the only Double.
''' </summary>
Public Class Sp_kholasemali_Result
    Public Property ID As Long
    Public Property TarikhSodoor As String
    Public Property saat As String
    Public Property ShomareBarnameh As String
    Public Property SerialBarnameh As String
    Public Property NameDriver1 As String
    Public Property FamilyDriver1 As String
    Public Property HooshmandDriver1 As String
    Public Property CodeMelliDriver1 As String
    Public Property MobileDriver1 As String
    Public Property hooshmanVasile As String
    Public Property nameBargir As String
    Public Property PelakVasile As String
    Public Property SerialVasile As String
    Public Property NameSend As String
    Public Property FamilySend As String
    Public Property citySender As String
    Public Property SenderAddress As String
    Public Property CodeMelliSend As String
    Public Property sahamdarName As String
    Public Property EbtalSazman As Nullable(Of Boolean)
    Public Property KerayePaye As Nullable(Of Decimal)
    Public Property MeghdarKomisiomKham As Nullable(Of Decimal)
    Public Property EbtalSystem As Nullable(Of Boolean)
    Public Property IssabtNahayi As Nullable(Of Boolean)
    Public Property token As String
    Public Property movadianResult As String
    Public Property ShomareGharardadBimegar As String
    Public Property NameVasileKarkhane As String
    Public Property JamArzeshKala As Nullable(Of Decimal)
    Public Property ArzeshafzoodeBime As Nullable(Of Decimal)
    Public Property CodeRahgiriBarnameh As String
    Public Property KolKerayeBaKomision As Nullable(Of Boolean)
    Public Property MablaghLazenaldaryaftDriver As Nullable(Of Decimal)
    Public Property MablaghDaryaftiDriver As Nullable(Of Decimal)
    Public Property MablaghBedehiDriver As Nullable(Of Decimal)
    Public Property BimeTakmili As Nullable(Of Decimal)
    Public Property khpayane As Nullable(Of Decimal)
    Public Property PishKeraye As Nullable(Of Decimal)
    Public Property KolKeraye As Nullable(Of Decimal)
    Public Property HaghSazman As Nullable(Of Decimal)
    Public Property DarsadKomisiomKham As Nullable(Of Double)
    Public Property MaliatKomisiomKham As Nullable(Of Decimal)
    Public Property MablaghBime As Nullable(Of Decimal)

End Class
