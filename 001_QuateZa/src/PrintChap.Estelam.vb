Imports System.Data.SqlClient
Imports System.IO
Imports Stimulsoft.Report
Imports System.Data.Entity
Imports System.Data
Imports NobatClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Effects
Imports Xceed.Wpf.Toolkit
Imports WPFToolkit
Imports WPFToolkit.Extended
Imports RibbonControlsLibrary
Imports System.ServiceModel
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Text
Imports System.Windows.Media
Imports nPKTB.nPKTB
Imports System.Data.Entity.Core.Objects
Imports MD.PersianDateTime
Imports JntNum2Text
Imports Stimulsoft.Report.Components
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Partial Public Class PrintChap

    ''' <summary>
    ''' Four shared routines each fill a Stimulsoft layout from the Report folder beside the
    ''' executable and open it in a preview. Each one loads the .mrt file and reuses a compiled
    ''' assembly cached under LocalApplicationData\Stimulsoft\&lt;runtime version&gt;, or compiles
    ''' the layout into that cache. It then sets report variables from the first CompanyInf row and
    ''' the caller's values, and registers a DataTable where one is passed. Last, it sets the
    ''' process-wide viewer options and the localization file and calls Show. Each routine owns a
    ''' QuateZaEntities context that Finally disposes, and any exception ends in a message box
    ''' rather than reaching the caller.
    ''' </summary>
    Shared Sub EstelamDriverToday(hooshmand As String, ByVal dt As DataTable, ByVal time As String)
        ' The driver lookup below uses this local copy of the national code. An unmatched code
        ' makes item2 Nothing, so reading ShomareHooshmand throws, the Catch shows the message,
        ' and no preview opens.
        Dim hooshmand2 = hooshmand
        Dim context As New QuateZaEntities
        Try
            Dim Report As StiReport
            Report = New StiReport()

            Report.Load($"{System.AppDomain.CurrentDomain.BaseDirectory}Report\EstelamDriverToday.mrt")

            Dim exeFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            exeFolder = System.IO.Path.Combine(exeFolder, "Stimulsoft")

            exeFolder = System.IO.Path.Combine(exeFolder, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())

            ' The cache name comes from the layout loaded above, so it must be read before Report
            ' is replaced by the cached assembly.
            Dim fullCacheFileName As String = System.IO.Path.Combine(exeFolder, Report.GetReportAssemblyCacheName)

            ' The cache folder includes the runtime version, so an assembly compiled under one
            ' runtime is never picked up under another. In that case the layout is compiled again
            ' into the new folder.
            If File.Exists(fullCacheFileName) Then

                ' The Select on the constant 1 always takes its single branch, so this block only
                ' loads from the cache.
                Select Case 1
                    Case 1 ' Compile from Cache

                        ' GetReportFromAssembly returns a different report object, and every
                        ' variable below is set on that compiled instance.
                        Report = StiReport.GetReportFromAssembly(fullCacheFileName, True)

                End Select

            Else

                ' Compile writes the assembly to fullCacheFileName, so the folder has to exist
                ' first.
                If Directory.Exists(exeFolder) = False Then Directory.CreateDirectory(exeFolder)

                Report.Compile(fullCacheFileName)

            End If
            ' The null-conditional reads leave pname, ptel and address as Nothing when CompanyInf
            ' has no rows. item2 has no such guard.
            Dim item = context.CompanyInf.Select(Function(x) x).FirstOrDefault
            Dim item2 = context.Driver.Where(Function(x) x.CodeMelli = hooshmand2).FirstOrDefault
            Report("pname") = item?.Name
            Report("ptel") = item?.Tel1
            Report("address") = item?.Address
            Report("time") = time
            Report("hooshmand") = item2.ShomareHooshmand


            ' RegData binds dt under the name "Data", which has to match the data source name the
            ' layout uses.
            Report.Dictionary.Synchronize()

            Report.RegData("Data", dt)

            ' These StiOptions are static. They stay in force for every later viewer in the
            ' process, including those opened by the other routines here.
            StiOptions.Viewer.Windows.ShowPrintButton = True

            StiOptions.Viewer.Windows.ShowOpenButton = False

            StiOptions.Viewer.Windows.ShowSaveButton = True

            StiOptions.Viewer.Windows.ShowBookmarksPanel = False

            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

            StiOptions.Localization.Load($"{System.AppDomain.CurrentDomain.BaseDirectory}Report\fa-div.xml")

            Report.Show(True)
        Catch ex As Exception
            ' The button the user picks is not used. The Finally below still disposes the context
            ' whether or not the preview opened.
            Dim RESULT = PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.Yes_No_Cancel, MsgMhIcon.Information)
        Finally
            context.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the Statment.mrt layout with company details, the current Persian date and the
    ''' caller's time, and binds dt as the SystemOutBat data source.
    ''' </summary>
    Shared Sub BatelePrint(ByVal dt As DataTable, ByVal zaman As String)
        Dim Context As New QuateZaEntities


        Try

            Dim Report As StiReport
            Report = New StiReport()

            Report.Load($"{System.AppDomain.CurrentDomain.BaseDirectory}Report\Statment.mrt")

            Dim exeFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            exeFolder = System.IO.Path.Combine(exeFolder, "Stimulsoft")

            exeFolder = System.IO.Path.Combine(exeFolder, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())

            Dim fullCacheFileName As String = System.IO.Path.Combine(exeFolder, Report.GetReportAssemblyCacheName)

            If File.Exists(fullCacheFileName) Then

                Select Case 1
                    Case 1 ' Compile from Cache

                        Report = StiReport.GetReportFromAssembly(fullCacheFileName, True)

                End Select

            Else

                If Directory.Exists(exeFolder) = False Then Directory.CreateDirectory(exeFolder)

                Report.Compile(fullCacheFileName)

            End If



            Dim item = Context.CompanyInf.Select(Function(x) x).FirstOrDefault
            Report("pname") = item?.Name
            Report("ptel") = item?.Tel1
            ' modir gets the company's ModirMob value, which is read only here among these
            ' routines.
            Report("modir") = item?.ModirMob
            Report("address") = item?.Address


            ' PersianDateTime is built from the local clock at print time, so "today" reflects
            ' when the preview is made. "time" holds whatever string the caller passes.
            Dim todaymiladi As New PersianDateTime(Now)
            Report("today") = "امروز: " + todaymiladi.ToString
            Report("time") = zaman


            Report.Dictionary.Synchronize()

            ' The same source name, SystemOutBat, is also used by ListBimePrint for its own
            ' layout.
            Report.RegData("SystemOutBat", dt)

            StiOptions.Viewer.Windows.ShowPrintButton = True

            StiOptions.Viewer.Windows.ShowOpenButton = False

            StiOptions.Viewer.Windows.ShowSaveButton = True

            StiOptions.Viewer.Windows.ShowBookmarksPanel = False

            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

            StiOptions.Localization.Load($"{System.AppDomain.CurrentDomain.BaseDirectory}Report\fa-div.xml")

            Report.Show(True)
        Catch ex As Exception
            Dim RESULT = PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.Yes_No_Cancel, MsgMhIcon.Information)
        Finally
            Context.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same EstelamDriverToday.mrt layout as EstelamDriverToday, but fills it from a
    ''' DriverINFOPrint object and a photo, and registers no data table.
    ''' </summary>
    Shared Sub EstelaMDriver(item As DriverINFOPrint, zaman As String, aks As Media.Imaging.BitmapSource)

        Dim context As New QuateZaEntities


        Try
            ' zaman is passed through unchanged into the "time" variable.
            Dim resultdate As String = zaman





            Dim Report As StiReport
            Report = New StiReport()

            Report.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Report\EstelamDriverToday.mrt")

            Dim exeFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            exeFolder = System.IO.Path.Combine(exeFolder, "Stimulsoft")

            exeFolder = System.IO.Path.Combine(exeFolder, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())

            Dim fullCacheFileName As String = System.IO.Path.Combine(exeFolder, Report.GetReportAssemblyCacheName)

            If File.Exists(fullCacheFileName) Then

                Select Case 1
                    Case 1 ' Compile from Cache

                        Report = StiReport.GetReportFromAssembly(fullCacheFileName, True)

                End Select

            Else

                If Directory.Exists(exeFolder) = False Then Directory.CreateDirectory(exeFolder)

                Report.Compile(fullCacheFileName)

            End If


            Dim item1 = context.CompanyInf.Select(Function(x) x).FirstOrDefault
            Report("pname") = item1?.Name
            Report("ptel") = item1?.Tel1
            Report("address") = item1?.Address
            Report("time") = resultdate
            ' driverhoshmand is set outside any inner Try. A Nothing item throws here, and the
            ' outer Catch ends the whole print.
            Report("driverhoshmand") = item.txtcodehooshmand
            ' Each remaining field has its own Try with an empty Catch. A failing field keeps its
            ' layout default and the print carries on.
            Try
                Report("drivercodemeli") = item.txtcodemeli

            Catch ex As Exception

            End Try
            Try
                Report("drivername") = item.txtname
            Catch ex As Exception

            End Try
            Try

                Report("driverfamily") = item.txtfamily
            Catch ex As Exception

            End Try
            Try
                Report("driverfathername") = item.txtfathername
            Catch ex As Exception

            End Try

            Try
                Report("drivertatype") = item.txttypedriver
            Catch ex As Exception

            End Try

            Try
                Report("drivermahotavalod") = item.txtmahaltavalod
            Catch ex As Exception

            End Try
            Try
                Report("driveeteshame") = item.shomaregavahiname
            Catch ex As Exception

            End Try
            Try
                Report("driveedargahname") = item.txttypegavahiname
            Catch ex As Exception

            End Try
            Try
                Report("driveeteshahartavali") = item.citygavahiname
            Catch ex As Exception

            End Try
            Try
                Report("drivemobile") = item.shomaremobile
            Catch ex As Exception

            End Try
            Try
                Report("drivectabu") = item.etebarkarthooshmand
            Catch ex As Exception

            End Try
            Try
                Report("drivectasalamat") = item.etebarkartsalamat
            Catch ex As Exception

            End Try
            Try
                Report("drivervaziat") = item.txtvaziat
            Catch ex As Exception

            End Try

            Try
                Report("drivershesh") = item.txtshsh
            Catch ex As Exception

            End Try
            Try
                Report("driverbimecode") = item.codeshobebime
            Catch ex As Exception

            End Try
            Try
                Report("driverbimetarikh") = item.shomarebime
            Catch ex As Exception

            End Try


            ' The WPF BitmapSource is encoded as PNG bytes and read back as a System.Drawing.Image
            ' for the report variable. If aks is Nothing, BitmapFrame.Create throws and aksfard
            ' keeps its default.
            Try
                Dim bytes As Byte()
                Dim bmp As Media.Imaging.BitmapSource = aks
                Dim encoder As New Media.Imaging.PngBitmapEncoder
                encoder.Frames.Add(Media.Imaging.BitmapFrame.Create(bmp))
                Using stream As New MemoryStream()
                    encoder.Save(stream)
                    bytes = stream.ToArray()
                End Using
                ' Str is left open because Image.FromStream needs its stream to remain readable
                ' for as long as the image is used.
                Dim Str As New MemoryStream(bytes)
                Dim aksi As System.Drawing.Image = System.Drawing.Image.FromStream(Str)
                Report("aksfard") = aksi
            Catch ex As Exception

            End Try


            ' Dictionary.Synchronize is not called in this routine, unlike the other three.
            StiOptions.Viewer.Windows.ShowPrintButton = True

            StiOptions.Viewer.Windows.ShowOpenButton = False

            StiOptions.Viewer.Windows.ShowSaveButton = True

            StiOptions.Viewer.Windows.ShowBookmarksPanel = False

            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

            StiOptions.Localization.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Report\fa-div.xml")

            Report.Show(True)



        Catch ex As Exception
            Dim RESULT = PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.Yes_No_Cancel, MsgMhIcon.Information)
        Finally
            context.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills BimeExport.mrt with the company name and address, the from/to dates and ozan exactly
    ''' as the caller passes them, and binds dt as SystemOutBat.
    ''' </summary>
    Shared Sub ListBimePrint(ByVal dt As DataTable, ByVal txtTarikhAz As String, ByVal txtTarikhTa As String, ByVal ozan As String)
        Dim Context As New QuateZaEntities


        Try

            Dim Report As StiReport
            Report = New StiReport()

            Report.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Report\BimeExport.mrt")

            Dim exeFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
            exeFolder = System.IO.Path.Combine(exeFolder, "Stimulsoft")

            exeFolder = System.IO.Path.Combine(exeFolder, System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion())

            Dim fullCacheFileName As String = System.IO.Path.Combine(exeFolder, Report.GetReportAssemblyCacheName)

            If File.Exists(fullCacheFileName) Then

                Select Case 1
                    Case 1 ' Compile from Cache

                        Report = StiReport.GetReportFromAssembly(fullCacheFileName, True)

                End Select

            Else

                If Directory.Exists(exeFolder) = False Then Directory.CreateDirectory(exeFolder)

                Report.Compile(fullCacheFileName)

            End If



            Dim item = Context.CompanyInf.Select(Function(x) x).FirstOrDefault
            Report("pname") = item?.Name
            ' The & operator treats Nothing as an empty string. With no CompanyInf row, address
            ' becomes just the phone label with nothing around it, rather than throwing.
            Report("address") = item?.Address & " تلفن:" & item?.Tel1


            ' The date range values are shown as given. No parsing or check that txtTarikhAz
            ' precedes txtTarikhTa happens here.
            Report("txtTarikhAz") = txtTarikhAz
            Report("txtTarikhTa") = txtTarikhTa
            Report("ozan") = ozan


            Report.Dictionary.Synchronize()

            Report.RegData("SystemOutBat", dt)

            StiOptions.Viewer.Windows.ShowPrintButton = True

            StiOptions.Viewer.Windows.ShowOpenButton = False

            StiOptions.Viewer.Windows.ShowSaveButton = True

            StiOptions.Viewer.Windows.ShowBookmarksPanel = False

            StiOptions.Viewer.Windows.ShowSendEMailButton = False
            StiOptions.Viewer.Windows.ShowSendEMailDocumentFileButton = False

            StiOptions.Localization.Load(System.AppDomain.CurrentDomain.BaseDirectory & "Report\fa-div.xml")

            ' The viewer options above are reapplied before every Show, so this preview gets the
            ' same buttons whatever another routine set earlier.
            Report.Show(True)
        Catch ex As Exception
            Dim RESULT = PersianMessageBox_Mhclass.Show(ex.Message.ToString, "", MsgMhButton.Yes_No_Cancel, MsgMhIcon.Information)
        Finally
            Context.Dispose()
        End Try
    End Sub
End Class
