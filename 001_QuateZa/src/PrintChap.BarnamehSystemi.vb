' Fills a Stimulsoft waybill report from one shipment's database rows and previews it, exports it
' as a JPEG, or does both. The method reads the waybill, its first goods row, its newest receiver
' row and the first company, config and default-text rows. It copies values into named report
' variables, with the config flags choosing between organisation and personal names and addresses.
' Fees whose include flag is set are summed along the way into one received total. Variables must
' be set only after the template has been compiled or swapped for its cached assembly.
Imports System.IO
Imports JntNum2Text

Partial Public Class PrintChap

    ''' <summary>
    ''' Fills the full-size or A5 waybill template (type, the company's chapkind) for the shipment
    ''' with this ID and opens a print preview. With export the page is also saved as
    ''' exportPath\ShomareBarnameh.jpg under the program folder (the image email.vb attaches), and
    ''' hidePreview leaves the preview out. Each field is set in its own Try, so a missing row, a null
    ''' value or an unknown variable only leaves that field blank. Any other exception is swallowed by
    ''' the outer Catch, so no preview opens and no error is shown.
    ''' </summary>
    Public Shared Sub barnamehSystemi(id As String, exportPath As String, type As String, export As Boolean, hidePreview As Boolean)
        ' The id is copied into a local that the query lambdas below capture.
        Dim idbarnameh = id
        Dim db As QuateZaEntities = New QuateZaEntities
        Try
            ' FirstOrDefault gives Nothing when no row matches; fields that read it then throw
            ' inside their own Try and stay unset.
            Dim barnameh = db.Barnameh.Where(Function(x) x.ID = idbarnameh).FirstOrDefault
            Dim sazman = db.CompanyInf.FirstOrDefault
            Dim report As New Stimulsoft.Report.StiReport
            If type = "A5" Then
                report.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\PrintSystemiA5.dat")
            Else
                report.Load(AppDomain.CurrentDomain.BaseDirectory & "Report\PrintSystemi.dat")
            End If

            ' Builds the cache folder LocalApplicationData\Stimulsoft\CompiledReports\<runtime
            ' version>, so assemblies compiled under different runtime versions are kept apart.
            Dim DataHandlingPath As String
            DataHandlingPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            DataHandlingPath = Path.Combine(DataHandlingPath, "Stimulsoft\\CompiledReports")
            DataHandlingPath = Path.Combine(DataHandlingPath, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
            Dim AssemblyPath As String
            ' The file name comes from the loaded template through GetReportAssemblyCacheName, and
            ' the full path is checked for an already compiled copy.
            AssemblyPath = Path.Combine(DataHandlingPath, report.GetReportAssemblyCacheName)
            ' When a cached assembly exists, report is replaced by the compiled report and the
            ' template is not recompiled. Otherwise the template is compiled into that path for
            ' the next call. Either way, every variable assignment below targets the compiled
            ' instance, which is why they come after this block.
            If System.IO.File.Exists(AssemblyPath) = True Then
                report = Stimulsoft.Report.StiReport.GetReportFromAssembly(AssemblyPath)
            Else
                If Directory.Exists(DataHandlingPath) = False Then
                    Directory.CreateDirectory(DataHandlingPath)
                End If
                report.Compile(AssemblyPath)
            End If
            Try
                report("ShomareBarnameh") = barnameh.SerialBarnameh & " - " & barnameh.ShomareBarnameh
            Catch ex As Exception

            End Try
            Try
                report("TarikhSodoor") = barnameh.TarikhSodoor
            Catch ex As Exception

            End Try
            Try
                report("SaatSodoor") = barnameh.saat
            Catch ex As Exception

            End Try
            Try
                report("RahgiriBarnameh") = barnameh.CodeRahgiriBarnameh
            Catch ex As Exception

            End Try
            Try
                report("RahgiriHavale") = barnameh.CodeRahgiriHavale
            Catch ex As Exception

            End Try
            ' kala is only the first goods row of the waybill. It feeds single-item fields such as
            ' specific gravity, packaging and name, while weight, count and the goods box read
            ' every row.
            Dim kala = db.Barnameh_Kala.Where(Function(x) x.ParentID = idbarnameh).FirstOrDefault
            ' The receiver is matched on the waybill's ID, and when several rows exist the one
            ' with the highest ID is used.
            Dim girande = db.Barnameh_Girande.Where(Function(x) x.BarnamehID = barnameh.ID).OrderByDescending(Function(x) x.ID).FirstOrDefault
            Try
                report("VaznMakhsoos") = Convert.ToString(kala.VaznMakhsoos)
            Catch

            End Try
            Try
                report("MeghdarTabiLitr") = Convert.ToString(kala.MeghdareTabieiLitr)
            Catch

            End Try

            Try
                report("Kootaj") = Convert.ToString(barnameh.KootajNumber)
            Catch ex As Exception

            End Try
            Try
                report("HavaleNafti") = barnameh.ShenaseAnbarNaft
            Catch ex As Exception

            End Try
            Try
                report("RahgiriBime") = barnameh.CodeRahgiriBime
            Catch ex As Exception

            End Try
            ' The first ConfigApp row holds two switches. ChapSRnameOnMelliCode picks the
            ' organisation name pair over the personal one, and ChapSRaddressOnPostCode picks the
            ' organisation address, for both sender and receiver.
            Dim configapp = db.ConfigApp.Select(Function(x) x).FirstOrDefault
            If configapp.ChapSRnameOnMelliCode = True Then
                Try
                    report("namesend") = barnameh.SazmanNameSend & " " & barnameh.SazmanFamilySend
                Catch ex As Exception

                End Try
            Else
                Try
                    report("namesend") = barnameh.NameSend & " " & barnameh.FamilySend
                Catch ex As Exception

                End Try
            End If
            ' The organisation address is used only when the flag is set and the sender postal
            ' code is not the literal 1111111111. For example, "A - B {C}" becomes "A-B -C-",
            ' followed by mobile and phone. Otherwise the address is prefixed with the city and
            ' only the braces are replaced.
            If configapp.ChapSRaddressOnPostCode = True And barnameh.CodePostiSend <> "1111111111" Then
                Try
                    report("addresssend") = barnameh.SazmanAddressSend.Replace(" - ", "-").ToString.Replace("{", "-").ToString.Replace("}", "-").ToString & "   " & barnameh.MobileSend.ToString & "   " & barnameh.TelSend.ToString
                Catch ex As Exception

                End Try
            Else
                Try
                    report("addresssend") = barnameh.CitySend & " " & barnameh.AddressSend.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString & "   " & barnameh.MobileSend.ToString & "   " & barnameh.TelSend.ToString
                Catch ex As Exception

                End Try
            End If


            If configapp.ChapSRnameOnMelliCode = True Then
                Try
                    report("namegirande") = girande.SazmanName & " " & girande.SazmanFamily
                Catch ex As Exception

                End Try
            Else
                Try
                    report("namegirande") = girande.Name & " " & girande.Family
                Catch ex As Exception

                End Try
            End If

            ' Same choice for the receiver. This condition also requires a receiver row; without
            ' one it falls to the Else branch, whose Try leaves the field unset.
            If configapp.ChapSRaddressOnPostCode = True AndAlso girande IsNot Nothing AndAlso girande.CodePosti <> "1111111111" Then
                Try
                    report("addressgirande") = girande.SazmanAddress.Replace(" - ", "-").ToString.Replace("{", "-").ToString.Replace("}", "-").ToString & "  " & girande.Tel.ToString & "   " & girande.Mobile.ToString
                Catch ex As Exception

                End Try
            Else
                Try
                    report("addressgirande") = girande.City & " " & girande.Address.ToString.Replace("{", "-").ToString.Replace("}", "-").ToString & "  " & girande.Tel.ToString & "   " & girande.Mobile.ToString
                Catch ex As Exception

                End Try
            End If


            Try
                report("codesend") = barnameh.CodeMelliSend
            Catch ex As Exception

            End Try
            Try
                report("codepostisend") = barnameh.CodePostiSend
            Catch ex As Exception

            End Try
            Try
                report("codemelligirande") = girande.CodeMelli
            Catch ex As Exception

            End Try
            Try
                report("codepostigirande") = girande.CodePosti
            Catch ex As Exception

            End Try


            Try
                report("driver1name") = barnameh.NameDriver1 & " " & barnameh.FamilyDriver1
            Catch
            End Try
            Try
                report("driver1codemelli") = barnameh.CodeMelliDriver1
            Catch
            End Try
            Try
                report("driver1saken") = barnameh.NameCityDriver1
            Catch
            End Try
            Try
                report("driver1gavahiname") = barnameh.ShGavahinameDriver1
            Catch
            End Try
            Try
                report("driver1mahalsodoor") = barnameh.CityGavahinameDriver1
            Catch
            End Try
            Try
                report("driver1hooshmandMob") = barnameh.HooshmandDriver1 & "   /   " & barnameh.MobileDriver1
            Catch
            End Try
            Try
                report("driver2name") = barnameh.NameDriver2 & " " & barnameh.FamilyDriver2
            Catch
            End Try
            Try
                report("driver2codemelli") = barnameh.CodeMelliDriver2
            Catch
            End Try
            Try
                report("driver2saken") = barnameh.NameCityDriver2
            Catch
            End Try
            Try
                report("driver2gavahiname") = barnameh.ShGavahinameDriver2
            Catch
            End Try
            Try
                report("driver2mahalsodoor") = barnameh.CityGavahinameDriver2
            Catch
            End Try
            Try
                report("driver2hooshmandMob") = barnameh.HooshmandDriver2 & "   /   " & barnameh.MobileDriver2
            Catch
            End Try

            ' The plate layout is chosen by its text. A 5-character plate is printed as is after
            ' the caption. For a 6-character plate such as "12X345", the parts are "12", "X" and
            ' "345", and the output is caption & toPersianNumber("345") & "X" &
            ' toPersianNumber("12"). A plate of any other shape sets nothing.
            Try
                Dim Pelak As String = barnameh.PelakVasile
                If Pelak.Length = 5 Then
                    report("vasilepelak") = "پلاک  " & Pelak
                End If

                If Pelak.Length = 6 Then
                    Dim Pelak1 As String = Pelak.Substring(0, 2).ToString
                    Dim Pelak2 As String = Pelak.Substring(2, 1).ToString
                    Dim Pelak3 As String = Pelak.Substring(3, 3).ToString

                    report("vasilepelak") = "پلاک  " & toPersianNumber(Pelak3) & Pelak2 & toPersianNumber(Pelak1)
                End If
                ' A plate containing the letter group الف is split as 2, 3 and 3 characters. For
                ' example, "12الف345" yields "12", "الف" and "345", ordered the same way. This
                ' runs after the length checks, so when both match, this result wins.
                If Pelak.IndexOf("الف") > -1 Then
                    Dim Pelak1 As String = Pelak.Substring(0, 2).ToString
                    Dim Pelak2 As String = Pelak.Substring(2, 3).ToString
                    Dim Pelak3 As String = Pelak.Substring(5, 3).ToString

                    report("vasilepelak") = "پلاک  " & toPersianNumber(Pelak3) & Pelak2 & toPersianNumber(Pelak1)
                End If
            Catch ex As Exception
                ' Any exception from the Substring calls or a null plate falls back to the raw
                ' stored plate.
                report("vasilepelak") = barnameh.PelakVasile
            End Try
            Try
                report("vasileserial") = barnameh.SerialVasile
            Catch
            End Try
            Try
                report("vasileshomaregozari") = barnameh.CityPelakVasile
            Catch
            End Try
            Try
                report("vasilename") = barnameh.NameVasileKarkhane & " " & barnameh.NameBargir
            Catch
            End Try
            Try
                report("vasilehooshmand") = barnameh.HooshmandVasile
            Catch

            End Try
            Try
                report("vasilebime") = barnameh.TarikhBimeNameh & "-" & barnameh.BimeSales
            Catch
            End Try

            Try
                report("kalaname") = kala.KalaAsli & vbCrLf & kala.CodeKala
            Catch
            End Try
            Try
                ' Sums the weight over all goods rows, using Vazn2 when it is nonzero and present
                ' and Vazn otherwise. Rows with Vazn 1000/Vazn2 0 and Vazn 500/Vazn2 480 give
                ' 1480.
                Dim kalas = db.Barnameh_Kala.Where(Function(v) (v.ParentID = idbarnameh)).ToList
                Dim vazn As Long
                For Each item In kalas
                    vazn += IIf((item.Vazn2 = 0 Or IsNothing(item.Vazn2)), item.Vazn, item.Vazn2)

                Next
                report("kalavazn") = vazn

            Catch
            End Try
            ' jam collects the fee amounts printed as jamdaryafti. The first five fee blocks below
            ' add their amount only when the matching include flag is True, and add 0 otherwise.
            ' Commission and its tax are always added.
            Dim jam As Long = 0
            Try
                report("kalabastebandi") = kala.NameBasteBandi
            Catch
            End Try
            Try

                ' The package count is the sum of TedadBaste across every goods row, not just
                ' kala.
                report("kalatedad") = Convert.ToString((db.Barnameh_Kala.Where(Function(v) (v.ParentID = idbarnameh)).Select(Function(v) v.TedadBaste).Sum))
            Catch
            End Try
            Try
                ' The origin line is the sender city, plus "-" and the sub-city when CityFari is
                ' non-empty, then a line break and the city code.
                report("kalamabda") = barnameh.CitySend & IIf(barnameh.CityFari <> "", "-" & barnameh.CityFari, "") & vbCrLf & barnameh.CodeCitySend
            Catch
            End Try
            Try
                report("kalamaghsad") = girande.City & vbCrLf & girande.CodeCity
            Catch
            End Try
            Try
                ' The "#,##0" format groups thousands without decimals, so 1250000 prints as
                ' "1,250,000".
                report("kerayepaye") = CDec(barnameh.KerayePaye).ToString("#,##0")
            Catch

            End Try
            Try
                ' IIf evaluates both branches before choosing. A null amount therefore throws even
                ' when its flag is False, and the field stays unset. This holds for every
                ' IIf-wrapped amount here.
                report("hazinebargiri") = IIf(barnameh.AsarBargiriKolKeraye = True, CDec(barnameh.HazineBargiri).ToString("#,##0"), 0)
            Catch

            End Try
            Try
                report("anbardari") = IIf(barnameh.AsarAnbardariKolKeraye = True, CDec(barnameh.HazineAnbarDari).ToString("#,##0"), "0")
            Catch

            End Try
            Try
                report("baskool") = IIf(barnameh.AsarBaskoolKolKeraye = True, CDec(barnameh.HazineBaskool).ToString("#,##0"), "0")
            Catch
            End Try

            Try
                ' The first summed fee. With the flag True and HaghSazman 50000, the field shows
                ' "50,000" and jam grows by 50000. With the flag False, it shows "0" and adds
                ' nothing.
                Dim haghsazman As Long = IIf(barnameh.AsarHaghSazmanKolKeraye = True, Convert.ToInt64(barnameh.HaghSazman), 0)
                report("haghsazman") = haghsazman.ToString("#,##0")
                jam += haghsazman
            Catch

            End Try
            Try
                Dim mablaghbime As Long = IIf(barnameh.AsarBimeKolKeraye = True, Convert.ToInt64(barnameh.MablaghBime), 0)
                report("mablaghbime") = mablaghbime.ToString("#,##0")
                jam += mablaghbime
            Catch

            End Try
            Try
                Dim arzeshafzoodebime As Long = IIf(barnameh.AsarArzeshafzoodeKolKeraye = True, Convert.ToInt64(barnameh.ArzeshafzoodeBime), 0)
                report("arzeshafzoodebime") = arzeshafzoodebime.ToString("#,##0")
                jam += arzeshafzoodebime
            Catch

            End Try
            Try
                report("mazadterafiki") = IIf(barnameh.AsarMablaghMazadTerafiki = True, CDec(barnameh.MablaghMazadTerafiki).ToString("#,##0"), "0")
            Catch

            End Try
            Try
                Dim coderahgiri As Long = IIf(barnameh.AsarHazineCodeRahgiriKolKeraye = True, Convert.ToInt64(barnameh.HazineCodeRahgiri), 0)
                report("coderahgiri") = coderahgiri.ToString("#,##0")
                jam += coderahgiri
            Catch

            End Try
            Try
                Dim khadamatpaye As Long = IIf(barnameh.Asarkhpayane = True, Convert.ToInt64(barnameh.khpayane), 0)
                report("KhadamatPaye") = khadamatpaye.ToString("#,##0")
                jam += khadamatpaye
            Catch

            End Try
            Try
                report("pishkeraye") = IIf(barnameh.AsarPishKeraye = True, CDec(barnameh.PishKeraye).ToString("#,##0"), "0")
            Catch

            End Try
            Try
                report("kolkeraye") = CDec(barnameh.KolKeraye).ToString("#,##0")
            Catch

            End Try
            Try
                ' The total is converted to Int64 before Num2Text.ToFarsi, and a fixed currency
                ' suffix is appended.
                report("kolkerayehoroof") = Num2Text.ToFarsi(Convert.ToInt64(barnameh.KolKeraye)) & " ریال"
            Catch
            End Try
            Try
                report("namecompany") = sazman.Name
            Catch
            End Try
            Try
                report("soorathesab") = barnameh.SooratHesabBedehiHavale
            Catch
            End Try
            Try
                ' The company code is zero-padded to seven characters and then cut to seven. 1234
                ' becomes "0001234", and 123456789 becomes "1234567".
                report("codesazman") = sazman.SazmanCode.ToString.PadLeft(7, "0").Substring(0, 7).ToString
            Catch

            End Try
            Try
                ' Commission and its tax are added to jam with no include flag.
                Dim komision As Long = Convert.ToInt64(barnameh.MeghdarKomisiomKham)
                report("komision") = komision.ToString("#,##0")
                jam += komision
            Catch

            End Try
            Try
                Dim maliatkomision As Long = Convert.ToInt64(barnameh.MaliatKomisiomKham)
                report("maliatkomision") = maliatkomision.ToString("#,##0")
                jam += maliatkomision
            Catch
            End Try
            Try
                report("arzeshkala") = CDec(barnameh.JamArzeshKala).ToString("#,##0")
            Catch
            End Try
            Try
                report("namebimegar") = iif(IsNothing (barnameh.NameBimeGar),"",barnameh.NameBimeGar)
            Catch
            End Try
            Try
                report("shomaregharardadbime") = IIf(IsNothing (barnameh.ShomareGharardadBimegar),"",barnameh.ShomareGharardadBimegar)
            Catch
            End Try
            Try
                report("addresscompany") = sazman.Address.ToString
            Catch
            End Try
            Try
                report("payamsazman") = iif(IsNothing (barnameh.warningMessage),"",barnameh.warningMessage)
            Catch
            End Try
            Try
                report("tozihbarnameh") = barnameh.TozihBarnameh.ToString
            Catch
            End Try
            ' The fixed footer text comes from the first Pishfarz row.
            Dim sabet = db.Pishfarz.FirstOrDefault
            Try
                report("tozihsabet") = sabet.TozihSabet
            Catch

            End Try
            Try
                report("sahamdar") = barnameh.NameSahamdarBarnameh.ToString
            Catch
            End Try
            Try
                report("karbarsystem") = iif(IsNothing (barnameh.UserOperator),"",barnameh.UserOperator)
            Catch
            End Try
            Try
                report("SooratHesab") = barnameh.SooratHesabBedehiHavale.ToString
            Catch
            End Try
            ' The goods box lists at most three goods rows. ix stops the loop after the third row,
            ' whatever the row count.
            Try
                Dim kalas = db.Barnameh_Kala.Where(Function(v) (v.ParentID = idbarnameh)).ToList
                Dim str As String = ""
                Dim ix As Integer = 0
                For Each item In kalas
                    ' Each line shows KalaFari, or KalaAsli when KalaFari is empty, then the
                    ' weight chosen as in kalavazn. The row and order segments follow only when
                    ' non-empty. The two trailing number segments sit inside the
                    ' factory-remittance IIf, so they appear only when ShomareHavaleKarkhane is
                    ' non-empty.
                    str += IIf(item.KalaFari = "", item.KalaAsli, item.KalaFari) & " - وزن : " & IIf((item.Vazn2 = 0 Or IsNothing(item.Vazn2)), CDbl(item.Vazn).ToString("#,##0"), item.Vazn2) & IIf(item.RadifBarbari = "" Or IsNothing(item.RadifBarbari), "", " - ردیف : " & item.RadifBarbari) & IIf(item.RadifSefareshKarkhane = "" Or IsNothing(item.RadifSefareshKarkhane), "", " - سفارش :  " & item.RadifSefareshKarkhane) & IIf(item.ShomareHavaleKarkhane = "" Or IsNothing(item.ShomareHavaleKarkhane), "", " - حواله : " & item.ShomareHavaleKarkhane & IIf(item.ShomareDastoorPooyesh = "" Or IsNothing(item.ShomareDastoorPooyesh), "", " - ش د م : " & item.ShomareDastoorPooyesh) & IIf(item.ShomareHavalePooyesh = "" Or IsNothing(item.ShomareHavalePooyesh), "", " - ش ح م : " & item.ShomareHavalePooyesh)) & vbCrLf
                    ix += 1
                    If ix >= 3 Then
                        Exit For
                    End If
                Next
                report("boxKala") = str
            Catch

            End Try
            ' The three status captions are set to fixed text when their flag is True and to a
            ' single space otherwise.
            If barnameh.BarTerafiki = True Then
                report("state_Terafiki") = "بار ترافیکی است"
            Else
                report("state_Terafiki") = " "
            End If
            If barnameh.EbtalSystem = True Then
                report("state_Ebtal") = "ابطال شد"
            Else
                report("state_Ebtal") = " "
            End If
            If barnameh.KerayePasAzResid = True Then
                report("state_PasAzresid") = "کرایه پس از رسید است" + vbCrLf + "با ارائه رسید به " + vbCrLf + "باربری پرداخت میشود"
            Else
                report("state_PasAzresid") = " "
            End If

            ' The assignments from here on have no Try of their own. An exception here falls to
            ' the outer Catch, so neither export nor preview happens.
            report("Darsad_Komision") = "%کمیسیون " & Convert.ToString(barnameh.DarsadKomisiomKham)
            report("Darsad_MaliatAfzoode") = "%م ا کمیسیون " & Convert.ToString(barnameh.DarsadArzeshAfzoode)
            report("Darsad_MaliatAfzoodeBime") = "%م ا بیمه " & Convert.ToString(barnameh.DarsadArzeshafzoodeBime)
            report("Darsad_HaghSazman") = "%حق سازمان " & Convert.ToString(barnameh.DarsadHaghSazman)
            ' When SherkatVasile is True, the received total is replaced by a fixed caption rather
            ' than the jam sum.
            If barnameh.SherkatVasile = False Then
                report("jamdaryafti") = jam.ToString("#,##0")
            Else
                report("jamdaryafti") = "0-وسیله ملکی"
            End If
            report("codeeghtesadi") = barnameh.codeEghtesadi
            report("MakhsoosSherkat") = barnameh.SherkatVasile
            ' StiOptions members are shared settings, so these viewer button choices apply to
            ' every viewer the process opens from now on.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            ' The viewer's interface strings are loaded from Report/fa.xml under the program
            ' folder.
            Stimulsoft.Report.StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory & "Report/fa.xml")
            If export Then
                ' Rendering comes first so the export has finished pages to write.
                report.Render(False)
                ' exportPath is appended directly to the base folder and to the file name, so it
                ' must end with a path separator. CreateDirectory does nothing when the folder
                ' already exists.
                Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & exportPath)
                ' The JPEG is named after ShomareBarnameh alone, without the serial shown in the
                ' ShomareBarnameh variable.
                report.ExportDocument(Stimulsoft.Report.StiExportFormat.ImageJpeg, AppDomain.CurrentDomain.BaseDirectory & exportPath & barnameh.ShomareBarnameh & ".jpg")
            End If
            ' Preview and export are independent: with export True and hidePreview True, the image
            ' is written and no window opens.
            If Not hidePreview Then
                report.Show()
            End If
        Catch ex As Exception

        End Try
    End Sub


End Class
