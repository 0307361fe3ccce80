' Opens a report template stored beside the application and reuses a compiled report assembly
' cached under local application data, compiling one when none exists. It then fills report
' variables from the bill row whose ID is id, that bill's first item row, its newest receiver row
' and the first configuration row, and shows the report in the viewer. Each variable is set in its
' own Try, so a missing row or empty field leaves only that variable at its template value.
Imports System.IO
Imports System.Runtime.InteropServices
Imports A.EncodedStrings

Partial Public Class PrintChap

    Public Shared Sub Digitalthermal2(id As String)
        Dim file As [String] = AppDomain.CurrentDomain.BaseDirectory + Decode(70215)
        Dim report As New Stimulsoft.Report.StiReport()
        report.Load(file)
        Dim fileFullName As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Using Db As New QuateZaEntities
        Dim result1 = Db.ConfigApp.Select(Function(q) q).FirstOrDefault()
        ' Only the first ConfigApp row is read; when its printoldbarnameh flag is True the method
        ' leaves before any compiling or display, and Exit Sub still disposes the context.
        If result1.printoldbarnameh = True Then
            Exit Sub
        End If
        fileFullName = Path.Combine(fileFullName, Decode(64362))
        ' The cache folder includes the runtime version, so an assembly compiled under one runtime
        ' is not reused under another.
        fileFullName = Path.Combine(fileFullName, RuntimeEnvironment.GetSystemVersion())
        Dim filename As String = fileFullName
        ' The cache file name comes from the loaded template, so the compiled file found here
        ' belongs to this template.
        filename = Path.Combine(fileFullName, report.GetReportAssemblyCacheName)
        If IO.File.Exists(filename) Then
            report = Stimulsoft.Report.StiReport.GetReportFromAssembly(filename, True)
        Else
            If Not Directory.Exists(fileFullName) Then
                Directory.CreateDirectory(fileFullName)
            End If

            ' Compiling writes the assembly to filename, which the File.Exists branch loads on
            ' later calls; the folder is created first so the write has a target.
            report.Compile(filename)
        End If

        Dim barname = Db.Barnameh.Where(Function(q) q.ID = id).Select(Function(Q) Q).FirstOrDefault()
        Dim muaddian = Db.CompanyInf.Select(Function(q) q).FirstOrDefault()
        Dim DarytBarname = Db.Barnameh_Kala.Where(Function(q) q.ParentID = id).FirstOrDefault()
        ' Several receiver rows may exist for one bill; the one with the highest ID is used, and
        ' it is Nothing when there are none.
        Dim barname_gair As Barnameh_Girande = Db.Barnameh_Girande.Where(Function(q) q.BarnamehID = barname.ID).OrderByDescending(Function(q) q.ID).FirstOrDefault()
        Dim tahvildarnoeekhadamat = Db.Pishfarz.Select(Function(q) q).FirstOrDefault()
        Dim sazmannoeekhadamat = Db.ConfigApp.Select(Function(q) q).FirstOrDefault()

        ' The sender line uses the organisation address, with three substrings replaced, only when
        ' the configuration flag is set and the sender postal code differs from the Decode(32214)
        ' value; otherwise it is city plus street address.
        If sazmannoeekhadamat.ChapSRaddressOnPostCode = True And barname.CodePostiSend <> Decode(32214) Then


            Try
                report(Decode(66763)) =
                                        barname.SazmanAddressSend.Replace(Decode(40512),
                                                                       Decode(31259)).ToString().Replace(Decode(62191), Decode(31259)).ToString().Replace(Decode(62194), Decode(31259)).ToString() & Decode(66786) & barname.MobileSend.ToString() + Decode(66786) & barname.TelSend.ToString()

            Catch ex As Exception

            End Try
        Else
            Try
                report(Decode(66763)) =
                    barname.CitySend + Decode(4550) +
                                       barname.AddressSend.ToString().Replace(Decode(62191),
                                                                           Decode(31259)).ToString().Replace(Decode(62194), Decode(31259)).ToString() & Decode(66786) & barname.MobileSend.ToString() + Decode(66786) & barname.TelSend.ToString()

            Catch ex As Exception
            End Try
        End If

        ' AndAlso skips the flag test when there is no receiver row; the Else branch then fails
        ' inside its Try and the receiver variable keeps its template value.
        If barname_gair IsNot Nothing AndAlso (sazmannoeekhadamat.ChapSRaddressOnPostCode = True And barname_gair.CodePosti <> Decode(32214)) Then


            Try
                report(Decode(66816)) =
                                        barname_gair.SazmanAddress.Replace(Decode(40512),
                                                                       Decode(31259)).ToString().Replace(Decode(62191), Decode(31259)).ToString().Replace(Decode(62194), Decode(31259)).ToString() &
        Decode(59416) & barname_gair.Tel.ToString() + Decode(66786) & barname_gair.Mobile.ToString() + Decode(66786) + barname_gair.Tel.ToString()

            Catch ex As Exception

            End Try
        Else
            Try
                report(Decode(66816)) =
                                    barname_gair.City + Decode(4550) +
                                               barname_gair.Address.ToString().Replace(Decode(62191),
                                                                       Decode(31259)).ToString().Replace(Decode(62194), Decode(31259)).ToString() &
        Decode(59416) & barname_gair.Tel.ToString() + Decode(66786) & barname_gair.Mobile.ToString() + Decode(66786) + barname_gair.Tel.ToString()

            Catch ex As Exception
            End Try
        End If

        Try
            ' Value fails when the total has no value, and the Catch leaves the variable unset.
            report(Decode(68040)) =
                               barname.JamArzeshKala.Value.ToString(Decode(34511))
        Catch ex As Exception

        End Try
        Try
            ' Only the first item row of the bill feeds these three variables.
            report(Decode(67496)) =
               DarytBarname.KalaAsli
        Catch ex As Exception
        End Try
        Try
            report(Decode(70278)) =
           DarytBarname.CodeKala
        Catch ex As Exception
        End Try
        Try
            report(Decode(70295)) =
           DarytBarname.IranCode
        Catch ex As Exception
        End Try

        Try
            Dim TedadZarffi = Db.Barnameh_Kala.Where(Function(q) q.ParentID = id)
            Dim vaznn As Long

            For Each itemC As Barnameh_Kala In TedadZarffi

                ' Each row adds Vazn2 unless it is zero or Nothing, in which case Vazn is added;
                ' rows (Vazn 5, Vazn2 0) and (Vazn 3, Vazn2 4) give 5 + 4 = 9.
                vaznn += IIf(itemC.Vazn2 = 0 Or IsNothing(itemC.Vazn2), itemC.Vazn, itemC.Vazn2)

            Next

            report(Decode(67513)) =
           CDec(vaznn)
        Catch ex As Exception
        End Try


        Try
            ' Package counts are summed across all item rows of the bill, not only the first.
            report(Decode(67559)) =
                Convert.ToString(Db.Barnameh_Kala.Where(Function(q) q.ParentID = id).Select(Function(q) q.TedadBaste).Sum())
        Catch ex As Exception
        End Try

        ' These viewer options are shared settings, so they also apply to any viewer opened later
        ' in the process.
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowPrintButton = True
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowOpenButton = False
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSaveButton = True
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowBookmarksPanel = False

        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailButton = False
        Stimulsoft.Report.StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False
        Stimulsoft.Report.StiOptions.Localization.Load(AppDomain.CurrentDomain.BaseDirectory + Decode(64278))

        report.Show(True)
        End Using


    End Sub


End Class
