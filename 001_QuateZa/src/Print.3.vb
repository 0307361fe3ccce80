' Builds and shows a driver settlement printout for one waybill record. It loads a Stimulsoft
' template and reuses a compiled report assembly cached per runtime version, or compiles and
' caches one. It then reads the waybill by id, the first company row, the first goods row of the
' waybill and that goods row's newest receiver, and copies their values into named report fields.
' Two totals are worked out from cost items whose flags are set. Viewer options are set before the
' report is shown, and any exception ends in a Persian message box.
Imports System.IO
Imports System.Data.Entity
Imports PersianDate.Standard
Imports MhclassLib
Imports System.Windows
Imports JntNum2Text


Partial Public Class Print



    '************************************************************
    '*DATE   :   1396/7/4        Time : 10:50                   *
    '*Description   :        Print Soorat Hesab Driver          *
    '************************************************************
    Public Shared Sub soorathesabDriver(id As String)
        Try
            ' The context stays open until the report has been shown, because the queries below
            ' run inside this block.
            Using db As New QuateZaEntities
            Dim rpt As New Stimulsoft.Report.StiReport

            ' The template is read from the Report folder next to the executable, so that file
            ' must ship with the program.
            rpt.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Report\SooratHesabDriver.dat")

            Dim path As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            path = System.IO.Path.Combine(path, "Stimulsoft\\CompiledReports")
            ' The runtime version string adds a subfolder, which keeps assemblies compiled under
            ' different runtimes apart.
            path = System.IO.Path.Combine(path, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
            ' The cache file name comes from the loaded template through
            ' GetReportAssemblyCacheName, so it is known before any compile.
            Dim cachedPath As String = System.IO.Path.Combine(path, rpt.GetReportAssemblyCacheName())

            If System.IO.File.Exists(cachedPath) Then
                ' The report instance is replaced by the one loaded from the cached assembly, and
                ' every later field assignment goes to that instance.
                rpt = Stimulsoft.Report.StiReport.GetReportFromAssembly(cachedPath, True)
            Else
                If Not System.IO.Directory.Exists(path) Then
                    System.IO.Directory.CreateDirectory(path)
                End If
                ' The first run compiles the template and writes the assembly to the cache path,
                ' so the next print can load it without compiling.
                rpt.Compile(cachedPath)
            End If

            Dim BarnameHPart As Barnameh = db.Barnameh.Where(Function(x) x.ID = id).Select(Function(x) x).FirstOrDefault
            Dim company As CompanyInf = db.CompanyInf.Select(Function(x) x).FirstOrDefault

            ' Only the first goods row whose ParentID matches the waybill is used, even if the
            ' waybill has several.
            Dim barnamehkala As Barnameh_Kala = db.Barnameh_Kala.Where(Function(x) x.ParentID = id).FirstOrDefault

            Dim girandeh As Barnameh_Girande
            ' The receiver with the highest ID is taken for that goods row; it is only looked up
            ' when a goods row exists.
            If barnamehkala IsNot Nothing Then girandeh = db.Barnameh_Girande.Where(Function(x) x.ParentID = barnamehkala.ID).OrderByDescending(Function(x) x.ID).FirstOrDefault

            rpt("txtcompany") = company.Name
            rpt("txttarikh") = BarnameHPart.TarikhSodoor
            rpt("txttel") = company.Tel1 & "-" & company.Tel2
            rpt("txtsoorathesab") = BarnameHPart.SooratHesabBedehiHavale
            rpt("txtaddress") = company.Address

            rpt("txtdrivername") = BarnameHPart.NameDriver1 & " " & BarnameHPart.FamilyDriver1
            rpt("txtdriverhooshmand") = BarnameHPart.HooshmandDriver1
            rpt("txtdrivercodemelli") = BarnameHPart.CodeMelliDriver1
            rpt("txtdrivermobile") = BarnameHPart.MobileDriver1
            rpt("txtdrivergavahinameh") = BarnameHPart.ShGavahinameDriver1
            rpt("txtdrivermahalsodoorgavahinameh") = BarnameHPart.CityGavahinameDriver1


            rpt("txtvasilename") = BarnameHPart.NameVasileKarkhane
            rpt("txtvasilehooshmand") = BarnameHPart.HooshmandVasile
            rpt("txtvasilenovebargir") = BarnameHPart.NameBargir
            rpt("txtvasileshomaremalek") = BarnameHPart.MobileVasile


            Try
                Dim Pelak_Number As String = BarnameHPart.PelakVasile
                Dim _3number As String
                Dim Iranian As String
                Dim _2numbers As String
                ' A 5-character plate is printed unsplit after the fixed label.
                If Pelak_Number.Length = 5 Then
                    rpt("txtvasilepelak") = "شماره پلاک :            " & Pelak_Number
                End If
                ' A 6-character plate is split as two digits, one letter and three digits, then
                ' printed in reversed order. For example, "12X345" gives toPersianNumber("345") &
                ' "X" & toPersianNumber("12").
                If Pelak_Number.Length = 6 Then
                    _2numbers = Pelak_Number.Substring(0, 2).ToString
                    Iranian = Pelak_Number.Substring(2, 1).ToString
                    _3number = Pelak_Number.Substring(3, 3).ToString
                    rpt("txtvasilepelak") = "شماره پلاک :            " & toPersianNumber(_3number) & Iranian & toPersianNumber(_2numbers)
                End If
                ' A plate that contains the marker text uses a three-character middle part:
                ' characters 0-1, then 2-4, then 5-7, printed in the same reversed order as above.
                If Pelak_Number.IndexOf("الف") > -1 Then
                    _2numbers = Pelak_Number.Substring(0, 2).ToString
                    Iranian = Pelak_Number.Substring(2, 3).ToString
                    _3number = Pelak_Number.Substring(5, 3).ToString
                    rpt("txtvasilepelak") = "شماره پلاک :            " & toPersianNumber(_3number) & Iranian & toPersianNumber(_2numbers)
                End If
            Catch ex As Exception
                ' If the plate is too short for the substrings, or any step above throws, the raw
                ' stored plate is printed instead.
                rpt("txtvasilepelak") = BarnameHPart.PelakVasile
            End Try

            rpt("txtvasilemahalshomaregozari") = BarnameHPart.CityPelakVasile & " " & BarnameHPart.SerialVasile

            rpt("txtshomarebarnameh") = BarnameHPart.ShomareBarnameh & "         " & BarnameHPart.SerialBarnameh

            rpt("txtsend") = BarnameHPart.NameSend & " " & BarnameHPart.FamilySend
            rpt("txtmabda") = BarnameHPart.CitySend

            If girandeh IsNot Nothing Then
                rpt("txtgirandeh") = girandeh.Name & " " & girandeh.Family
                ' Destination city and sub-city come from the receiver row, so both fields stay
                ' blank when no receiver was found.
                rpt("txtmaghsad") = girandeh.City & " " & girandeh.CityFari
            End If

            rpt("txtkerayepaye") = BarnameHPart.KerayePaye
            ' jamhazineha adds each cost only when its matching Asar flag is True. For example,
            ' loading 100 plus insurance 50 and its tax 5 gives 155.
            Dim jamhazineha As Decimal = 0


            If BarnameHPart.AsarBargiriKolKeraye = True Then
                jamhazineha += Convert.ToDecimal(BarnameHPart.HazineBargiri)
                rpt("txtbargiri") = BarnameHPart.HazineBargiri
            End If
            If BarnameHPart.AsarBaskoolKolKeraye = True Then
                jamhazineha += Convert.ToDecimal(BarnameHPart.HazineBaskool)
                rpt("txtbaskool") = BarnameHPart.HazineBaskool
            End If
            If BarnameHPart.AsarAnbardariKolKeraye = True Then
                jamhazineha += Convert.ToDecimal(BarnameHPart.HazineAnbarDari)
                rpt("txttakhlie") = BarnameHPart.HazineAnbarDari
            End If
            ' Tracking-code and terminal costs join the total here, but their report fields are
            ' filled in the driver section further down.
            If BarnameHPart.AsarHazineCodeRahgiriKolKeraye = True Then
                jamhazineha += Convert.ToDecimal(BarnameHPart.HazineCodeRahgiri)

            End If
            If BarnameHPart.Asarkhpayane = True Then
                jamhazineha += Convert.ToDecimal(BarnameHPart.khpayane)

            End If
            If BarnameHPart.AsarBimeKolKeraye = True Then
                ' Insurance counts twice in the total, as the premium plus its value-added amount,
                ' while this field shows only the tax.
                jamhazineha += Convert.ToDecimal(BarnameHPart.MablaghBime) + Convert.ToDecimal(BarnameHPart.ArzeshafzoodeBime)
                rpt("txtmaliatbime") = BarnameHPart.ArzeshafzoodeBime

            End If
            If BarnameHPart.AsarHaghSazmanKolKeraye = True Then

                jamhazineha += Convert.ToDecimal(BarnameHPart.HaghSazman)

            End If


            rpt("txtjamhazineha") = jamhazineha
            ' The grand total shown is the advance plus KolKeraye, and the remaining payable below
            ' is KolKeraye alone.
            rpt("txtkolkeraye") = BarnameHPart.PishKeraye + BarnameHPart.KolKeraye
            rpt("txtpishkeraye") = BarnameHPart.PishKeraye
            rpt("txtmandeghabelpardakht") = BarnameHPart.KolKeraye
            If barnamehkala IsNot Nothing Then rpt("txtkalaname") = barnamehkala.KalaAsli
            rpt("txtcoderahgiri") = BarnameHPart.CodeRahgiriBarnameh


            rpt("txtkerayepaye2") = BarnameHPart.KerayePaye
            rpt("txtkomision") = BarnameHPart.MeghdarKomisiomKham
            rpt("txtmaliatkomision") = BarnameHPart.MaliatKomisiomKham

            ' Percentages are passed as strings into the fields D1 to D4.
            rpt("D1") = Convert.ToString(BarnameHPart.DarsadHaghSazman)
            rpt("D2") = Convert.ToString(BarnameHPart.DarsadKomisiomKham)
            rpt("D3") = Convert.ToString(BarnameHPart.DarsadArzeshAfzoode)
            rpt("D4") = Convert.ToString(BarnameHPart.DarsadArzeshafzoodeBime)
            ' The amount to collect from the driver uses the same flags as above for tracking
            ' code, terminal, insurance and organization fee.
            Dim mandeghabelVasoliDriver As Decimal = 0
            If BarnameHPart.AsarHazineCodeRahgiriKolKeraye = True Then
                mandeghabelVasoliDriver += Convert.ToDecimal(BarnameHPart.HazineCodeRahgiri)
                rpt("txtCodeRahgiri1") = BarnameHPart.HazineCodeRahgiri
            End If
            If BarnameHPart.Asarkhpayane = True Then
                mandeghabelVasoliDriver += Convert.ToDecimal(BarnameHPart.khpayane)
                rpt("txtkh_Payane") = BarnameHPart.khpayane
            End If
            If BarnameHPart.AsarBimeKolKeraye = True Then
                mandeghabelVasoliDriver += Convert.ToDecimal(BarnameHPart.MablaghBime) + Convert.ToDecimal(BarnameHPart.ArzeshafzoodeBime)
                rpt("txtbime") = BarnameHPart.MablaghBime
            End If
            If BarnameHPart.AsarHaghSazmanKolKeraye = True Then
                mandeghabelVasoliDriver += Convert.ToDecimal(BarnameHPart.HaghSazman)
                rpt("txthaghsazman") = BarnameHPart.HaghSazman

            End If
            ' Commission and its tax are always added, whatever the flags say. For example,
            ' insurance 50+5, fee 20, commission 30 and tax 3 give 108.
            mandeghabelVasoliDriver = mandeghabelVasoliDriver + (BarnameHPart.MeghdarKomisiomKham + BarnameHPart.MaliatKomisiomKham)

            rpt("txtdaryaftidriver") = mandeghabelVasoliDriver
            ' StiOptions are shared settings, so these viewer choices also apply to any later
            ' report viewer in the process.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            ' Viewer localization is loaded from fa.xml in the Report folder just before showing.
            Stimulsoft.Report.StiOptions.Localization.Load(System.AppDomain.CurrentDomain.BaseDirectory + "Report/fa.xml")
            rpt.Show(True)
            End Using
        Catch ex As Exception
            ' Every failure in this method, including a missing template or a missing waybill,
            ' ends here as the exception message in an error box.
            PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

End Class
