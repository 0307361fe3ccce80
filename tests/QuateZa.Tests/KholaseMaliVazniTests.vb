Imports QuateZa
Imports Xunit

Public Class KholaseMaliVazniTests
    ''' <summary>
    ''' Each bill costs 10 for the warehouse, 2 for loading and 1 for the scale, and its driver's
    ''' code is "D" plus its number, so bills of one number share a driver.
    ''' </summary>
    Private Shared Function Bill(number As String, anbar As String, kolkeraye As Decimal?, vazn As Integer, Optional nahayi As Boolean? = True) As Sp_MaliVazni_Result
        Return New Sp_MaliVazni_Result With {.ShomareBarname = number, .SerialBarname = "S", .codeanbarSender = anbar,
            .kolkeraye = kolkeraye, .Vazn2Nahayi = vazn, .IsVaznNahayi = nahayi, .codemelliDriver1 = "D" & number,
            .NameDriver1 = "N", .FamilyDriver1 = "F", .anbardariCost = 10D, .BargiriCost = 2D, .baskoolCost = 1D}
    End Function

    ' KholaseMaliVazni's fare reports print one settlement row per bill shown, the payable part
    ' being the given percent of the total fare.
    <Fact>
    Public Sub SettlementPaysThePercentOfTheTotalFare()
        ' Bill 7's fare of 1000 at 50 percent gives a payable 500; bill 8 has no fare, which the
        ' table must hold as 0.
        Dim dt = Mohasebat.Tanzimi({Bill("7", "", 1000D, 5), Bill("8", "A1", Nothing, 6)}, 50D)
        Assert.Equal(Mohasebat.sp_MaliVaziiSharAndTarefAnbar.Name, dt.TableName)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("7 / S", dt.Rows(0)("ShomareSerialBarname"))
        Assert.Equal(500D, dt.Rows(0)("pardakhti"))
        Assert.Equal(0D, dt.Rows(1)("kolkeraye"))
    End Sub

    <Fact>
    Public Sub WarehouseReportSumsOnlyBillsFromAWarehouse()
        ' Bill 2's warehouse is only a space, so it counts as none. The A1 row sums bills 1 and 3:
        ' weight 5 + 7 = 12 and warehouse cost 10 + 10 = 20.
        Dim dt = Mohasebat.MosavabatAnbar({Bill("1", "A1", 1D, 5), Bill("2", " ", 1D, 6), Bill("3", "A1", 1D, 7)})
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("A1", dt.Rows(0)("codeanbar"))
        Assert.Equal(2, dt.Rows(0)("tedad"))
        Assert.Equal(12L, dt.Rows(0)("vazn"))
        Assert.Equal(20D, dt.Rows(0)("anbardari"))
    End Sub

    <Fact>
    Public Sub DriverWorkCountsOnlyFinalWeights()
        ' All three bills share driver D1, but only the first has IsVaznNahayi True. The Nothing
        ' and False ones drop out, leaving weight 5 and fare 100.
        Dim dt = Mohasebat.KarkardVaznNahayi({Bill("1", "", 100D, 5), Bill("1", "", 50D, 6, Nothing), Bill("1", "", 25D, 7, False)})
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(1, dt.Rows(0)("tedad"))
        Assert.Equal(5L, dt.Rows(0)("vazn"))
        Assert.Equal(100D, dt.Rows(0)("kolkeraye"))
    End Sub
End Class
