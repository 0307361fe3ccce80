''' <summary>
''' The sums behind the weight-based financial summary's reports, worked on the rows of
''' Sp_MaliVazni that the window shows.
''' </summary>
Public Class Mohasebat

    ''' <summary>
    ''' The settlement table the fare reports fill: named after the procedure of the city and
    ''' warehouse tariffs whose fares it holds.
    ''' </summary>
    Public Class sp_MaliVaziiSharAndTarefAnbar
        Public Const Name As String = "sp_MaliVaziiSharAndTarefAnbar"
    End Class

    ''' <summary>
    ''' One row per bill: date, number / serial, driver, national code, origin, destination,
    ''' final weight, base fare, total fare, commission, warehouse cost, and the payable amount,
    ''' which is the given percent of the total fare. A missing amount counts as 0.
    ''' </summary>
    Public Shared Function Tanzimi(ByVal rows As IEnumerable(Of Sp_MaliVazni_Result), ByVal darsad As Decimal) As DataTable
        Dim dt As New DataTable(sp_MaliVaziiSharAndTarefAnbar.Name)
        For Each name In {"tarikhsodoor", "ShomareSerialBarname", "namerando", "codemellirando", "mabda", "maghsad"}
            dt.Columns.Add(name)
        Next
        dt.Columns.Add("vazn", GetType(Integer))
        For Each name In {"kerayepaye", "kolkeraye", "komision", "anbardari", "pardakhti"}
            dt.Columns.Add(name, GetType(Decimal))
        Next
        For Each item In rows
            Dim kol As Decimal = If(item.kolkeraye, 0D)
            dt.Rows.Add(item.tarikhsodoor, item.ShomareBarname & " / " & item.SerialBarname,
                        item.NameDriver1 & " " & item.FamilyDriver1, item.codemelliDriver1,
                        item.citySender, item.GirandeCityName, item.Vazn2Nahayi,
                        If(item.KerayePaye, 0D), kol, If(item.Komision, 0D), item.anbardariCost,
                        Math.Round(kol * darsad / 100D, 0))
        Next
        Return dt
    End Function

    ''' <summary>
    ''' True for a bill loaded from a warehouse: its sender has a warehouse code.
    ''' </summary>
    Public Shared Function AzAnbar(ByVal item As Sp_MaliVazni_Result) As Boolean
        Return Not String.IsNullOrWhiteSpace(item.codeanbarSender)
    End Function

    ''' <summary>
    ''' One row per first driver over the bills weighed finally (IsVaznNahayi): bills, final
    ''' weight and total fare, in the order the drivers first appear.
    ''' </summary>
    Public Shared Function KarkardVaznNahayi(ByVal rows As IEnumerable(Of Sp_MaliVazni_Result)) As DataTable
        Dim dt As New DataTable("KarkardVaznNahayi")
        dt.Columns.Add("codemellirando")
        dt.Columns.Add("namerando")
        dt.Columns.Add("tedad", GetType(Integer))
        dt.Columns.Add("vazn", GetType(Long))
        dt.Columns.Add("kolkeraye", GetType(Decimal))
        For Each g In rows.Where(Function(r) r.IsVaznNahayi.GetValueOrDefault()).GroupBy(Function(r) r.codemelliDriver1)
            dt.Rows.Add(g.Key, g.First().NameDriver1 & " " & g.First().FamilyDriver1, g.Count(),
                        g.Sum(Function(r) CLng(r.Vazn2Nahayi)), g.Sum(Function(r) If(r.kolkeraye, 0D)))
        Next
        Return dt
    End Function

    ''' <summary>
    ''' One row per sender warehouse code over the bills loaded from a warehouse: bills, final
    ''' weight, and the warehouse, loading and weighbridge costs.
    ''' </summary>
    Public Shared Function MosavabatAnbar(ByVal rows As IEnumerable(Of Sp_MaliVazni_Result)) As DataTable
        Dim dt As New DataTable("MosavabatAnbar")
        dt.Columns.Add("codeanbar")
        dt.Columns.Add("tedad", GetType(Integer))
        dt.Columns.Add("vazn", GetType(Long))
        For Each name In {"anbardari", "bargiri", "baskool"}
            dt.Columns.Add(name, GetType(Decimal))
        Next
        For Each g In rows.Where(AddressOf AzAnbar).GroupBy(Function(r) r.codeanbarSender)
            dt.Rows.Add(g.Key, g.Count(), g.Sum(Function(r) CLng(r.Vazn2Nahayi)),
                        g.Sum(Function(r) r.anbardariCost), g.Sum(Function(r) r.BargiriCost), g.Sum(Function(r) r.baskoolCost))
        Next
        Return dt
    End Function

End Class
