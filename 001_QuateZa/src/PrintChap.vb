Imports System.Windows
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports Entity
Imports System.Data.Entity.Validation
Imports Newtonsoft.Json
Imports System.IO
Imports Stimulsoft.Report
Imports Microsoft.Web.WebView2.Core
Imports System.Net.Http
Imports MhclassLib
Imports System.Data.Entity.SqlServer
Imports System.Runtime.InteropServices
Partial Public Class PrintChap
    ''' <summary>
    ''' Loads a Stimulsoft template, swaps in a cached compiled copy of it (or builds one), fills
    ''' its variables from one Barnameh record, the first CompanyInf row and a Barnameh_Girande
    ''' found through the record's first Barnameh_Kala, then shows it in the viewer. Each cost is
    ''' added to the running totals only when its matching Asar flag is True, and the same flags
    ''' drive both the TotalCost and TotalDeduction figures. Any exception from loading, querying or
    ''' filling is caught and shown in a message box instead of being rethrown.
    ''' </summary>
    Public Shared Sub soorathesabDriver(id As String)
        Try

            Dim Barnameh_Girande As Barnameh_Girande
            ' The context stays open until after report.Show returns, so every query below runs on
            ' this one context.
            Using asd As New QuateZaEntities
            Dim report = New StiReport()
            report.Load((System.AppDomain.CurrentDomain.BaseDirectory & "Report/Barnameh/driversoorathesab1.mrt"))

            ' The cache path is LocalApplicationData\Stimulsoft\<runtime version>\<report cache
            ' name>, so each runtime version keeps its own compiled copy.
            Dim strPathReport As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            strPathReport = System.IO.Path.Combine(strPathReport, "Stimulsoft")
            strPathReport = System.IO.Path.Combine(strPathReport, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
            Dim strCachePathReport As String = System.IO.Path.Combine(strPathReport, report.GetReportAssemblyCacheName())
            ' When a compiled copy exists it replaces the template loaded above; otherwise the
            ' template is compiled into that path, with the folder created first so the compiled
            ' file can be written.
            If System.IO.File.Exists(strCachePathReport) Then
                report = StiReport.GetReportFromAssembly(strCachePathReport, True)
            Else
                If Not System.IO.Directory.Exists(strPathReport) Then
                    Dim objNewDirectory As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(strPathReport)
                End If
                report.Compile(strCachePathReport)
            End If
            Dim Barnameh = asd.Barnameh.Where(Function(x) x.ID = id).Select(Function(x) x).FirstOrDefault()


            Dim companyinfo = asd.CompanyInf.Select(Function(x) x).FirstOrDefault()

            ' Only the first goods row of the bill is used, both for KalaAsli and to find the
            ' receiver.
            Dim bk = asd.Barnameh_Kala.Where(Function(x) x.ParentID = id).FirstOrDefault()

            ' Ordering by ID descending picks the receiver row with the highest ID; when bk is
            ' Nothing the receiver stays unset and the receiver fields below are skipped.
            If bk IsNot Nothing Then Barnameh_Girande = asd.Barnameh_Girande.Where(Function(x) x.ParentID = bk.ID).OrderByDescending(Function(x) x.ID).FirstOrDefault()

            report("CompanyName") = companyinfo.Name
            report("TarikhSodoor") = Barnameh.TarikhSodoor
            report("Tel") = companyinfo.Tel1 & " - " & companyinfo.Tel2
            report("SoorathesabBedehiHavale") = Barnameh.SooratHesabBedehiHavale
            report("CompanyAdress") = companyinfo.Address
            report("nameDriver") = Barnameh.NameDriver1 & " " & Barnameh.FamilyDriver1
            report("NationalIDDriver") = Barnameh.HooshmandDriver1
            report("CodeMelliDriver") = Barnameh.CodeMelliDriver1
            report("MobileDriver") = Barnameh.MobileDriver1
            report("ShomarePayanehGavahiname") = Barnameh.ShGavahinameDriver1
            report("ShahreSodoreGavahiname") = Barnameh.CityGavahinameDriver1

            report("NameVasile") = Barnameh.NameVasileKarkhane
            report("NationalIDVasile") = Barnameh.HooshmandVasile
            report("NameBargir") = Barnameh.NameBargir
            report("MobileVasile") = Barnameh.MobileVasile
            ' A 5-character plate just gets the fixed prefix; a 6-character plate is split 2+1+3
            ' and rebuilt as last three, middle, first two, with the digit groups passed through
            ' toPersianNumber, e.g. "12A345" gives prefix & toPersianNumber("345") & "A" &
            ' toPersianNumber("12").
            Try
                Dim Pelak As String
                Pelak = Barnameh.PelakVasile
                If Pelak.Length = 5 Then
                    report("PelakVasile") = "ایران " & Pelak
                End If
                If Pelak.Length = 6 Then
                    Dim str1 As String
                    Dim str2 As String
                    Dim str3 As String
                    str1 = Pelak.Substring(0, 2).ToString()
                    str2 = Pelak.Substring(2, 1).ToString()
                    str3 = Pelak.Substring(3, 3).ToString()
                    report("PelakVasile") = "ایران " & toPersianNumber(str3) & str2 & toPersianNumber(str1)
                End If
                ' This check runs after the length checks, so for a value that already holds the
                ' prefix it overwrites their result, splitting from index 0 as 2+3+3 characters.
                If Pelak.IndexOf("ایران") > -1 Then
                    Dim str1 As String
                    Dim str2 As String
                    Dim str3 As String
                    str1 = Pelak.Substring(0, 2).ToString()
                    str2 = Pelak.Substring(2, 3).ToString()
                    str3 = Pelak.Substring(5, 3).ToString()
                    report("PelakVasile") = "ایران " & toPersianNumber(str3) & str2 & toPersianNumber(str1)
                End If

            Catch ex As Exception
                ' Any failure in the plate handling, such as a Nothing plate or a string too short
                ' for Substring, falls back to the stored value as is.
                report("PelakVasile") = Barnameh.PelakVasile
            End Try

            report("SerialBargir") = Barnameh.CityPelakVasile & " " & Barnameh.SerialVasile
            report("ShomarehBarnameh") = Barnameh.ShomareBarnameh & " - " & Barnameh.SerialBarnameh
            report("NameForoshande") = Barnameh.NameSend & " " & Barnameh.FamilySend
            report("KartKhoshkbarForoshande") = Barnameh.CitySend
            If Barnameh_Girande IsNot Nothing Then
                report("NameGahanDarGahanKol") = Barnameh_Girande.Name & " " & Barnameh_Girande.Family
                report("TelGahanDarGahanKol") = Barnameh_Girande.City & " " & Barnameh_Girande.CityFari
            End If


            report("AvarezKol") = Barnameh.KerayePaye
            ' GeneralTaxHaghlAmal starts at zero and collects each flagged fee; e.g. HazineBargiri
            ' 100 and HazineBaskool 50 with only those two flags True give 150, and TotalCost
            ' becomes 150 plus bimetakmili, or plus 0 when bimetakmili is null.
            Dim GeneralTaxHaghlAmal As Decimal
            If Barnameh.AsarBargiriKolKeraye = True Then
                GeneralTaxHaghlAmal += Barnameh.HazineBargiri
                report("LoadingCost") = Barnameh.HazineBargiri
            End If
            If Barnameh.AsarBaskoolKolKeraye = True Then
                GeneralTaxHaghlAmal += Barnameh.HazineBaskool
                report("WeighingCost") = Barnameh.HazineBaskool
            End If
            If Barnameh.AsarAnbardariKolKeraye = True Then
                GeneralTaxHaghlAmal += Barnameh.HazineAnbarDari
                report("WarehouseCost") = Barnameh.HazineAnbarDari
            End If
            If Barnameh.AsarHazineCodeRahgiriKolKeraye = True Then
                GeneralTaxHaghlAmal += Barnameh.HazineCodeRahgiri
            End If
            If Barnameh.Asarkhpayane = True Then
                GeneralTaxHaghlAmal += Barnameh.khpayane
            End If
            If Barnameh.AsarBimeKolKeraye = True Then
                ' Both MablaghBime and ArzeshafzoodeBime enter the total, but InsuranceCost shows
                ' only ArzeshafzoodeBime.
                GeneralTaxHaghlAmal += Barnameh.MablaghBime + Barnameh.ArzeshafzoodeBime
                report("InsuranceCost") = Barnameh.ArzeshafzoodeBime
            End If
            If Barnameh.AsarHaghSazmanKolKeraye = True Then
                GeneralTaxHaghlAmal += Barnameh.HaghSazman
            End If
            report("TotalCost") = GeneralTaxHaghlAmal + Barnameh.bimetakmili.GetValueOrDefault()
            Dim GeneralTax As Decimal
            ' GeneralTax is KerayePaye plus the flagged fees plus bimetakmili; if this throws,
            ' GeneralTax is 0 and the variable shows empty, so RemainingFromCompany then works
            ' from zero.
            Try
                GeneralTax = Barnameh.KerayePaye + GeneralTaxHaghlAmal + Barnameh.bimetakmili.GetValueOrDefault()
                report("GeneralTax") = GeneralTax
            Catch ex As Exception
                GeneralTax = 0
                report("GeneralTax") = ""
            End Try
            report("PaymentToDriver") = Barnameh.PishKeraye
            Dim RemainingFromCompany As Double

            ' With kolkerayebakomision True the commission and its tax are added back: GeneralTax
            ' 1000, PishKeraye 300, commission 50, tax 5 give 755, otherwise 700. The Double
            ' result is converted to Decimal for the report.
            If Barnameh.kolkerayebakomision = True Then
                RemainingFromCompany = GeneralTax - Barnameh.PishKeraye + Barnameh.MeghdarKomisiomKham + Barnameh.MaliatKomisiomKham
                report("RemainingFromCompany") = CDec(RemainingFromCompany)
            Else
                RemainingFromCompany = GeneralTax - Barnameh.PishKeraye
                report("RemainingFromCompany") = CDec(RemainingFromCompany)
            End If
            If bk IsNot Nothing Then report("KalaAsli") = bk.KalaAsli
            report("TrackingCodeBarnameh") = Barnameh.CodeRahgiriBarnameh

            report("AvarezKolKeraye") = Barnameh.KerayePaye
            report("CommissionAvarezKolKeraye") = Barnameh.MeghdarKomisiomKham
            report("TaxCommisionAvarezKolKeraye") = Barnameh.MaliatKomisiomKham


            report("DarsadHaghSazman") = Convert.ToString(Barnameh.DarsadHaghSazman)
            report("DarsadKomisiomKham") = Convert.ToString(Barnameh.DarsadKomisiomKham)
            report("DarsadArzeshAfzoode") = Convert.ToString(Barnameh.DarsadArzeshAfzoode)
            report("DarsadArzeshafzoodeBime") = Convert.ToString(Barnameh.DarsadArzeshafzoodeBime)
            ' GeneralTaxShakhsasy uses the same flags as GeneralTaxHaghlAmal but leaves out
            ' loading, weighing and warehouse costs and adds bimetakmili with no flag;
            ' TotalDeduction then adds the commission and its tax on top.
            Dim GeneralTaxShakhsasy As Decimal
            If Barnameh.AsarHazineCodeRahgiriKolKeraye = True Then
                GeneralTaxShakhsasy += Barnameh.HazineCodeRahgiri
                report("HazineCodeRahgiri") = Barnameh.HazineCodeRahgiri
            End If

            GeneralTaxShakhsasy += Barnameh.bimetakmili
            report("bimetakmili") = Barnameh.bimetakmili
            If Barnameh.Asarkhpayane = True Then
                GeneralTaxShakhsasy += Barnameh.khpayane
                report("khpayanehCost") = Barnameh.khpayane
            End If
            If Barnameh.AsarBimeKolKeraye = True Then
                GeneralTaxShakhsasy += Barnameh.MablaghBime + Barnameh.ArzeshafzoodeBime
                report("MablaghBime") = Barnameh.MablaghBime
            End If
            If Barnameh.AsarHaghSazmanKolKeraye = True Then
                GeneralTaxShakhsasy += Barnameh.HaghSazman
                report("HaghSazman") = Barnameh.HaghSazman
            End If
            report("TotalDeduction") = GeneralTaxShakhsasy + (Barnameh.MeghdarKomisiomKham + Barnameh.MaliatKomisiomKham)


            ' StiOptions settings are shared, so these viewer choices stay in effect for any
            ' report shown later in the process.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            ' The Farsi localization file is loaded from the application folder before the viewer
            ' opens, so the viewer shows its Farsi text.
            Stimulsoft.Report.StiOptions.Localization.Load((System.AppDomain.CurrentDomain.BaseDirectory & "Class/Farsi.xml"))
            report.Show(True)
            End Using
        Catch ex As Exception
            ' Only the exception message is shown; nothing is logged or rethrown, and the caller
            ' cannot tell that the report failed.
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show(ex.Message.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub
End Class
