' Builds and shows a Stimulsoft loading report for one Barnameh record chosen by id. It loads the
' LoadingChap.mrt template, then reuses a compiled report assembly cached under local application
' data, or compiles one and caches it. It then reads the Barnameh row, company info and
' GarveraMogeyat rows, and copies their fields into report variables, each inside its own Try so
' that one bad value does not stop the rest. It fills up to four goods slots, sets viewer options
' and Persian localization, and opens the viewer. Any other error is shown to the user in a
' Persian message box.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports MhclassLib
Imports Xceed.Wpf

Partial Public Class PrintChap

    Public Shared Sub FooladPrint(id As String)
        Try
            ' The context is disposed only at End Using, after report.Show returns, so every query
            ' below runs against this one open context.
            Using db As New QuateZaEntities
            Dim report As New Stimulsoft.Report.StiReport
            report.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Reports/LoadingChap.mrt")
            Dim cacheFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            cacheFolder = IO.Path.Combine(cacheFolder, "Stimulsoft\ReportsCache")
            ' The cache folder includes the runtime version, so an assembly compiled under one
            ' runtime is not picked up under another.
            cacheFolder = IO.Path.Combine(cacheFolder, RuntimeEnvironment.GetSystemVersion)
            ' The cache file name comes from the report loaded above, so this call must run after
            ' Load.
            Dim cacheFileName As String = IO.Path.Combine(cacheFolder, report.GetReportAssemblyCacheName())
            If File.Exists(cacheFileName) Then
                ' Replaces the template-loaded report object with the precompiled one, and all
                ' variables below are set on that instance.
                report = Stimulsoft.Report.StiReport.GetReportFromAssembly(cacheFileName, True)
            Else
                If Not Directory.Exists(cacheFolder) Then
                    Directory.CreateDirectory(cacheFolder)
                End If
                ' The directory must exist before Compile writes the assembly here, so later calls
                ' take the cached branch.
                report.Compile(cacheFileName)
            End If
            Dim BarnamehRecord = (From p In db.Barnameh
                                  Where p.ID = id).FirstOrDefault
            Dim CompanyInf = (From p In db.CompanyInf).FirstOrDefault
            Dim BarnamehKalaRecord = (From p In db.Barnameh_Kala
                                      Where p.ParentID = id).FirstOrDefault
            Dim BarnamehGirandeRecord = (From p In db.Barnameh_Girande
                                         Where p.ParentID = BarnamehKalaRecord.ID
                                         Order By p.ID Descending).FirstOrDefault
            ' The count only serves as an existence check: with no GarveraMogeyat row for the
            ' first goods row's RadifBarbari, an error box is shown and nothing is printed.
            Dim MaxLoading As Integer = (From p In db.GarveraMogeyat
                                         Where p.ShMogeyat = BarnamehKalaRecord.RadifBarbari).Count
            If MaxLoading <= 0 Then
                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("حساب بارگیری بار وجود ندارد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                Exit Sub
            End If
            ' FirstOrDefault with no Order By, so when several rows match, which one supplies the
            ' header fields is not fixed.
            Dim GarveraMogeyat = (From p In db.GarveraMogeyat
                                  Where p.ShMogeyat = BarnamehKalaRecord.RadifBarbari).FirstOrDefault

            ' When a record or field is Nothing, the exception is swallowed and that variable
            ' keeps whatever the template defines; the following assignments still run.
            Try
                report("NumBarnameh") = BarnamehRecord.ShomareBarnameh
            Catch ex As Exception

            End Try
            Try
                report("TelShirkat") = CompanyInf.Tel1
            Catch ex As Exception

            End Try
            Try
                report("NameShirkat") = CompanyInf.Name
            Catch ex As Exception

            End Try
            Try
                report("SDate") = tarikhSplit(GarveraMogeyat.Sdate)
            Catch ex As Exception

            End Try
            Try
                report("STime") = GarveraMogeyat.Stime
            Catch ex As Exception

            End Try
            Try
                report("EDate") = tarikhSplit(GarveraMogeyat.Edate)
            Catch ex As Exception

            End Try
            Try
                report("ETime") = GarveraMogeyat.Etime
            Catch ex As Exception

            End Try
            Try
                report("Koutaj") = BarnamehRecord.KootajNumber
            Catch ex As Exception

            End Try
            'pelaak
            Try
                ' Plate formatting. A 5-character plate is used as is. For a 6-character plate
                ' such as "12A345": s1="12", s2="A", s3="345", giving toPersianNumber("345") & "A"
                ' & toPersianNumber("12"), then ",serial-city".
                Dim pelak As String = BarnamehRecord.PelakVasile
                If pelak.Length = 5 Then

                    report("PelakVasile") = pelak &
                                                "," & BarnamehRecord.SerialVasile & "-" & BarnamehRecord.CityPelakVasile
                End If
                If pelak.Length = 6 Then
                    Dim s1 As String = pelak.Substring(0, 2).ToString
                    Dim s2 As String = pelak.Substring(2, 1).ToString
                    Dim s3 As String = pelak.Substring(3, 3).ToString
                    report("PelakVasile") = toPersianNumber(s3) & s2 & toPersianNumber(s1) &
                                                "," & BarnamehRecord.SerialVasile & "-" & BarnamehRecord.CityPelakVasile
                End If
                ' For a plate with a dash such as "12-B-345": s1="12", s2="-B-", s3="345". A
                ' dashed plate shorter than 8 characters makes Substring throw and falls to the
                ' raw fallback in the Catch. A 6-character dashed plate runs both blocks, and this
                ' one overwrites the first.
                If pelak.IndexOf("-") > -1 Then
                    Dim s1 As String = pelak.Substring(0, 2).ToString
                    Dim s2 As String = pelak.Substring(2, 3).ToString
                    Dim s3 As String = pelak.Substring(5, 3).ToString
                    report("PelakVasile") = toPersianNumber(s3) & s2 & toPersianNumber(s1) &
                                                "," & BarnamehRecord.SerialVasile & "-" & BarnamehRecord.CityPelakVasile
                End If
            Catch ex As Exception
                ' Also reached when PelakVasile is Nothing, since .Length throws; if
                ' BarnamehRecord itself is Nothing this line throws too, and the outer Catch
                ' reports it.
                report("PelakVasile") = BarnamehRecord.PelakVasile & "," & BarnamehRecord.SerialVasile & "-" & BarnamehRecord.CityPelakVasile
            End Try
            Try
                report("NameDriver") = BarnamehRecord.NameDriver1 & " " & BarnamehRecord.FamilyDriver1
            Catch ex As Exception

            End Try
            Try
                report("ShGav") = BarnamehRecord.ShGavahinameDriver1
            Catch ex As Exception

            End Try
            Try
                ' CInt throws on a non-numeric code, leaving Ajang unset; a fractional value is
                ' rounded to an integer before formatting.
                report("Ajang") = CInt(GarveraMogeyat.ajanscode).ToString
            Catch ex As Exception

            End Try
            Try
                report("MelliCode") = BarnamehRecord.CodeMelliDriver1
            Catch ex As Exception

            End Try
            Try
                report("PlaceGav") = BarnamehRecord.CityGavahinameDriver1
            Catch ex As Exception

            End Try
            Try
                report("CodeHooshmandVasile") = BarnamehRecord.HooshmandVasile
            Catch ex As Exception

            End Try
            Try
                report("HooshmandNumber") = BarnamehRecord.CodeMelliDriver1
            Catch ex As Exception

            End Try
            Try
                report("HooshmandDriver") = BarnamehRecord.HooshmandDriver1
            Catch ex As Exception

            End Try
            Try
                report("Noe") = GarveraMogeyat.NoeMehvar
            Catch ex As Exception

            End Try

            ' imex is a 1-based slot counter. Slot 1 writes unsuffixed variables and slots 2 to 4
            ' use suffixes 1 to 3. A fifth or later goods row matches no Case and is ignored.
            Dim imex As Integer = 1
            ' Unlike the header query, this takes every goods row of the Barnameh, keyed by
            ' BarnamehRecord.ID.
            Dim BarnamehKala = (From p In db.Barnameh_Kala
                                Where p.ParentID = BarnamehRecord.ID)
            For Each item In BarnamehKala
                ' A goods row with no matching GarveraMogeyat leaves this Nothing, so the first
                ' assignment in its slot throws and the whole slot stays empty.
                Dim GarveraMogeyat1 = (From p In db.GarveraMogeyat
                                  Where p.ShMogeyat = item.RadifBarbari).FirstOrDefault
                Select Case imex
                    Case 1
                        ' One Try covers all seven assignments of a slot, so a failure part way
                        ' leaves the rest of that slot unset.
                        Try
                            report("TedadKol") = GarveraMogeyat1.tedadkol.ToString
                            report("Salon") = GarveraMogeyat1.saloon
                            report("MahsoolNumber") = GarveraMogeyat1.mahsoolcode
                            report("Mekanizm") = GarveraMogeyat1.mekanizm
                            report("MaghsadName") = GarveraMogeyat1.maghsadcode & "-" & GarveraMogeyat1.maghsadname
                            report("Vazn") = item.Vazn.ToString
                            report("RadifBarbari") = item.RadifBarbari

                        Catch ex As Exception

                        End Try

                    Case 2
                        Try
                            report("TedadKol1") = GarveraMogeyat1.tedadkol.ToString
                            report("Salon1") = GarveraMogeyat1.saloon
                            report("MahsoolNumber1") = GarveraMogeyat1.mahsoolcode
                            report("Mekanizm1") = GarveraMogeyat1.mekanizm
                            report("MaghsadName1") = GarveraMogeyat1.maghsadcode & "-" & GarveraMogeyat1.maghsadname
                            report("Vazn1") = item.Vazn.ToString
                            report("RadifBarbari1") = item.RadifBarbari

                        Catch ex As Exception

                        End Try

                    Case 3
                        Try
                            report("TedadKol2") = GarveraMogeyat1.tedadkol.ToString
                            report("Salon2") = GarveraMogeyat1.saloon
                            report("MahsoolNumber2") = GarveraMogeyat1.mahsoolcode
                            report("Mekanizm2") = GarveraMogeyat1.mekanizm
                            report("MaghsadName2") = GarveraMogeyat1.maghsadcode & "-" & GarveraMogeyat1.maghsadname
                            report("Vazn2") = item.Vazn.ToString
                            report("RadifBarbari2") = item.RadifBarbari

                        Catch ex As Exception

                        End Try

                    Case 4
                        Try
                            report("TedadKol3") = GarveraMogeyat1.tedadkol.ToString
                            report("Salon3") = GarveraMogeyat1.saloon
                            report("MahsoolNumber3") = GarveraMogeyat1.mahsoolcode
                            report("Mekanizm3") = GarveraMogeyat1.mekanizm
                            report("MaghsadName3") = GarveraMogeyat1.maghsadcode & "-" & GarveraMogeyat1.maghsadname
                            report("Vazn3") = item.Vazn.ToString
                            report("RadifBarbari3") = item.RadifBarbari
                        Catch ex As Exception

                        End Try

                End Select

                ' Advances even when the slot failed, so each goods row keeps its position: with
                ' three rows, the third always fills suffix 2.
                imex += 1
            Next

            Try
                ' The logo bytes are wrapped in a stream and decoded; null or non-image bytes
                ' throw, and the report shows no logo.
                report("Logo") = System.Drawing.Image.FromStream(New MemoryStream(CompanyInf.ImgNameSahebFoolad))
            Catch ex As Exception
            End Try

            ' Synchronizes the report dictionary after all variables are assigned and before the
            ' report is shown.
            report.Dictionary.Synchronize()

            ' StiOptions settings are static, so these viewer choices also apply to any other
            ' report shown later in the process.
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
            Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            ' The localization file is read from the application folder at every call and also
            ' applies process-wide.
            Stimulsoft.Report.StiOptions.Localization.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Localization/Persian.xml")
            report.Show(True)
            End Using

        Catch ex As Exception
            ' Catches failures not handled above, such as a missing template, a compile error or a
            ' database error, and shows only the exception message.
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

End Class
