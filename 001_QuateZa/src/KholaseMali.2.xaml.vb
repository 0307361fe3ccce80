' Fills a set of string fields of the window with counts and totals taken from aa, each formatted
' with the N0 pattern, which adds the current culture's group separators and rounds away decimals.
' jam does the work as a series of independent queries. Each total sits in its own Try block, so
' one failing query leaves its field at "0" while the others still get values. ParseAmount
' converts the text amounts read in the two havale loops, turning anything it cannot parse into 0.
' Every call overwrites all of these fields, so jam has to be called again to refresh them.
Imports Microsoft.Web.WebView2.Core
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Design
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Viewer
Imports QuateZa.Helper
Imports System.Windows.Controls

Partial Public Class KholaseMali
    Inherits System.Windows.Window

    ''' <summary>
    ''' Most figures count or sum only entries whose value is above zero, so negative and zero
    ''' values never lower a total. When nothing matches, Sum returns 0 and the field reads "0"
    ''' without reaching the Catch.
    ''' </summary>
    Protected Sub jam()

        ' The counts use N0, so 1234 matching entries show as "1,234" under an en-US culture.
        cdd580ede1e68c0cf32fdae572e6e7fa3 = aa.Where(Function(x) x.jamitaddad > 0).Count.ToString("N0")
        c5539e57e10361184abe44041b0531d78 = aa.Where(Function(x) x.jamitxarid > 0).Count.ToString("N0")
        ' Unlike the counts around it, this total count uses plain ToString, so 1234 shows as
        ' "1234" with no group separator.
        cf1a8e96767b6e13f506ebea987fdba72 = aa.Count.ToString()
        cfc3bdaff79158053a5c6735f4e51713f = aa.Where(Function(x) x.jamitmandeh > 0).Count.ToString("N0")

        Try
            ' If the filter, the sum or the formatting throws, the Catch stores the literal "0",
            ' which looks the same as a true zero total.
            c60f681133e9179c2e8b84567e90fe943 = Convert.ToString(aa.Where(Function(x) x.jamitkolmande > 0).Sum(Function(x) x.jamitkolmande).ToString("N0"))
        Catch ex As Exception
            c60f681133e9179c2e8b84567e90fe943 = "0"
        End Try
        Try
            c2bea51fb341a20338cf0fea13319bbcb = Convert.ToString(aa.Where(Function(x) x.jamitkolmabtal > 0).Sum(Function(x) x.jamitkolmabtal).ToString("N0"))
        Catch ex As Exception
            c2bea51fb341a20338cf0fea13319bbcb = "0"
        End Try
        Try
            cc31cbcc58b7b7802e18f4e87dc3ab0b4 = Convert.ToString(aa.Where(Function(x) x.jamitkolmabtal > 0).Sum(Function(x) x.jamitkolmabtal).ToString("N0"))
        Catch ex As Exception
            cc31cbcc58b7b7802e18f4e87dc3ab0b4 = "0"
        End Try
        Try
            c7963dc788a8bcf3af4f031af70201278 = Convert.ToString(aa.Where(Function(x) x.degmandab > 0).Sum(Function(x) x.degmandab).ToString("N0"))
        Catch ex As Exception
            c7963dc788a8bcf3af4f031af70201278 = "0"
        End Try
        Try
            ca2db0bcdbafb813df8ff24434badf870 = Convert.ToString(aa.Where(Function(x) x.degbsankar > 0).Sum(Function(x) x.degbsankar).ToString("N0"))
        Catch ex As Exception
            ca2db0bcdbafb813df8ff24434badf870 = "0"
        End Try
        Try
            c763d2dcb69b95efa2f619e5b703cf7b8 = Convert.ToString(aa.Where(Function(x) x.degsayer > 0).Sum(Function(x) x.degsayer).ToString("N0"))
        Catch ex As Exception
            c763d2dcb69b95efa2f619e5b703cf7b8 = "0"
        End Try
        Try
            ca852e021611f2fdda77c0f052d9be4bf = Convert.ToString(aa.Where(Function(x) x.kaminghayman > 0).Sum(Function(x) x.kaminghayman).ToString("N0"))
        Catch ex As Exception
            ca852e021611f2fdda77c0f052d9be4bf = "0"
        End Try
        Try
            cbcbdad556920a285a9c363b1ab59f81d = Convert.ToString(aa.Where(Function(x) x.kaminbsankar > 0).Sum(Function(x) x.kaminbsankar).ToString("N0"))
        Catch ex As Exception
            cbcbdad556920a285a9c363b1ab59f81d = "0"
        End Try
        Try
            c932de35e9632f8f65a43496bceeda353 = Convert.ToString(aa.Where(Function(x) x.kaminsayer > 0).Sum(Function(x) x.kaminsayer).ToString("N0"))
        Catch ex As Exception
            c932de35e9632f8f65a43496bceeda353 = "0"
        End Try
        Try
            c32d46b999962ba8286e83ccbe6ae8539 = aa.Where(Function(x) x.mablaghghable > 0).Sum(Function(x) x.mablaghghable).ToString("N0")
        Catch ex As Exception
            c32d46b999962ba8286e83ccbe6ae8539 = "0"
        End Try
        Try
            ' Sums the text amounts of entries whose havale flag is set, using a formula chosen by
            ' takmil. With takmil True and amounts "1000", "200" and "", an entry adds 1,200. With
            ' takmil False, kolmablaghgheirho "500" and mablaghgheirho "1000" add 1,500.
            Dim dsf = (From x In aa
                       Where x.havale).ToList
            Dim p As Double = 0
            For Each pd In dsf.ToList
                If pd.takmil = True Then
                    ' ParseAmount reads the current culture's format. One amount that is empty,
                    ' Nothing or not numeric counts as 0, and the rest of the total still adds up.
                    p += ParseAmount(pd.mablaghgheirho) + ParseAmount(pd.mablaghho) + ParseAmount(pd.takmilmablagh)
                Else
                    p += ParseAmount(pd.kolmablaghgheirho) + ParseAmount(pd.mablaghgheirho)
                End If
            Next
            ' N0 rounds the double total to whole units, so 1234.6 is shown as "1,235".
            c5778580d038d8fbe13d1056731c49be1 = p.ToString("N0")
        Catch ex As Exception
            c5778580d038d8fbe13d1056731c49be1 = "0"
        End Try
        Try
            ce02a6d55dc541a46c6233bd5cf34254c = Convert.ToString(aa.Where(Function(x) x.disegetkol > 0).Sum(Function(x) x.disegetkol).ToString("N0"))
        Catch ex As Exception
            ce02a6d55dc541a46c6233bd5cf34254c = "0"
        End Try
        Try
            c81f90cbea9e9c8b45bf3ba7b66851de3 = Convert.ToString(aa.Where(Function(x) x.disegetho > 0).Sum(Function(x) x.disegetho).ToString("N0"))
        Catch ex As Exception
            c81f90cbea9e9c8b45bf3ba7b66851de3 = "0"
        End Try
        Try
            c3434ba02b087351661466ca2f9b42302 = Convert.ToString(aa.Where(Function(x) x.disegetgheirho > 0).Sum(Function(x) x.disegetgheirho).ToString("N0"))
        Catch ex As Exception
            c3434ba02b087351661466ca2f9b42302 = "0"
        End Try
        Try
            cb7fbfd8e5d4495ebad174cfdcc915b0e = Convert.ToString(aa.Where(Function(x) x.disekol > 0).Sum(Function(x) x.disekol).ToString("N0"))
        Catch ex As Exception
            cb7fbfd8e5d4495ebad174cfdcc915b0e = "0"
        End Try
        Try
            cd8214faf8349992e2aa089638335d9d7 = Convert.ToString(aa.Where(Function(x) x.diseho > 0).Sum(Function(x) x.diseho).ToString("N0"))
        Catch ex As Exception
            cd8214faf8349992e2aa089638335d9d7 = "0"
        End Try
        Try
            c518ebb76f626cf63c1cfbf0a8b2095e3 = Convert.ToString(aa.Where(Function(x) x.disegheirho > 0).Sum(Function(x) x.disegheirho).ToString("N0"))
        Catch ex As Exception
            ' Only this block reports the exception to the user, with a modal message box, before
            ' it falls back to "0". Execution waits until the box is dismissed.
            MsgBox(ex.Message.ToString)
            c518ebb76f626cf63c1cfbf0a8b2095e3 = "0"
        End Try
        Try
            cba80a87988d470237785aa527d6a3fad = Convert.ToString(aa.Where(Function(x) x.curyabkol > 0).Sum(Function(x) x.curyabkol).ToString("N0"))
        Catch ex As Exception
            cba80a87988d470237785aa527d6a3fad = "0"
        End Try
        Try
            ' Uses the same formula as the earlier havale loop but writes the result to a separate
            ' field.
            Dim dsf = (From x In aa
                       Where x.havale).ToList
            Dim p As Double = 0
            For Each pd In dsf.ToList
                If pd.takmil = True Then
                    p += ParseAmount(pd.mablaghgheirho) + ParseAmount(pd.mablaghho) + ParseAmount(pd.takmilmablagh)
                Else
                    p += ParseAmount(pd.kolmablaghgheirho) + ParseAmount(pd.mablaghgheirho)
                End If
            Next
            c83f44981ffcb07fadc953d51d408ed21 = p.ToString("N0")
        Catch ex As Exception
            c83f44981ffcb07fadc953d51d408ed21 = "0"
        End Try
        Try
            ' These three totals filter on a boolean flag instead of a positive value and sum a
            ' different property from the one tested. A flagged entry with a negative amount
            ' therefore lowers the total.
            c8a603e20327ad8add70cc84a1ab0602f = Convert.ToString(aa.Where(Function(x) x.raydbedehkarro = True).Sum(Function(x) x.daryafti).ToString("N0"))
        Catch ex As Exception
            c8a603e20327ad8add70cc84a1ab0602f = "0"
        End Try
        Try
            c6aba5c1cc0da69b016f4f60443f157cb = Convert.ToString(aa.Where(Function(y) y.raydbedehkarho = True).Sum(Function(x) x.daryaftho).ToString("N0"))
        Catch ex As Exception
            c6aba5c1cc0da69b016f4f60443f157cb = "0"
        End Try
        Try
            c619bc00b85e7f9639b0c6cfa28728c84 = Convert.ToString(aa.Where(Function(x) x.raydbedehkargheirho = True).Sum(Function(x) x.daryaftgheirho).ToString("N0"))
        Catch ex As Exception
            c619bc00b85e7f9639b0c6cfa28728c84 = "0"
        End Try

    End Sub

    ''' <summary>
    ''' Double.TryParse uses the current culture with float and thousands styles, so "1,500" gives
    ''' 1500 under en-US. Nothing, an empty string or text such as "abc" makes TryParse fail, and
    ''' the method returns 0 instead of throwing.
    ''' </summary>
    Private Function ParseAmount(s As String) As Double
        Dim v As Double
        If Double.TryParse(s, v) Then Return v
        Return 0
    End Function

End Class
