''' <summary>
''' Plain data holder with auto-properties only. Nothing here validates values, sets defaults or
''' raises change notifications, so callers must check values themselves.
''' </summary>
Public Class CompanyInf
    ''' <summary>
    ''' As a Long it reads 0 until assigned, so 0 cannot be told apart from never set.
    ''' </summary>
    Public Property SazmanCode As Long
    Public Property Name As String
    Public Property OstanCode As String
    Public Property OstanName As String
    Public Property CityCode As String
    Public Property CityName As String
    Public Property SubCityName As String
    Public Property SubCityCode As String
    Public Property Address As String
    Public Property TelCode As String
    Public Property Tel1 As String
    Public Property Tel2 As String
    Public Property ModirName As String
    Public Property ModirMob As String
    Public Property Operator1Name As String
    Public Property Operator1Mob As String
    Public Property Operator2Name As String
    Public Property Operator2Mob As String

    Public Property ShenaseMelli As String
    Public Property SabtCod As String
    Public Property CodeEghtesadi As String
    Public Property CodePosti As String
    Public Property ZobCode As String
    Public Property FooladCode As String

    ''' <summary>
    ''' These Boolean? flags start as Nothing, which is distinct from False. Compare to True or use
    ''' GetValueOrDefault, because reading .Value throws while unset.
    ''' </summary>
    Public Property Sherkat As Boolean?
    Public Property Moaseseh As Boolean?
    Public Property Personal As Boolean?
    Public Property WebSite As String
    Public Property Email As String
    Public Property ModirFanni As String

    Public Property NameSahebZob As String
    Public Property NameSahebFoolad As String
    Public Property NameSahebSayer As String

    ''' <summary>
    ''' Image arrays stay Nothing until assigned, so check before reading Length.
    ''' </summary>
    Public Property ImgNameSahebZob As Byte()
    Public Property ImgNameSahebFoolad As Byte()
    Public Property ImgNameSahebSayer As Byte()
    Public Property IsKala As Boolean?
    Public Property sazpayam As String
    Public Property sazpayam2 As String
    Public Property kanoonservice As String
    Public Property chapkind As String
    Public Property nobatdehi_elambar As String
    Public Property sendtoseebarname As Boolean?
    Public Property nobatdehiejbari As Boolean?
    Public Property UnicShenaseMaliyati As String
    ''' <summary>
    ''' Kept as a String, so no date format or range is enforced here.
    ''' </summary>
    Public Property ExpireDateToMovadian As String
    Public Property idmovadian As String
    Public Property passmovadian As String
    Public Property elzampayer As Boolean?
    Public Property elzamtahvilgirande As Boolean?
    Public Property Pishok As Boolean?
    Public Property Elzamupdate As Boolean?
    Public Property haghsazmanok As Boolean?
    Public Property masiryab_ID As String
    Public Property masiryab_pass As String
    Public Property masiryab_url1 As String
    Public Property masiryab_url2 As String
    Public Property masiryab_Elzam As Boolean?
    Public Property masiryab1or2 As String
    Public Property masiryabapikey As String

End Class
