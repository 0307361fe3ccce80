Imports QuateZa
Imports Xunit

Public Class HavaleMandehTests
    ' The order-remainder report: a transfer line's weight less what the bills loaded against the
    ' same transfer number and order row; loads of another row or transfer, goods of a cancelled bill
    ' (EbtalSystem or EbtalSazman) and cancelled transfers (HavaleBatelShode) do not count.
    <Fact>
    Public Sub RemainderIsTransferWeightLessLoadedWeight()
        ' Transfer 2 is cancelled, so its only line (ID 12) must give no row, which is why the
        ' result holds just the two lines of transfer 1.
        Dim havaleha = {New HavaleKarkhane With {.ID = 1, .ShomareSefaresh = "S1", .ShomareHavale = "H1"},
                        New HavaleKarkhane With {.ID = 2, .ShomareSefaresh = "S1", .ShomareHavale = "H3", .HavaleBatelShode = True}}
        ' Vazn is text, and "25,000" must read as 25000, thousands separator and all, for the
        ' first remainder to come out as 10000.
        Dim kalaha = {New HavaleKarkhane_Kala With {.ID = 10, .ParentID = 1, .sharh = "a", .Vazn = "25,000", .Radif = "1"},
                      New HavaleKarkhane_Kala With {.ID = 11, .ParentID = 1, .sharh = "b", .Vazn = "8000", .Radif = "2"},
                      New HavaleKarkhane_Kala With {.ID = 12, .ParentID = 2, .sharh = "c", .Vazn = "5000", .Radif = "1"}}
        ' For H1 row 1, the 9000 (live bill 100) and the 6000 (no ParentID set, so no bill cancels
        ' it) count, making 15000; the 4000 and 2000 belong to cancelled bills 101 and 102. The H2
        ' load is another transfer, and the Nothing weight on row 2 adds zero.
        Dim barnamehKala = {New Barnameh_Kala With {.ParentID = 100, .ShomareHavaleKarkhane = "H1", .RadifSefaresh = "1", .Vazn = 9000},
                            New Barnameh_Kala With {.ShomareHavaleKarkhane = "H1", .RadifSefaresh = "1", .Vazn = 6000},
                            New Barnameh_Kala With {.ParentID = 101, .ShomareHavaleKarkhane = "H1", .RadifSefaresh = "1", .Vazn = 4000},
                            New Barnameh_Kala With {.ParentID = 102, .ShomareHavaleKarkhane = "H1", .RadifSefaresh = "1", .Vazn = 2000},
                            New Barnameh_Kala With {.ShomareHavaleKarkhane = "H2", .RadifSefaresh = "2", .Vazn = 3000},
                            New Barnameh_Kala With {.ShomareHavaleKarkhane = "H1", .RadifSefaresh = "2", .Vazn = Nothing}}
        Dim barnameha = {New Barnameh With {.ID = 100, .EbtalSystem = False}, New Barnameh With {.ID = 101, .EbtalSystem = True},
                         New Barnameh With {.ID = 102, .EbtalSazman = True}}

        Dim rows = HavaleMandeh.Hesab(havaleha, kalaha, barnamehKala, barnameha)

        Assert.Equal(2, rows.Count)
        ' Row 0 is order row 1, with 25000 less 15000 giving 10000; row 1 is order row 2, where
        ' nothing counted was loaded, so it keeps its full 8000.
        Assert.Equal(15000D, rows(0).VaznBarnameh)
        Assert.Equal(10000D, rows(0).Mandeh)
        Assert.Equal(8000D, rows(1).Mandeh)
    End Sub
End Class
