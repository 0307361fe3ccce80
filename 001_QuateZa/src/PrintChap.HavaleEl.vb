Imports Stimulsoft.Report
Imports System.IO
Imports System.Runtime.InteropServices
Imports MhclassLib

Partial Public Class PrintChap

#Region "Havale"

    ''' <summary>
    ''' Prints the El_Havale document with this id under the company heading. Each document field is
    ''' filled in its own Try, so a field that fails stays blank and the other fields still print.
    ''' </summary>
    Public Shared Sub HavaleEl(ByVal id As String)

        ' The context is not in a Using block; the Finally at the end disposes it on both success
        ' and failure.
        Dim db As New QuateZaEntities
        Try
            Dim SanadHavale As El_Havale

            ' When no document matches, SanadHavale is Nothing. The guarded fields below then
            ' throw and are skipped, but the unguarded CodeMeli assignment throws into the outer
            ' Catch, and no report is shown.
            SanadHavale = (From ii In db.El_Havale Where ii.ID = id).Select(Function(i) i).FirstOrDefault
            ' If CompanyInf is empty, Company is Nothing and the heading assignments throw into
            ' the outer Catch.
            Dim Company = db.CompanyInf.Select(Function(i) i).FirstOrDefault


            Dim report = New StiReport()

            report.Load(System.AppDomain.CurrentDomain.BaseDirectory + "resource\Report\El\HavaleEl.mrt")

            ' The cache goes to LocalApplicationData\tools\StiCache\<runtime version>. This is a
            ' different folder from the one LoadCompiled uses, so the two keep separate compiled
            ' copies.
            Dim exePath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            exePath = Path.Combine(exePath, "tools\StiCache")
            exePath = Path.Combine(exePath, RuntimeEnvironment.GetSystemVersion())

            Dim mrtName = Path.Combine(exePath, report.GetReportAssemblyCacheName())
            If File.Exists(mrtName) Then
                ' A cached assembly replaces the loaded template, so compiling is skipped on later
                ' runs.
                report = StiReport.GetReportFromAssembly(mrtName, True)
            Else
                ' The folder must exist before Compile writes the assembly into it.
                If Not Directory.Exists(exePath) Then
                    ' ایجاد پوشه
                    Dim di As DirectoryInfo = Directory.CreateDirectory(exePath)
                End If

                ' Compile and save report to exePath
                report.Compile(mrtName)
            End If


            report("Name") = Company.Name
            ' The Tel parameter receives SazmanCode converted to text.
            report("Tel") = Convert.ToString(Company.SazmanCode)
            report("Address") = Company.Address
            ' Code is assigned again from FieldCodeRahgiriHavale further down. When that later
            ' assignment succeeds, it replaces TelCode.
            report("Code") = Company.TelCode
            report("Tel1") = Company.Tel1
            report("Tel2") = Company.Tel2


            Try
                ' IIf evaluates both texts and returns an Object. A true HavaleBargashti gives the
                ' first text and a false one gives the second.
                report("State") = IIf(SanadHavale.HavaleBargashti, "برگشتی", "عادی")
            Catch ex As Exception

            End Try

            Try
                report("Date") = SanadHavale.TarikheSanad
            Catch ex As Exception

            End Try
            Try
                report("Time") = SanadHavale.Saat
            Catch ex As Exception

            End Try
            Try
                report("SanadNo") = SanadHavale.ShomareSanad
            Catch ex As Exception

            End Try

            Try
                ' Values 0 to 4 map to fixed labels. Any other value is looked up in
                ' MabdaKindInHavale by Id; for example, AnyType 7 prints the Name of the row whose
                ' Id is 7.
                If SanadHavale.AnyType = 0 Then
                    report("AnyType") = "یک طرفه"
                ElseIf SanadHavale.AnyType = 1 Then
                    report("AnyType") = "دو طرفه"
                ElseIf SanadHavale.AnyType = 2 Then
                    report("AnyType") = "دربست"
                ElseIf SanadHavale.AnyType = 3 Then
                    report("AnyType") = "بین شهری تردد"
                ElseIf SanadHavale.AnyType = 4 Then
                    report("AnyType") = "امانی"
                Else

                    Try
                        Dim MoadianType = (From ii In db.MabdaKindInHavale Where ii.Id = SanadHavale.AnyType).Select(Function(i) i).FirstOrDefault
                        ' When no row has that Id, MoadianType is Nothing, reading Name throws,
                        ' and the inner Catch leaves an empty label.
                        report("AnyType") = MoadianType.Name

                    Catch ex As Exception
                        report("AnyType") = ""
                    End Try

                End If
            Catch ex As Exception
                ' This is reached when reading AnyType itself throws, for example when SanadHavale
                ' is Nothing.
                report("AnyType") = ""
            End Try

            Try
                report("NameBarande") = SanadHavale.NameFerestandeh + " " + SanadHavale.FamileFerestandeh
            Catch ex As Exception

            End Try

            Try
                report("Shahr") = SanadHavale.CityFerestandeh
            Catch ex As Exception

            End Try

            ' This is the only document field without its own Try, so a failure here stops the
            ' whole print in the outer Catch.
            report("CodeMeli") = SanadHavale.ShomareMelliFerestandeh

            Try
                report("AddressSender") = SanadHavale.addressmabda
            Catch ex As Exception

            End Try

            Try
                report("CodePosti") = SanadHavale.CodePostiFerestandeh
            Catch ex As Exception

            End Try

            Try
                report("NameGirande") = SanadHavale.NameGirandeh + " " + SanadHavale.FamileGirandeh
            Catch ex As Exception

            End Try

            Try
                report("CityAsli") = SanadHavale.CityGirandeh
            Catch ex As Exception

            End Try
            Try
                report("CodeMeli2") = SanadHavale.ShomareMelliGirandeh
            Catch ex As Exception

            End Try

            Try
                report("AddressDestination") = SanadHavale.AdreseMaghsad
            Catch ex As Exception

            End Try
            Try
                report("CodePosti2") = SanadHavale.CodePostiMaghsad
            Catch ex As Exception

            End Try


            ''PheigiriDriver
            Try
                report("NameResandeh") = SanadHavale.NameRanande + " " + SanadHavale.FamilyRanande
            Catch ex As Exception

            End Try


            Try
                report("MelliCard") = SanadHavale.KarteHooshmandRanandeh
            Catch ex As Exception

            End Try


            Try
                report("MobileDriver") = SanadHavale.MobileRanande
            Catch ex As Exception

            End Try


            Try
                report("validationDriver") = SanadHavale.govahinameDriver
            Catch ex As Exception

            End Try

            Try
                report("passDriver") = SanadHavale.DriverPassword
            Catch ex As Exception

            End Try

            Try
                report("vasile") = SanadHavale.NameVasile
            Catch ex As Exception

            End Try

            Try
                report("Bargir") = SanadHavale.NameBargir
            Catch ex As Exception

            End Try

            Try
                report("MelliCard2") = SanadHavale.KartHooshmandNavgan
            Catch ex As Exception

            End Try

            Try
                report("PalakBargir") = SanadHavale.BargirPlateNo
            Catch ex As Exception

            End Try

            Try
                report("Shahr2") = SanadHavale.CityNavgan
            Catch ex As Exception

            End Try
            Try
                ' Convert.ToString turns the serial value into text for the parameter.
                report("Serial") = Convert.ToString(SanadHavale.BargirPlateSerial)
            Catch ex As Exception

            End Try
            Try
                report("Pass") = SanadHavale.NavganPassword
            Catch ex As Exception

            End Try

            Try
                ' This overwrites the Code parameter that was set from TelCode above.
                report("Code") = SanadHavale.FieldCodeRahgiriHavale

            Catch ex As Exception

            End Try

            Try
                ' IIf follows the same pattern as State, here chosen by EbtalSazman.
                report("Ebtal") = IIf(SanadHavale.EbtalSazman, "اطلاع از سازمان رگولاتوری(ناشی صادره از طریق سازمان)", "اطلاع از سازمان رگولاتوری")
            Catch ex As Exception

            End Try

            ' These Shared viewer options persist for every viewer opened afterwards.
            StiOptions.Viewer.Windows.ShowPrintButton = True
            StiOptions.Viewer.Windows.ShowOpenButton = False
            StiOptions.Viewer.Windows.ShowSaveButton = True
            StiOptions.Viewer.Windows.ShowBookmarksPanel = False
            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
            ' The localization comes from resource\Report\Localization\fa.xml, a different file
            ' and path from the one ShowReport loads.
            StiOptions.Localization.Load(System.AppDomain.CurrentDomain.BaseDirectory + "resource\Report\Localization\fa.xml")
            report.Show(True)
        Catch ex As Exception
            ' Failures outside the per-field Try blocks end up here. The message is shown instead
            ' of the report.
            PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", PersianMessageBox_Mhclass.MsgMhButton._OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Finally
            ' This runs after the viewer returns or after the error message, so the context is
            ' disposed either way.
            db.Dispose()
        End Try


    End Sub


#End Region

End Class
