Imports Stimulsoft.Report.Components
Imports System.IO
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Engine
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Windows.Markup
Imports System.Runtime.InteropServices


Partial Public Class PrintChap
    ''' <summary>
    ''' Fills the Digitalthermal template for the shipment with this ID and opens a preview. Most
    ''' fields are set in their own Try, so a missing row or null value blanks only that field.
    ''' There is no outer Catch, though: a missing ConfigApp row, shipment row or company row, or a
    ''' null serial, throws out to the caller before any preview opens.
    ''' </summary>
    Public Shared Sub Digitalthermal(id As String)
        Dim barnamehchapname As Barnameh
        Dim CompanyInf1 As CompanyInf
        Dim kalabarnamehchap As Barnameh_Kala
        Dim barnamehgirandeh As Barnameh_Girande
        Dim pishfarz As Pishfarz
        Dim conf As ConfigApp
        Dim report As StiReport
        report = New StiReport
        ' The template is loaded before the configuration check, so it is read even when the
        ' method returns early at the printoldbarnameh test.
        report.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Reports/Digitalthermal.mrt")
        ' The compiled-report cache sits under the local app-data folder in a QuateZa subfolder,
        ' with one folder per CLR version, so an assembly built for another runtime is not reused.
        Dim pathh As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Using dbe As New QuateZaEntities
        ' With no ConfigApp row, conf is Nothing and the next line throws straight to the caller.
        conf = dbe.ConfigApp.Select(Function(s) s).FirstOrDefault()


        ' When printoldbarnameh is set, nothing is filled or shown. Exit Sub inside the Using
        ' still disposes the context.
        If conf.printoldbarnameh Then
            Exit Sub
        End If

        pathh = Path.Combine(pathh, "QuateZa")
        pathh = Path.Combine(pathh, RuntimeEnvironment.GetSystemVersion())
        Dim part As String = Path.Combine(pathh, report.GetReportAssemblyCacheName())
        ' A cached assembly replaces the template object loaded above, so every variable below
        ' must be assigned after this block, on the final report object.
        If (File.Exists(part)) Then
            report = StiReport.GetReportFromAssembly(part, True)
        Else
            ' Compile writes the assembly into pathh, so the folder has to exist first.
            If Not Directory.Exists(pathh) Then
                Dim info As DirectoryInfo = Directory.CreateDirectory(pathh)
            End If
            report.Compile(part)
        End If

        ' barnamehchapname is not checked for Nothing. The receiver query and the serial split
        ' below dereference it outside any Try, so an unknown ID ends the method with an
        ' exception.
        barnamehchapname = dbe.Barnameh.Where(Function(s) s.ID = id).Select(Function(s) s).FirstOrDefault
        CompanyInf1 = dbe.CompanyInf.Select(Function(s) s).FirstOrDefault
        ' Only the first cargo line feeds the single-line fields. The receiver is the row with the
        ' highest ID, so the newest receiver entry for the shipment wins.
        kalabarnamehchap = dbe.Barnameh_Kala.Where(Function(s) s.ParentID = id).Select(Function(s) s).FirstOrDefault


        barnamehgirandeh = dbe.Barnameh_Girande.Where(Function(s) s.BarnamehID = barnamehchapname.ID).OrderByDescending(Function(s) s.ID).FirstOrDefault

        pishfarz = dbe.Pishfarz.Select(Function(s) s).FirstOrDefault

        ' The serial is split on "/" with empty parts dropped, and its first two parts are
        ' swapped: "12/345" prints as "345/12", and "a/b/c" as "b/a". With fewer than two parts,
        ' str(1) throws and the raw serial is kept.
        Dim str() As String = barnamehchapname.SerialBarnameh.Split("/".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        Dim SrBr2 As String = ""
        Try
            SrBr2 = str(1) & "/" & str(0)
        Catch ex As Exception
            SrBr2 = barnamehchapname.SerialBarnameh.ToString
        End Try
        Try
            report("NumeroBarnameh") = SrBr2 & "  " & barnamehchapname.ShomareBarnameh
        Catch ex As Exception

        End Try
        Try
            report("Date") = barnamehchapname.TarikhSodoor
        Catch ex As Exception

        End Try
        Try
            report("Hour") = barnamehchapname.saat
        Catch ex As Exception
        End Try
        Try
            report("CodeCounterDownload") = barnamehchapname.CodeRahgiriBarnameh
        Catch ex As Exception

        End Try
        Try
            report("CodeCounterDelivery") = barnamehchapname.CodeRahgiriHavale
        Catch ex As Exception

        End Try
        Try
            report("WeightOfFirm") = Convert.ToString(kalabarnamehchap.VaznMakhsoos)
        Catch ex As Exception

        End Try
        Try
            report("WeightOfLiti") = Convert.ToString(kalabarnamehchap.MeghdareTabieiLitr)
        Catch ex As Exception

        End Try


        Try
            report("CoutSeri") = Convert.ToString(barnamehchapname.KootajNumber)
        Catch ex As Exception

        End Try
        Try
            report("CodeAnbar") = barnamehchapname.ShenaseAnbarNaft
        Catch ex As Exception

        End Try
        Try
            report("movadiNo") = barnamehchapname.movadianResult
        Catch ex As Exception

        End Try

        ' Reads the same first ConfigApp row again. It exists here, because conf was already
        ' dereferenced above.
        Dim configp As ConfigApp
        configp = dbe.ConfigApp.Select(Function(w) w).FirstOrDefault
        If configp.ChapSRnameOnMelliCode Then
            Try
                report("NameSend") = barnamehchapname.SazmanNameSend & "  " & barnamehchapname.SazmanFamilySend
            Catch ex As Exception

            End Try
        Else
            Try
                report("NameSend") = barnamehchapname.NameSend & "  " & barnamehchapname.FamilySend
            Catch ex As Exception

            End Try
        End If
        ' And does not short-circuit, but both sides are safe to evaluate. A null CodePostiSend
        ' compares equal to "" in VB, so an empty or missing postal code falls back to city plus
        ' address.
        If configp.ChapSRaddressOnPostCode And barnamehchapname.CodePostiSend <> "" Then

            Try
                ' Line breaks in the address become spaces, CRLF pairs first and then lone CR.
                ' Mobile and Tel are appended with labels. If either is Nothing, ToString throws
                ' and the whole field stays blank.
                report("AddressSend") = barnamehchapname.SazmanAddressSend.Replace(vbCrLf, " ").ToString().Replace(vbNewLine, " ").ToString().Replace(vbCr, " ").ToString & "" & " Mobile: " & barnamehchapname.MobileSend.ToString & " Tel: " & barnamehchapname.TelSend.ToString
            Catch ex As Exception

            End Try
        Else
            Try
                report("AddressSend") = barnamehchapname.CitySend & "  " & barnamehchapname.AddressSend.ToString.Replace(vbNewLine, " ").ToString().Replace(vbCr, " ").ToString & "" & " Mobile: " & barnamehchapname.MobileSend.ToString & " Tel: " & barnamehchapname.TelSend.ToString
            Catch ex As Exception

            End Try

        End If

        If configp.ChapSRnameOnMelliCode Then

            Try
                report("NameRecive") = barnamehgirandeh.SazmanName & "  " & barnamehgirandeh.SazmanFamily
            Catch ex As Exception

            End Try
        Else
            Try
                report("NameRecive") = barnamehgirandeh.Name & "  " & barnamehgirandeh.Family
            Catch ex As Exception

            End Try

        End If
        ' The IsNot Nothing check keeps a missing receiver from throwing here. That case takes the
        ' Else branch, where reading City throws inside its Try, so the field stays blank.
        If configp.ChapSRaddressOnPostCode AndAlso barnamehgirandeh IsNot Nothing AndAlso barnamehgirandeh.CodePosti <> "" Then
            Try
                report("AddressRecive") = barnamehgirandeh.SazmanAddress.Replace(vbCrLf, " ").ToString().Replace(vbNewLine, " ").ToString().Replace(vbCr, " ").ToString & "" & "Tel: " & barnamehgirandeh.Tel.ToString & " Mobile: " & barnamehgirandeh.Mobile.ToString
            Catch ex As Exception
            End Try
        Else
            Try
                report("AddressRecive") = barnamehgirandeh.City & "  " & barnamehgirandeh.Address.ToString.Replace(vbNewLine, " ").ToString().Replace(vbCr, " ").ToString & "" & "Tel: " & barnamehgirandeh.Tel.ToString & " Mobile: " & barnamehgirandeh.Mobile.ToString
            Catch ex As Exception
            End Try
        End If


        Try
            report("CodeMeliSend") = barnamehchapname.CodeMelliSend
        Catch ex As Exception

        End Try

        Try
            report("CodePostiSend") = barnamehchapname.CodePostiSend
        Catch ex As Exception
        End Try
        Try
            report("CodeMeliReive") = barnamehgirandeh.CodeMelli
        Catch ex As Exception
        End Try
        Try
            report("CodePostiRecive") = barnamehgirandeh.CodePosti
        Catch ex As Exception

        End Try


        Try
            report("NameRanande1") = barnamehchapname.NameDriver1 & "  " & barnamehchapname.FamilyDriver1
        Catch ex As Exception

        End Try
        Try
            report("RanandeKodeMeli1") = barnamehchapname.CodeMelliDriver1
        Catch ex As Exception

        End Try
        Try
            report("NameCity1") = barnamehchapname.NameCityDriver1

        Catch ex As Exception

        End Try

        Try
            report("ShGavaehiName1") = barnamehchapname.ShGavahinameDriver1
        Catch ex As Exception

        End Try

        Try
            report("CChaffir1") = barnamehchapname.CityGavahinameDriver1
        Catch ex As Exception

        End Try
        Try
            ' This field joins the driver's national code and mobile number, with a "Mobile: "
            ' label before the number.
            report("CodeMobileRanande1") = barnamehchapname.CodeMelliDriver1 & " " & "Mobile: " & barnamehchapname.MobileDriver1

        Catch ex As Exception

        End Try

        Try
            report("NameRanande2") = barnamehchapname.NameDriver2 & "  " & barnamehchapname.FamilyDriver2
        Catch ex As Exception

        End Try


        Try
            report("RanandeKodeMeli2") = barnamehchapname.CodeMelliDriver2
        Catch ex As Exception

        End Try

        Try
            report("NameCity2") = barnamehchapname.NameCityDriver2
        Catch ex As Exception
        End Try
        Try
            report("ShGavaehiName2") = barnamehchapname.ShGavahinameDriver2
        Catch ex As Exception
        End Try
        Try
            report("CChaffir2") = barnamehchapname.CityGavahinameDriver2


        Catch ex As Exception
        End Try

        Try
            report("CodeMobileRanande2") = barnamehchapname.CodeMelliDriver2 & " " & "Mobile: " & barnamehchapname.MobileDriver2
        Catch ex As Exception

        End Try

        Try

            ' Plate layouts work as follows. A 5-character plate follows "ایران" unchanged. A
            ' 6-character plate is split 2/1/3 and printed in reverse, so "123456" becomes
            ' toPersianNumber("456") & "3" & toPersianNumber("12"). A plate containing "-" is
            ' split 2/3/3 and needs at least 8 characters; otherwise Substring throws and the raw
            ' plate is printed. A later matching branch overwrites an earlier one, and with no
            ' match MarkazPelak stays unset.
            Select Case barnamehchapname.PelakVasile.Length

                Case Is = 5
                    report("MarkazPelak") = "ایران" & " " & barnamehchapname.PelakVasile
            End Select
            Select Case barnamehchapname.PelakVasile.Length
                Case Is = 6
                    Dim p1 As String = barnamehchapname.PelakVasile.Substring(0, 2).ToString
                    Dim p2 As String = barnamehchapname.PelakVasile.Substring(2, 1).ToString
                    Dim p3 As String = barnamehchapname.PelakVasile.Substring(3, 3).ToString
                    report("MarkazPelak") = "ایران" & " " & toPersianNumber(p3) & "" & p2 & "" & toPersianNumber(p1)
            End Select
            If barnamehchapname.PelakVasile.IndexOf("-") > -1 Then

                Dim p1 As String = barnamehchapname.PelakVasile.Substring(0, 2).ToString
                Dim p2 As String = barnamehchapname.PelakVasile.Substring(2, 3).ToString
                Dim p3 As String = barnamehchapname.PelakVasile.Substring(5, 3).ToString
                report("MarkazPelak") = "ایران" & " " & toPersianNumber(p3) & "" & p2 & "" & toPersianNumber(p1)
            End If
        Catch ex As Exception
            report("MarkazPelak") = barnamehchapname.PelakVasile
        End Try


        Try
            report("SerialVasile") = barnamehchapname.SerialVasile
        Catch ex As Exception
        End Try
        Try
            report("ShahrPlak") = barnamehchapname.CityPelakVasile
        Catch ex As Exception
        End Try

        Try
            report("NameKarkhane") = barnamehchapname.NameVasileKarkhane & " " & barnamehchapname.NameBargir

        Catch ex As Exception

        End Try
        Try
            report("NameHoshmand") = barnamehchapname.HooshmandVasile

        Catch ex As Exception

        End Try

        Try
            report("NameBime") = barnamehchapname.TarikhBimeNameh & " " & barnamehchapname.BimeSales
        Catch ex As Exception

        End Try

        Try
            report("NameKala") = kalabarnamehchap.KalaAsli & " " & kalabarnamehchap.CodeKala
        Catch ex As Exception

        End Try
        Try
            report("CodeIranCode") = kalabarnamehchap.IranCode
        Catch ex As Exception

        End Try

        Dim vazn As Long = 0
        Try
            ' id goes through CDbl for this query, so a non-numeric ID throws here and WeightNet
            ' stays unset while the other fields still fill.
            Dim sum1 = dbe.Barnameh_Kala.Where(Function(w) w.ParentID = CDbl(id))
            For Each item As Barnameh_Kala In sum1
                ' Vazn2 is used when it is nonzero, otherwise Vazn. Lines (1000, 0) and (500, 480)
                ' sum to 1000 + 480 = 1480.
                vazn += IIf(IsNothing(item.Vazn2) Or item.Vazn2 = 0, item.Vazn, item.Vazn2)
            Next item
            report("WeightNet") = CDec(vazn)
        Catch ex As Exception

        End Try
        ' jvaznkol is the collected total printed as KolKerayeText. It adds the flagged charges
        ' below, then bimetakmili, commission and commission tax. It also adds loading and storage
        ' when BarTakhBaskollAddTolazemoldaryaft is set. An amount whose conversion throws is left
        ' out of both its field and the total.
        Dim jvaznkol As Long = 0
        Try

            report("PackingName") = kalabarnamehchap.NameBasteBandi
        Catch ex As Exception

        End Try
        Try
            ' Package counts are summed over all cargo lines. A failed sum leaves the field unset.
            report("PackingNumber") = Convert.ToString(dbe.Barnameh_Kala.Where(Function(w) w.ParentID = CDbl(id)).Sum(Function(s) s.TedadBaste))
        Catch ex As Exception
        End Try
        Try
            ' CityFari is added after a space only when non-empty; a null CityFari compares equal
            ' to "" and is left out. The city code follows after "-".
            report("CitySendV") = barnamehchapname.CitySend & IIf(barnamehchapname.CityFari <> "", " " & barnamehchapname.CityFari, "") & "-" & barnamehchapname.CodeCitySend
        Catch ex As Exception

        End Try
        Try
            report("CityReciveV") = barnamehgirandeh.City & "-" & barnamehgirandeh.CodeCity
        Catch ex As Exception

        End Try
        Try
            ' A null amount makes .Value throw, so the field stays blank. "#,##0" groups thousands
            ' and rounds away decimals, so 1234567.6 prints as "1,234,568".
            report("KerayePayeh") = barnamehchapname.KerayePaye.Value.ToString("#,##0")
        Catch ex As Exception

        End Try
        Try
            ' IIf evaluates both branches. A null HazineBargiri therefore throws through .Value
            ' even when the flag is False, and the field stays unset instead of showing 0. The
            ' same holds for the other IIf amounts below.
            report("HazineBargiri") = IIf(barnamehchapname.AsarBargiriKolKeraye, barnamehchapname.HazineBargiri.Value.ToString("#,##0"), 0)
        Catch ex As Exception

        End Try

        Try
            report("HazineAnbarDari") = IIf(barnamehchapname.AsarAnbardariKolKeraye, barnamehchapname.HazineAnbarDari.Value.ToString("#,##0"), "0")
        Catch ex As Exception
        End Try
        Try
            report("HazineBaskool") = IIf(barnamehchapname.AsarBaskoolKolKeraye, barnamehchapname.HazineBaskool.Value.ToString("#,##0"), "0")
        Catch ex As Exception
        End Try

        ' Only charges whose Asar flag is True count toward jvaznkol. A False flag adds 0 and
        ' prints "0".
        Try
            Dim Hazinehhaghsazman As Long
            Hazinehhaghsazman = IIf(barnamehchapname.AsarHaghSazmanKolKeraye, Convert.ToInt64(barnamehchapname.HaghSazman.Value), 0)
            report("HaghSazman") = Hazinehhaghsazman.ToString("#,##0")
            jvaznkol += Hazinehhaghsazman
        Catch ex As Exception
        End Try
        Try
            Dim Hazinehbime As Long
            Hazinehbime = IIf(barnamehchapname.AsarBimeKolKeraye, Convert.ToInt64(barnamehchapname.MablaghBime.Value), 0)
            report("BimeHazine") = Hazinehbime.ToString("#,##0")
            jvaznkol += Hazinehbime
        Catch ex As Exception
        End Try
        Try
            Dim Hazinehafzode As Long
            Hazinehafzode = IIf(barnamehchapname.AsarArzeshafzoodeKolKeraye, Convert.ToInt64(barnamehchapname.ArzeshafzoodeBime.Value), 0)
            report("ArzeshAfzode") = Hazinehafzode.ToString("#,##0")
            jvaznkol += Hazinehafzode
        Catch ex As Exception
        End Try

        Try
            report("MablagKeraye") = IIf(barnamehchapname.AsarMablaghMazadTerafiki, barnamehchapname.MablaghMazadTerafiki.Value.ToString("#,##0"), "0")
        Catch ex As Exception
        End Try
        Try
            Dim Hazinehekdahrahgiri As Long
            Hazinehekdahrahgiri = IIf(barnamehchapname.AsarHazineCodeRahgiriKolKeraye, Convert.ToInt64(barnamehchapname.HazineCodeRahgiri.Value), 0)
            report("EkdahRahgiri") = Hazinehekdahrahgiri.ToString("#,##0")
            jvaznkol += Hazinehekdahrahgiri
        Catch ex As Exception

        End Try
        Try
            Dim Hazinehkhadamate As Long
            Hazinehkhadamate = IIf(barnamehchapname.Asarkhpayane, Convert.ToInt64(barnamehchapname.khpayane.Value), 0)
            report("KhadamatPayane") = Hazinehkhadamate.ToString("#,##0")
            jvaznkol += Hazinehkhadamate
        Catch ex As Exception

        End Try

        Try
            ' Supplementary insurance is added through Decimal, and a null value counts as 0.
            ' Convert.ToInt64 rounds to the nearest whole number with ties to even, so 120000 +
            ' 2500.5 gives 122500.
            Dim BimeOmr As Decimal = jvaznkol
            jvaznkol = Convert.ToInt64(BimeOmr + barnamehchapname.bimetakmili.GetValueOrDefault())

        Catch ex As Exception

        End Try


        Try
            report("PishKeraye") = IIf(barnamehchapname.AsarPishKeraye, barnamehchapname.PishKeraye.Value.ToString("#,##0"), "0")
        Catch ex As Exception
        End Try


        ' When kolkerayebakomision is set, the printed total is KolKeraye plus commission plus
        ' commission tax; for example, 1000000 + 50000 + 4500 prints "1,054,500". Otherwise
        ' KolKeraye is printed alone. A null amount makes .Value throw and leaves the field unset.
        Try
            Dim kolkeraye As Double = 0
            If barnamehchapname.kolkerayebakomision Then
                kolkeraye = Double.Parse(Double.Parse(barnamehchapname.KolKeraye.Value) +
                Double.Parse(barnamehchapname.MeghdarKomisiomKham.Value) +
                Double.Parse(barnamehchapname.MaliatKomisiomKham.Value))
                report("TotoalKeraye") = kolkeraye.ToString("#,##0")
            Else
                report("TotoalKeraye") = barnamehchapname.KolKeraye.Value.ToString("#,##0")
            End If

        Catch ex As Exception
        End Try

        ' The same total as TotoalKeraye is spelled out in Persian words and followed by the
        ' currency word. A null amount leaves the field unset.
        Try
            Dim kolkeraye As Double = 0
            If (barnamehchapname.kolkerayebakomision) Then
                kolkeraye = Double.Parse(Double.Parse(barnamehchapname.KolKeraye.Value) +
                Double.Parse(barnamehchapname.MeghdarKomisiomKham.Value) + Double.Parse(barnamehchapname.MaliatKomisiomKham.Value))
                report("TotoalKerayeText") = JntNum2Text.Num2Text.ToFarsi(kolkeraye) + " " + "تومان"
            Else
                ' CType to Long rounds any fractional part before the amount is converted to
                ' words.
                report("TotoalKerayeText") = JntNum2Text.Num2Text.ToFarsi(CType(barnamehchapname.KolKeraye.Value, Long)) + " " + "تومان"

            End If
        Catch ex As Exception

        End Try
        Try
            report("NameCompany") = CompanyInf1.Name

        Catch ex As Exception
        End Try
        Try
            report("SorateLading") = barnamehchapname.SooratHesabBedehiHavale

        Catch ex As Exception
        End Try

        Try
            ' The result is always exactly 7 characters: "42" becomes "0000042", and "123456789"
            ' is cut to "1234567".
            report("CodeSherkatQuateZa") = CompanyInf1.SazmanCode.ToString.PadLeft(7, "0"c).Substring(0, 7).ToString
        Catch ex As Exception
        End Try
        Try
            ' Commission and its tax are added to jvaznkol with no Asar flag check.
            Dim komision As Long
            komision = Convert.ToInt64(barnamehchapname.MeghdarKomisiomKham.Value)
            report("KomisionPrice") = komision.ToString("#,##0")
            jvaznkol += komision
        Catch ex As Exception
        End Try
        Try
            Dim maliatkomision As Long
            maliatkomision = Convert.ToInt64(barnamehchapname.MaliatKomisiomKham.Value)
            report("MaliateKomision") = maliatkomision.ToString("#,##0")
            jvaznkol += maliatkomision
        Catch ex As Exception
        End Try

        Try
            ' With this flag set, loading and storage costs join jvaznkol whatever their Asar
            ' flags say, and KolKerayeText later gets a "+" prefix.
            If barnamehchapname.BarTakhBaskollAddTolazemoldaryaft Then
                Dim hazineanbarbargiri As Long
                hazineanbarbargiri = Convert.ToInt64(barnamehchapname.HazineBargiri.Value)
                jvaznkol += hazineanbarbargiri
            End If
        Catch ex As Exception
        End Try

        Try
            If (barnamehchapname.BarTakhBaskollAddTolazemoldaryaft) Then
                Dim hazineanbar As Long
                hazineanbar = Convert.ToInt64(barnamehchapname.HazineAnbarDari.Value)
                jvaznkol += hazineanbar
            End If
        Catch ex As Exception
        End Try
        Try

            report("TextKolKomision") = barnamehchapname.JamArzeshKala.Value.ToString("#,##0")
        Catch ex As Exception

        End Try
        Try
            report("NameBPishBimeGar") = IIf(IsNothing(barnamehchapname.NameBimeGar), "", barnamehchapname.NameBimeGar)
        Catch ex As Exception

        End Try
        Try
            report("CodeBimeGar") = IIf(IsNothing(barnamehchapname.ShomareGharardadBimegar), "", barnamehchapname.ShomareGharardadBimegar)
        Catch ex As Exception

        End Try

        Try
            report("AddSazmanTarabar") = CompanyInf1.Address.ToString
        Catch ex As Exception

        End Try
        Try
            ' Hyphens are removed from the warning message, and a null message prints as empty.
            report("WarningMes") = IIf(IsNothing(barnamehchapname.warningMessage), "", barnamehchapname.warningMessage.Replace("-", ""))
        Catch ex As Exception

        End Try

        Try
            report("Tozihat") = barnamehchapname.TozihBarnameh.ToString
        Catch ex As Exception

        End Try
        Try
            ' If there is no Pishfarz row, reading TozihSabet throws and the field stays blank.
            report("TozihatSabet") = ((pishfarz).TozihSabet)
        Catch ex As Exception

        End Try
        Try
            report("SahamdarBarnameh") = barnamehchapname.NameSahamdarBarnameh.ToString
        Catch ex As Exception

        End Try
        Try
            report("UserState") = IIf(IsNothing(barnamehchapname.UserOperator), "", barnamehchapname.UserOperator)
        Catch ex As Exception

        End Try
        Try
            report("NameSoratHesab") = (barnamehchapname.SooratHesabBedehiHavale.ToString)
        Catch ex As Exception

        End Try
        Try
            ' VaznList joins at most three cargo lines with " , ". Each entry is the name
            ' (KalaFari when non-empty, else KalaAsli), then "-" and the weight, then each
            ' non-empty optional number after its own "-". For KalaAsli "X", Vazn 24000, Vazn2 0
            ' and RadifBarbari "12", the entry is "X-24,000-12". A nonzero Vazn2 is printed
            ' without separators.
            Dim GetBaskools = dbe.Barnameh_Kala.Where(Function(x) x.ParentID = CDbl(id))
            Dim letrankol As String = ""
            Dim j As Integer = 0
            For Each itemBaskll As Barnameh_Kala In GetBaskools
                If letrankol <> "" Then letrankol += " , "
                letrankol += IIf(itemBaskll.KalaFari = "", itemBaskll.KalaAsli, itemBaskll.KalaFari) & "" & "-" & IIf(IsNothing(itemBaskll.Vazn2) Or itemBaskll.Vazn2 = 0, CDbl(itemBaskll.Vazn).ToString("#,##0"), itemBaskll.Vazn2) & IIf(itemBaskll.RadifBarbari = "" Or IsNothing(itemBaskll.RadifBarbari), "", "-" & itemBaskll.RadifBarbari) & IIf(itemBaskll.RadifSefareshKarkhane = "" Or IsNothing(itemBaskll.RadifSefareshKarkhane), "", "-" & itemBaskll.RadifSefareshKarkhane) & IIf(itemBaskll.ShomareHavaleKarkhane = "" Or IsNothing(itemBaskll.ShomareHavaleKarkhane), "", "-" & itemBaskll.ShomareHavaleKarkhane) & IIf(itemBaskll.ShomareDastoorPooyesh = "" Or IsNothing(itemBaskll.ShomareDastoorPooyesh), "", "-" & itemBaskll.ShomareDastoorPooyesh) & IIf(itemBaskll.ShomareHavalePooyesh = "" Or IsNothing(itemBaskll.ShomareHavalePooyesh), "", "-" & itemBaskll.ShomareHavalePooyesh) & IIf(itemBaskll.shomarefoolad = "", "", "-" & itemBaskll.shomarefoolad)
                j += 1
                If j >= 3 Then Exit For

            Next
            report("VaznList") = letrankol
        Catch ex As Exception

        End Try

        ' These assignments sit outside any Try, as does everything up to the preview except the
        ' ArzeshBime, bank and full-plate blocks. An exception from here on reaches the caller,
        ' and no preview opens.
        If barnamehchapname.BarTerafiki Then
            report("UnderTarafiki") = "تحت نظر شرکت حمل و نقل ترافیک"
        Else
            report("UnderTarafiki") = "  "
        End If
        If barnamehchapname.EbtalSystem Then
            report("SystemStateShow") = "ثبت سامانه ای"
        Else
            report("SystemStateShow") = "  "

        End If
        If barnamehchapname.KerayePasAzResid Then
            report("KerayePasAzResidPrint") = "کرایـه بعد از ورود و قبل از صدور بارنامه محاسبه شده است."
        Else
            report("KerayePasAzResidPrint") = "  "
        End If

        ' Each percentage label is the Persian caption followed directly by the raw value, with no
        ' space or percent sign between them.
        report("DarsadKomisiomKham") = String.Concat("درصد کمیسیون خام", Convert.ToString(barnamehchapname.DarsadKomisiomKham))
        report("DarsadArzeshAfzode") = String.Concat("درصد افزایش کرایه واحد سنگین", Convert.ToString(barnamehchapname.DarsadArzeshAfzoode))
        report("DarsadBimeHazine") = String.Concat("درصد افزایش ارزش افزوده ارزش بیمه", Convert.ToString(barnamehchapname.DarsadArzeshafzoodeBime))
        report("DarsadHaghSazman") = String.Concat("درصد حق عضویت سازمان", Convert.ToString(barnamehchapname.DarsadHaghSazman))
        ' When SherkatVasile is True, "-" replaces the total.
        If (barnamehchapname.SherkatVasile = False) Then
            If (barnamehchapname.BarTakhBaskollAddTolazemoldaryaft) Then
                report("KolKerayeText") = String.Concat("+", jvaznkol.ToString("#,##0"))
            Else
                report("KolKerayeText") = jvaznkol.ToString("#,##0")
            End If

        Else
            report("KolKerayeText") = "-"

        End If


        report("CodeEghtesadi") = barnamehchapname.codeEghtesadi

        Try
            ' A null bimetakmili makes .Value throw, so ArzeshBime falls back to "0".
            report("ArzeshBime") = (Convert.ToDouble(barnamehchapname.bimetakmili.Value)).ToString("#,##0")
        Catch ex As Exception
            report("ArzeshBime") = "0"
        End Try

        report("Sherkatsave") = barnamehchapname.SherkatVasile
        Try
            ' driverinf is looked up by IDDriver1 through CDbl. Any failure in this block, such as
            ' a missing driver row, skips every later assignment in it, MoneyReal included.
            Dim driverinf = dbe.Driver.Where(Function(z) z.ID = CDbl(barnamehchapname.IDDriver1)).Select(Function(d) d).FirstOrDefault
            ' The bank name depends on the shipment's ShabaBankiDrv1, while the card fields depend
            ' on the driver row. An empty or null value counts as missing in each test.
            If barnamehchapname.ShabaBankiDrv1 = "" Or IsNothing(barnamehchapname.ShabaBankiDrv1) Then
                report("NameBank") = "دارای کارت بانکی نیست"
            Else
                report("NameBank") = driverinf.BankName
            End If
            If driverinf.BankCartBanki = "" Or IsNothing(driverinf.BankCartBanki) Then
                report("CartBank") = "دارای کارت بانکی نیست"
            Else
                report("CartBank") = driverinf.BankCartBanki
            End If
            If barnamehchapname.ShabaBankiDrv1 = "" Or IsNothing(barnamehchapname.ShabaBankiDrv1) Then
                ' With no Sheba value, the TextSheba component is hidden rather than filled. CObj
                ' makes the Visible assignment late-bound.
                CObj(report.GetComponentByName("TextSheba")).Visible = False
            Else

                ' The stored number gets an "IR" prefix.
                report("ShebaBank") = "IR" & barnamehchapname.ShabaBankiDrv1
            End If
            If driverinf.ShomareCartBanki = "" Or IsNothing(driverinf.ShomareCartBanki) Then
                CObj(report.GetComponentByName("TextCardBank")).Visible = False

            Else
                report("CodeCartBank") = (driverinf.ShomareCartBanki)
            End If

            ' The shipment number, the caption and KolKeraye are joined with no spaces or
            ' separators.
            report("MoneyReal") = barnamehchapname.ShomareBarnameh.ToString & "" & "مبلغ مبنای پرداخت" & "" & barnamehchapname.KolKeraye.ToString

        Catch ex As Exception

        End Try




        Try


            ' The plate rules match MarkazPelak, with the plate city code and the vehicle serial
            ' appended after spaces. Any failure prints the raw plate.
            Dim kodemarkaz As String = barnamehchapname.PelakVasile


            Select Case kodemarkaz.Length

                Case Is = 5

                    report("MarkazPelakFull") = "ایران" & " " & kodemarkaz & " " & barnamehchapname.CityPelakVasile & " " & barnamehchapname.SerialVasile

            End Select
            Select Case kodemarkaz.Length
                Case Is = 6
                    Dim p1 As String = kodemarkaz.Substring(0, 2).ToString
                    Dim p2 As String = kodemarkaz.Substring(2, 1).ToString
                    Dim p3 As String = kodemarkaz.Substring(3, 3).ToString

                    report("MarkazPelakFull") = "ایران" & " " & toPersianNumber(p3) & "" & p2 & "" & toPersianNumber(p1) & " " & barnamehchapname.CityPelakVasile & " " & barnamehchapname.SerialVasile
            End Select

            If kodemarkaz.IndexOf("-") > -1 Then
                Dim p1 As String = kodemarkaz.Substring(0, 2).ToString
                Dim p2 As String = kodemarkaz.Substring(2, 3).ToString
                Dim p3 As String = kodemarkaz.Substring(5, 3).ToString
                report("MarkazPelakFull") = "ایران" & " " & toPersianNumber(p3) & "" & p2 & "" & toPersianNumber(p1) & " " & barnamehchapname.CityPelakVasile & " " & barnamehchapname.SerialVasile
            End If
        Catch ex As Exception
            report("MarkazPelakFull") = barnamehchapname.PelakVasile
        End Try
        ' idfull is the 7-character organization code, "-", the first four characters of the issue
        ' date, "/", the shipment number, two spaces and the raw serial. A missing company row
        ' throws to the caller here.
        report("idfull") = CompanyInf1.SazmanCode.ToString.PadLeft(7, "0"c).Substring(0, 7) & "-" & Mid(barnamehchapname.TarikhSodoor, 1, 4).ToString & "/" & barnamehchapname.ShomareBarnameh & "" & "  " & barnamehchapname.SerialBarnameh

        report("NameSherkat") = CompanyInf1.Name
        report("DateOfSodor") = barnamehchapname.TarikhSodoor
        report("ManagerTec") = CompanyInf1.ModirFanni

        report("DriverName1") = barnamehchapname.NameDriver1 & "  " & barnamehchapname.FamilyDriver1
        report("State") = CompanyInf1.OstanName

        report("City") = CompanyInf1.CityName

        report("NameCarrier") = barnamehchapname.NameVasileKarkhane & " " & barnamehchapname.NameBargir

        ' When MainWindow.onlineejbari is False and CodeRahgiriBarnameh is empty, CodeBarcode
        ' stays unset. Otherwise a numeric shipment number yields the encrypted value, or the
        ' placeholder "CODEBARSAVECONFIG" when SabtNahai is set and CodeRahgiriBarnameh is empty.
        ' A missing or non-numeric number gives "DONTSAVEONLINE".
        If ((MainWindow.onlineejbari = False) And barnamehchapname.CodeRahgiriBarnameh = "") Then

        Else
            ' And evaluates all three tests, which is harmless because comparing or testing
            ' Nothing does not throw. IsNumeric rejects both empty and null values.
            If barnamehchapname.ShomareBarnameh <> "" And Not IsNothing(barnamehchapname.ShomareBarnameh) And IsNumeric(barnamehchapname.ShomareBarnameh) Then
                If barnamehchapname.SabtNahai And barnamehchapname.CodeRahgiriBarnameh = "" Then
                    report("CodeBarcode") = "CODEBARSAVECONFIG"
                Else
                    ' The input to CodingWindows.Encrypt is the shipment number, a space and the
                    ' issue date.
                    report("CodeBarcode") = CodingWindows.Encrypt(barnamehchapname.ShomareBarnameh + " " + barnamehchapname.TarikhSodoor, True)
                End If
            Else
                report("CodeBarcode") = "DONTSAVEONLINE"
            End If

        End If

        ' vahede is the issue date with its slashes removed, then the shipment number, then the
        ' unpadded organization code. A null date or number makes ToString throw out of the
        ' method. Both barcode ID fields get this same value.
        Dim vahede As String = barnamehchapname.TarikhSodoor.ToString.Replace("/", "").ToString & "" & barnamehchapname.ShomareBarnameh.ToString & "" & CompanyInf1.SazmanCode.ToString

        report("CodeIDBarcode") = "" & vahede & ""
        report("CodeIDLion") = "" & vahede & ""

        ' StiOptions are process-wide, so these toolbar settings also apply to any Stimulsoft
        ' viewer opened later.
        StiOptions.Viewer.Windows.ShowPrintButton = True
        StiOptions.Viewer.Windows.ShowOpenButton = False
        StiOptions.Viewer.Windows.ShowSaveButton = True
        StiOptions.Viewer.Windows.ShowBookmarksPanel = False
        StiOptions.Viewer.Windows.ShowSendEMailButton = False
        StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False


        ' The Persian localization is reloaded from Language/FaCulture.xml on every call.
        StiOptions.Localization.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Language/FaCulture.xml")

        ' Show runs inside the Using, so the context is disposed only after Show returns.
        report.Show(True)
        End Using

    End Sub

End Class
