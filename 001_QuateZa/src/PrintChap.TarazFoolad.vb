Imports Stimulsoft.Report
Imports System.Drawing
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Windows
Imports System.IO

Partial Public Class PrintChap


    ''' <summary>
    ''' Prints the waybill with this id on the template named by the kh1 resource. It adds company
    ''' and driver images and builds one Items row per cargo line; several bad inputs end the print
    ''' early with a message.
    ''' </summary>
    Public Shared Sub tarazfoolad(ByVal id As String)
        ' Disposed in the Finally block, which also runs when the loop leaves through one of its
        ' early Return statements.
        Dim context As New QuateZaEntities
        Try
            Dim _report = New StiReport()

            ' The template path is the kh1 resource string appended to the program folder.
            _report.Load(AppDomain.CurrentDomain.BaseDirectory + My.Resources.kh1)

            ' Get save path 

            Dim SavePath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            ' The cache folder is LocalApplicationData, then the folder named by the cachePath
            ' resource string, then the runtime version.
            SavePath = System.IO.Path.Combine(SavePath, My.Resources.cachePath)
            SavePath = System.IO.Path.Combine(SavePath, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())
            Dim path = System.IO.Path.Combine(SavePath, _report.GetReportAssemblyCacheName())

            ' If file not exists then compile and save it
            If System.IO.File.Exists(path) Then
                ' A cached assembly replaces the loaded template, so compiling is skipped.
                _report = StiReport.GetReportFromAssembly(path, True)
            Else
                ' The folder must exist before Compile writes the assembly into it.
                If Not Directory.Exists(SavePath) Then
                    Dim di = Directory.CreateDirectory(SavePath)
                End If
                ' Compile saves the assembly, so later calls take the cached branch.
                _report.Compile(path)
            End If

            ' The id text is converted with CDbl for this comparison. Non-numeric text makes CDbl
            ' throw, and the outer Catch shows the message.
            Dim Chap_FirstSef As Barnameh = context.Barnameh.Where(Function(p) p.ID = CDbl(id)).Select(Function(p) p).FirstOrDefault
            Dim zobShExi As CompanyInf = context.CompanyInf.Select(Function(p) p).FirstOrDefault
            Dim barnameKala As Barnameh_Kala = context.Barnameh_Kala.Where(Function(p) p.ParentID = id).FirstOrDefault
            ' The receiver is chosen by ParentID equal to the first cargo line's ID, highest ID
            ' first. The per-row Modir lookup below matches BarnamehID of the waybill instead.
            Dim Brnam_Girnade As Barnameh_Girande = context.Barnameh_Girande.Where(Function(p) p.ParentID = barnameKala.ID).OrderByDescending(Function(p) p.ID).FirstOrDefault
            ' The first Pishfarz row supplies the day offset and the time used in every row. If it
            ' is missing, the date step in the loop throws into the outer Catch.
            Dim pishfarz As Pishfarz = context.Pishfarz.FirstOrDefault

            _report("Tel1") = zobShExi.Tel1 '' جهت چاپ تلفن
            _report("ModirMob") = zobShExi.ModirMob '' جهت چاپ تلفن
            _report("Tel2") = zobShExi.Tel2 '' جهت چاپ تلفن
            _report("Address") = zobShExi.Address
            _report("Name") = zobShExi.Name
            ' The SerialBarnameh parameter receives ShomareBarnameh.
            _report("SerialBarnameh") = Chap_FirstSef.ShomareBarnameh
            _report("TarikhSodoor") = Chap_FirstSef.TarikhSodoor
            _report("ShenaseMelli") = zobShExi.ShenaseMelli

            Try
                ' The ImgNameSahebZob bytes are decoded into an image. A null array or unreadable
                ' bytes throw here, and the parameter stays unset.
                Dim stream = New IO.MemoryStream(zobShExi.ImgNameSahebZob)
                Dim _image As Image = Image.FromStream(stream)
                _report("ImgNameSahebZob") = _image
            Catch ex As Exception

            End Try
            Try
                ' Driver 1 is found by national code. If there is no such driver or no image, the
                ' Catch leaves the picture out.
                Dim ImgVaziat = context.Driver.Where(Function(p) p.CodeMelli = Chap_FirstSef.CodeMelliDriver1).FirstOrDefault
                Dim stream2 = New IO.MemoryStream(ImgVaziat.Img_sazman)
                Dim _image2 As Image = Image.FromStream(stream2)
                _report("ImgVaziatJaygahDriver2") = _image2
            Catch ex As Exception

            End Try


            Try
                ' The same lookup is done for the second driver, filling the second image
                ' parameter.
                Dim ImgVaziat = context.Driver.Where(Function(p) p.CodeMelli = Chap_FirstSef.CodeMelliDriver2).FirstOrDefault
                Dim stream3 = New IO.MemoryStream(ImgVaziat.Img_sazman)
                Dim _image3 As Image = Image.FromStream(stream3)
                _report("ImgVaziatJaygahDriver3") = _image3

            Catch ex As Exception

            End Try

            ' Every column is created without a type, so each holds text. Each cell is read by the
            ' template by name once the table is registered as Items below.
            Dim dt As New DataTable("Items")
            Dim col As New DataColumn("ShHavaleKarKhane")
            Dim col13 As New DataColumn("ShSefKarkhane")
            Dim col12 As New DataColumn("NamSefareshDahande")
            Dim col15 As New DataColumn("NameKala")
            Dim col10 As New DataColumn("VaznComboMishavad")
            Dim col19 As New DataColumn("ShahrMabda")
            Dim col2 As New DataColumn("CodeMelli")
            Dim col16 As New DataColumn("NamHamrah")
            Dim col18 As New DataColumn("GavahinameTaradod")
            Dim col28 As New DataColumn("NamShahrGavahinamTaradod")
            Dim col9 As New DataColumn("Madadkar2")
            Dim col5 As New DataColumn("NamShahrVaziat")
            Dim col33 As New DataColumn("Moshtari")
            Dim col34 As New DataColumn("BimegerName")
            Dim col22 As New DataColumn("TarikhTashkhis")
            Dim col23 As New DataColumn("TarikhSodoor")
            Dim col25 As New DataColumn("TimeTashkhis")
            Dim col26 As New DataColumn("TimeSodoor")
            Dim col14 As New DataColumn("Check1")
            Dim col24a As New DataColumn("Check2")
            Dim col24b As New DataColumn("Check3")
            Dim col29 As New DataColumn("NamVaziat")
            Dim col6 As New DataColumn("MobileKarkhane")
            Dim col36 As New DataColumn("BimegerTarikh")
            Dim col35 As New DataColumn("BimegerKode")
            Dim col50 As New DataColumn("BarnamehGir")
            Dim col1 As New DataColumn("ImgNameSahebZob")
            Dim col27 As New DataColumn("NamJa")
            Dim col45 As New DataColumn("ImgVaziatJaygah2")
            Dim col3 As New DataColumn("ImgNameSahebVaziat")
            Dim col32 As New DataColumn("ImgNameSahebSayer")
            Dim col24 As New DataColumn("T_TashkhisTaSodor")
            Dim col38 As New DataColumn("TarikhBimeName")
            Dim col8 As New DataColumn("Madadkar1")
            Dim col48 As New DataColumn("TarikhSodoor1")
            Dim col20 As New DataColumn("TimeSodoor1")
            Dim col44 As New DataColumn("VaziatJaygah1")
            Dim col42 As New DataColumn("Tol")
            Dim col17 As New DataColumn("ShomareSh_Hamrah")
            Dim col7 As New DataColumn("NameMadadkar")
            Dim col49 As New DataColumn("KalaFoori")
            Dim col51 As New DataColumn("Modir")
            dt.Columns.Add(col)
            dt.Columns.Add(col13)
            dt.Columns.Add(col12)
            dt.Columns.Add(col15)
            dt.Columns.Add(col10)
            dt.Columns.Add(col19)
            dt.Columns.Add(col2)
            dt.Columns.Add(col16)
            dt.Columns.Add(col18)
            dt.Columns.Add(col28)
            dt.Columns.Add(col9)
            dt.Columns.Add(col5)
            dt.Columns.Add(col33)
            dt.Columns.Add(col34)
            dt.Columns.Add(col22)
            dt.Columns.Add(col23)
            dt.Columns.Add(col25)
            dt.Columns.Add(col26)
            dt.Columns.Add(col14)
            dt.Columns.Add(col24a)
            dt.Columns.Add(col24b)
            dt.Columns.Add(col29)
            dt.Columns.Add(col6)
            dt.Columns.Add(col36)
            dt.Columns.Add(col35)
            dt.Columns.Add(col50)
            dt.Columns.Add(col1)
            dt.Columns.Add(col27)
            dt.Columns.Add(col45)
            dt.Columns.Add(col3)
            dt.Columns.Add(col32)
            dt.Columns.Add(col24)
            dt.Columns.Add(col38)
            dt.Columns.Add(col8)
            dt.Columns.Add(col48)
            dt.Columns.Add(col20)
            dt.Columns.Add(col44)
            dt.Columns.Add(col42)
            dt.Columns.Add(col17)
            dt.Columns.Add(col7)
            dt.Columns.Add(col49)
            dt.Columns.Add(col51)

            ' One table row is built per Barnameh_Kala row of this waybill. With no cargo lines,
            ' the report receives an empty table.
            Dim Jalase_DarKajra = context.Barnameh_Kala.Where(Function(p) p.ParentID = id)
            For Each Jalase In Jalase_DarKajra

                Dim dr As DataRow = dt.NewRow()
                ' Most cells get their own Try, so a failing read leaves that cell empty and the
                ' row is still added.
                Try
                    dr("ShHavaleKarKhane") = Jalase.ShomareHavaleKarkhane
                Catch ex As Exception

                End Try

                Try
                    dr("ShSefKarkhane") = Jalase.RadifSefareshKarkhane
                Catch ex As Exception

                End Try


                Try
                    ' The order is matched by ShMogeyat equal to RadifBarbari, then its first kala
                    ' row is read. If the order is missing, reading its ID throws before any cell
                    ' is set; if only the kala row is missing, the three order cells are set and
                    ' the other three stay empty.
                    Dim sefaresh As GarveraMogeyat = context.GarveraMogeyat.Where(Function(p) p.ShMogeyat = Jalase.RadifBarbari).FirstOrDefault
                    Dim GarveraMogeyat_kala As GarveraMogheyat_Kala = context.GarveraMogheyat_Kala.Where(Function(p) p.ParentId = sefaresh.ID).FirstOrDefault
                    dr("TarikhSodoor1") = sefaresh.Sdate
                    dr("TimeSodoor1") = sefaresh.Stime
                    dr("VaziatJaygah1") = sefaresh.vaznkol
                    dr("Tol") = GarveraMogeyat_kala.arz
                    dr("ShomareSh_Hamrah") = GarveraMogeyat_kala.tedadkala
                    dr("NameMadadkar") = GarveraMogeyat_kala.zekhamat
                Catch ex As Exception

                End Try

                Try
                    dr("KalaFoori") = Jalase.KalaFari
                Catch ex As Exception
                End Try

                Try
                    ' The same receiver is looked up for every row: the highest ID among those
                    ' whose BarnamehID is this waybill.
                    Dim ModirSefaresh As Barnameh_Girande = context.Barnameh_Girande.Where(Function(p) p.BarnamehID = Chap_FirstSef.ID).OrderByDescending(Function(p) p.ID).FirstOrDefault
                    dr("Modir") = ModirSefaresh.Address & ", " & ModirSefaresh.City & ", " & ModirSefaresh.Name & " " & ModirSefaresh.Family

                Catch ex As Exception

                End Try

                Try
                    ' Unlike the other cells, a failure here shows a message and Return leaves the
                    ' Sub. No report is shown, and rows built so far are dropped.
                    dr("NamSefareshDahande") = Jalase.namesefaresh
                Catch ex As Exception
                    MhclassLib.PersianMessageBox_Mhclass.Show("شماره سفارش در دسترس نمی باشد", "", MsgMhButton.OK, MsgMhIcon.Error)
                    Return
                End Try

                Try
                    ' NameKala takes the same KalaFari value as the KalaFoori cell above.
                    dr("NameKala") = Jalase.KalaFari
                Catch ex As Exception

                End Try

                Try
                    dr("VaznComboMishavad") = Jalase.Vazn
                Catch ex As Exception

                End Try

                Try
                    ' A missing receiver makes this throw, and the cell stays empty.
                    dr("ShahrMabda") = Brnam_Girnade.City
                Catch ex As Exception

                End Try

                Try
                    dr("CodeMelli") = Chap_FirstSef.CodeMelliDriver1
                Catch ex As Exception

                End Try

                Try
                    dr("NamHamrah") = Chap_FirstSef.MobileDriver1
                Catch ex As Exception

                End Try

                Try
                    dr("GavahinameTaradod") = Chap_FirstSef.HooshmandDriver1
                Catch ex As Exception

                End Try

                Try
                    dr("NamShahrGavahinamTaradod") = Chap_FirstSef.NameDriver1 & " " & Chap_FirstSef.FamilyDriver1
                Catch ex As Exception

                End Try

                Try
                    dr("Madadkar1") = Chap_FirstSef.NameDriver2 & " " & Chap_FirstSef.FamilyDriver2
                Catch ex As Exception

                End Try

                Try
                    dr("Madadkar2") = Chap_FirstSef.ShGavahinameDriver1
                Catch ex As Exception

                End Try


                Try
                    dr("NamShahrVaziat") = Chap_FirstSef.CityGavahinameDriver1
                Catch ex As Exception

                End Try
                Try
                    dr("NamJa") = Chap_FirstSef.NameCityDriver1
                Catch ex As Exception

                End Try
                Try
                    dr("ImgNameSahebVaziat") = Chap_FirstSef.SerialVasile
                Catch ex As Exception

                End Try

                Try
                    dr("ImgNameSahebSayer") = Chap_FirstSef.NameVasileKarkhane
                Catch ex As Exception

                End Try

                Try
                    dr("T_TashkhisTaSodor") = Chap_FirstSef.BimeSales
                Catch ex As Exception

                End Try

                Try
                    dr("TarikhBimeName") = Chap_FirstSef.TarikhBimeNameh
                Catch ex As Exception

                End Try
                Try
                    dr("Moshtari") = Chap_FirstSef.KootajNumber
                Catch ex As Exception

                End Try
                Try
                    dr("BimegerName") = zobShExi.ImgNameSahebSayer
                Catch ex As Exception

                End Try
                Dim datetoconvert As String
                datetoconvert = Chap_FirstSef.TarikhSodoor
                ' TarikhSodoor is read as yyyy/mm/dd: Mid takes characters 1-4 as the year, 6-7 as
                ' the month and everything from character 9 as the day. There is no Try here, so a
                ' shorter or non-numeric value ends the whole print in the outer Catch.
                Dim convertdate As New Arash.PersianDate(CInt(Mid(datetoconvert, 1, 4)), CInt(Mid(datetoconvert, 6, 2)), CInt(Mid(datetoconvert, 9, 10)))
                ' Adds the Pishfarz day offset to the issue date.
                Dim TarikhTaHavaleZob = convertdate.AddDays(Convert.ToInt32(pishfarz.TarikhTaHavaleZob))

                dr("TarikhTashkhis") = datetoconvert
                ' PadLeft(2) turns a one-digit month or day into two digits, so month 5 becomes
                ' "05"; a four-digit year is unchanged.
                dr("TarikhSodoor") = TarikhTaHavaleZob.Year.ToString.PadLeft(2, "0"c) & "/" & TarikhTaHavaleZob.Month.ToString.PadLeft(2, "0"c) & "/" & TarikhTaHavaleZob.Day.ToString.PadLeft(2, "0"c)

                ' Keeps the first five characters of the saat text, so "14:30:00" becomes "14:30".
                dr("TimeTashkhis") = Mid(Chap_FirstSef.saat.ToString, 1, 5)
                dr("TimeSodoor") = pishfarz.SaatTaHavaleZob

                Try
                    dr("Check1") = Chap_FirstSef.HooshmandVasile
                Catch ex As Exception

                End Try
                Try
                    dr("Check2") = Chap_FirstSef.NameVasileKarkhane
                Catch ex As Exception

                End Try
                Try
                    dr("Check3") = Chap_FirstSef.NameBargir
                Catch ex As Exception


                End Try
                Try
                    Dim pelak = Chap_FirstSef.PelakVasile
                    ' A five-character plate is printed unchanged after the fixed prefix.
                    If pelak.Length = 5 Then dr("ImgVaziatJaygah2") = "تهران " & pelak

                    ' A six-character plate is split 2/1/3 and printed as the last three
                    ' characters, the middle one, then the first two, with digits passed through
                    ' toPersianNumber. For example, "12A345" prints the Persian form of 345, then
                    ' A, then the Persian form of 12.
                    If pelak.Length = 6 Then
                        Dim pelakAval As String = pelak.Substring(0, 2).ToString
                        Dim pelakHarf As String = pelak.Substring(2, 1).ToString
                        Dim pelakVasat As String = pelak.Substring(3, 3).ToString

                        dr("ImgVaziatJaygah2") = "تهران " & toPersianNumber(pelakVasat) & pelakHarf & toPersianNumber(pelakAval)

                    End If

                    ' A plate containing "-" is cut at positions 0-1, 2-4 and 5-7, so one shorter
                    ' than eight characters makes Substring throw. When a plate passes more than
                    ' one test, the last branch that runs sets the cell.
                    If pelak.IndexOf("-") > -1 Then
                        Dim _Codeshahr = pelak.Substring(0, 2).ToString
                        Dim _Sefr = pelak.Substring(2, 3).ToString
                        Dim _pelak = pelak.Substring(5, 3).ToString
                        dr("ImgVaziatJaygah2") = "تهران " & toPersianNumber(_pelak) & _Sefr & toPersianNumber(_Codeshahr)
                    End If
                Catch ex As Exception
                    ' Any failure in the formatting above prints the raw PelakVasile.
                    dr("ImgVaziatJaygah2") = Chap_FirstSef.PelakVasile

                End Try
                Try
                    dr("MobileKarkhane") = Chap_FirstSef.SerialVasile & " " & Chap_FirstSef.CityPelakVasile
                Catch ex As Exception

                End Try
                Try
                    dr("BimegerTarikh") = Jalase.RadifBarbari
                Catch ex As Exception

                End Try

                ' BimegerKode is always empty.
                dr("BimegerKode") = ""
                Dim us As New MD.PersianDateTime.PersianDateTime(DateAndTime.Now)
                ' Today's Persian date in yyyy-MM-dd form, used only inside RiDS.
                Dim TarikhEmruz As String = Convert.ToString(us.ToString("yyyy-MM-dd"))
                ' Chr(124) is the "|" character that separates the RiDS fields.
                Dim khat As String = Chr(124)
                Dim Shomareseryal As String
                Try
                    ' SerialBarnameh needs at least five characters: characters 3-4, then "/",
                    ' then characters 0-1, so "12345" becomes "45/12". A shorter value or Nothing
                    ' shows a message and Return ends the print.
                    Shomareseryal = Chap_FirstSef.SerialBarnameh.Substring(3, 2) & "/" & Chap_FirstSef.SerialBarnameh.Substring(0, 2)
                Catch ex As Exception
                    MhclassLib.PersianMessageBox_Mhclass.Show("سریال بارنامه معتبر نمی باشد", "", MsgMhButton.OK, MsgMhIcon.Error)
                    Return
                End Try

                ' There is no Try here, so a Nothing PelakVasile throws at the Length checks into
                ' the outer Catch.
                Dim CodeShahr_ As String = Chap_FirstSef.PelakVasile
                Dim __NewPelak = ""
                Dim __HarfSazi = ""

                ' For "12A345", __NewPelak becomes "345" and __HarfSazi becomes "12".
                If CodeShahr_.Length = 6 Then
                    Dim _Codeshahr = CodeShahr_.Substring(0, 2)
                    Dim _pelak = CodeShahr_.Substring(3, 3)
                    Dim _Sefr = CodeShahr_.Substring(2, 1)
                    __NewPelak = _pelak
                    __HarfSazi = _Codeshahr
                End If
                ' A five-character plate is taken whole, and __HarfSazi stays empty.
                If CodeShahr_.Length = 5 Then
                    __NewPelak = CodeShahr_

                End If
                ' "12-34567" gives "12", "-34" and "567", so __NewPelak becomes "567-3412". This
                ' branch runs last and overrides any earlier branch.
                If CodeShahr_.IndexOf("-") > -1 Then
                    Dim _Codeshahr = CodeShahr_.Substring(0, 2)
                    Dim _Sefr = CodeShahr_.Substring(2, 3)
                    Dim _pelak = CodeShahr_.Substring(5, 3)
                    __NewPelak = _pelak & _Sefr & _Codeshahr
                End If

                ' Joins the fields with "|" in a fixed order, ending with the issue date, "-" and
                ' a final "|". A missing receiver gives an empty CodeCity field instead of an
                ' error. TarikhEmruz goes through toEnglishNumber, which replaces each Persian
                ' digit with the matching entry of its own table.
                Dim RiDS As String = zobShExi.SazmanCode.ToString & khat & zobShExi.ZobCode & khat & toEnglishNumber(TarikhEmruz).ToString & khat &
                Chap_FirstSef.ShomareBarnameh & "-" & Shomareseryal & khat & Chap_FirstSef.KootajNumber & khat & Jalase.RadifSefareshKarkhane & khat & Jalase.RadifSefaresh.ToString & khat & Jalase.ShomareHavaleKarkhane & khat &
                Jalase.Vazn & khat & If(Brnam_Girnade Is Nothing, "", Brnam_Girnade.CodeCity) & khat & Chap_FirstSef.CodeMelliDriver1 & khat & Chap_FirstSef.MobileDriver1 &
                khat & Chap_FirstSef.HooshmandDriver1 & khat & Chap_FirstSef.ShGavahinameDriver1 & khat & Chap_FirstSef.CodeCityGavahinameDriver1 & khat & Chap_FirstSef.HooshmandVasile & khat & Chap_FirstSef.CodeBargir & khat &
                __NewPelak & khat & __HarfSazi & khat & Chap_FirstSef.SerialVasile & khat & Chap_FirstSef.CodeCityPelakVasile & khat & Chap_FirstSef.CodeVasile & khat & Jalase.RadifBarbari & khat & zobShExi.Tel1 & khat & zobShExi.ModirMob & khat & Chap_FirstSef.TarikhSodoor & "-" & khat


                dr("BarnamehGir") = RiDS.ToString
                ' The row is added only after every step above has run; the Return statements
                ' leave before reaching this line.
                dt.Rows.Add(dr)
            Next
            ' The dictionary is synchronized, then dt is registered under the name Items.
            _report.Dictionary.Synchronize()

            _report.RegData("Items", dt)

            ' These Shared viewer options stay set for later viewers in the process.
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

            ' The localization file path is the Persian resource string appended to the program
            ' folder.
            StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory + My.Resources.Persian)

            _report.Show(True)
        Catch ex As Exception
            ' Failures outside the per-cell Try blocks, such as a bad date, Pishfarz or plate, end
            ' up here instead of showing the report.
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.OK, MsgMhIcon.Error)

        Finally
            ' This runs on success, on error and on the early Return statements, so the context is
            ' always disposed.
            context.Dispose()
        End Try

    End Sub
End Class
