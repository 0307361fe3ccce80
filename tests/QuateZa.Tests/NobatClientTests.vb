Imports Newtonsoft.Json
Imports NobatClient
Imports Xunit

''' <summary>
''' Parses a fixed permit search reply from the queue service into the NobatClient models, with no
''' network call, so only the JSON mapping is under test.
''' </summary>
Public Class NobatClientTests
    ' elambar.filter reads the queue service's permit search reply with these settings and copies the
    ' nested fields into its table; each must arrive under the service's camel-case JSON name.
    <Fact>
    Public Sub PermitSearchReplyFillsTheFieldsElambarReads()
        ' Fields the test does not read are sent as explicit nulls, and every nested object the
        ' assertions read is filled.
        Dim reply = "{""count"":1,""data"":[{""queueNr"":12,""licenseNr"":3456,""status"":null,""isConfirmCancel"":null," &
            """terminalInfo"":{""cityName"":""Yazd"",""salonInfo"":{""code"":""S2"",""name"":""Salon""}}," &
            """driverInfo"":{""nationalCode"":""0012345678"",""exNationalCode"":""X9""}," &
            """vehicleInfo"":{""licensePlateCityCode"":""21"",""loaderTypeCode"":310}," &
            """orderInfo"":{""orderId"":7,""senderInfo"":null,""receiverInfo"":null,""newReceiverAddress"":null,""goodsDescriptionInfo"":null," &
            """packageTypeInfo"":{""name"":""Box""},""orderSalonType"":null,""productOwnerInfo"":null," &
            """senderAddress"":{""postalCode"":""8915""},""receiverAddress"":{""cityName"":""Tabriz""}," &
            """goodsInfo"":{""code"":""8001"",""logesticDesc"":""Steel""}}," &
            """dol"":{""draftDate"":null,""senderAddress"":null,""receiverInfo"":null,""receiverAddress"":null,""isCanceled"":null," &
            """senderInfo"":{""nationID"":""1400""},""goodsInfo"":{""code"":""G3""}," &
            """ladingInfo"":{""storageName"":""Store""}}," &
            """bol"":{""bolNr"":null,""bolStatus"":null,""isCanceled"":false,""bolSerialNr"":""B1""}}]}"
        ' With NullValueHandling.Ignore the JSON nulls are skipped, so those properties keep their
        ' defaults, and MissingMemberHandling.Ignore lets reply names without a matching property
        ' pass without an error.
        Dim settings As New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore, .MissingMemberHandling = MissingMemberHandling.Ignore}
        ' Single throws unless the data array yields exactly one entry.
        Dim item = JsonConvert.DeserializeObject(Of PermitList_VMOSearchResult_VM)(reply, settings).Data.Single()

        ' Each assertion walks nested objects, so an unmapped parent fails with a
        ' NullReferenceException before Equal runs.
        Assert.Equal("S2", item.TerminalInfo.SalonInfo.Code)
        Assert.Equal("Yazd", item.TerminalInfo.CityName)
        Assert.Equal("0012345678", item.DriverInfo.NationalCode)
        Assert.Equal("X9", item.DriverInfo.ExNationalCode)
        Assert.Equal("21", item.VehicleInfo.LicensePlateCityCode)
        Assert.Equal(310L, item.VehicleInfo.LoaderTypeCode)
        Assert.Equal("8915", item.OrderInfo.SenderAddress.PostalCode)
        Assert.Equal("Tabriz", item.OrderInfo.ReceiverAddress.CityName)
        ' The reply spells this field "logesticDesc", and the property keeps that spelling.
        Assert.Equal("Steel", item.OrderInfo.GoodsInfo.LogesticDesc)
        Assert.Equal("Box", item.OrderInfo.PackageTypeInfo.Name)
        ' The JSON name "nationID" keeps its capital ID, unlike the other camel-case names.
        Assert.Equal("1400", item.Dol.SenderInfo.NationID)
        Assert.Equal("G3", item.Dol.GoodsInfo.Code)
        Assert.Equal("Store", item.Dol.LadingInfo.StorageName)
        Assert.Equal("B1", item.Bol.BolSerialNr)
    End Sub
End Class
