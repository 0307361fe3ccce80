' Exports the form's report grid to a new Excel workbook through COM automation. It then either
' saves the workbook to the requested path or leaves Excel open for the user. ExcelExportWorker
' reads the form and file path from Request and records the save outcome in SaveResult, which
' later picks the message shown. After filling, it releases the COM objects, hides the form's
' loading image and resets the cursor, all before reporting.
Imports System.Data.Common
Imports System.Data.Entity
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System.Windows
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Threading
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Microsoft.Office.Interop.Excel
Imports Newtonsoft.Json
Imports Microsoft.WindowsAPICodePack.Shell
Imports Xceed.Wpf.Toolkit
Imports System.IO.Compression
Partial Public Class Brisano_form
    Inherits System.Windows.Window

    Partial Friend NotInheritable Class ExcelExportWorker
        ''' <summary>
        ''' Set to "OK" after a successful save or "npOK" after a failed one; it is left untouched
        ''' when no file path is given.
        ''' </summary>
        Public SaveResult As String
        Public Request As ExcelExportRequest
#Region "Exel"
        Friend Sub ExportGridToExcel()
            '<summary>
            ' Load Data Grid to Exel.
            '</summary>

            Dim xlApp As Excel.Application = CType(Activator.CreateInstance(Marshal.GetTypeFromCLSID(New Guid("00024500-0000-0000-C000-000000000046"))), Excel.Application)
            Dim xlBook As Workbook = xlApp.Workbooks.Add(Type.Missing)

            Dim xlSheet As Excel._Worksheet = CType(xlApp.ActiveSheet, Excel._Worksheet)
            ' Text format on every column keeps values verbatim instead of letting Excel
            ' reinterpret them as numbers or dates.
            xlSheet.Columns.EntireColumn.NumberFormat = "@"
            xlSheet.Cells.HorizontalAlignment = XlHAlign.xlHAlignCenter

            Dim c As Integer = 0

            Do While c < Request.Form.ReportGrid.Columns.Count
                xlSheet.Cells(1, c + 1) = Request.Form.ReportGrid.Columns(c).Header
                ' Row 1 holds the headers, and only those titled C1 through C9 are bolded.
                If Request.Form.ReportGrid.Columns(c).Header = "C1" Or Request.Form.ReportGrid.Columns(c).Header = "C2" Or Request.Form.ReportGrid.Columns(c).Header = "C3" Or Request.Form.ReportGrid.Columns(c).Header = "C4" Or Request.Form.ReportGrid.Columns(c).Header = "C5" Or Request.Form.ReportGrid.Columns(c).Header = "C6" Or Request.Form.ReportGrid.Columns(c).Header = "C7" Or Request.Form.ReportGrid.Columns(c).Header = "C8" Or Request.Form.ReportGrid.Columns(c).Header = "C9" Then xlSheet.Cells(1, c + 1).Font.Bold = "True"
                c += 1
            Loop

            Dim i As Integer = 0
            Do While i < Request.Form.ReportGrid.Items.Count
                Dim j As Integer = 0
                Do While j < Request.Form.ReportGrid.Columns.Count
                    ' Excel is 1-based and row 1 is taken, so grid item 0, column 0 lands in A2,
                    ' and item 2, column 3 in D4.
                    xlSheet.Cells(i + 2, j + 1) = Request.Form.ReportGrid.Items(i)(j).ToString
                    j += 1
                Loop
                i += 1
            Loop
            ' On a save error the book is closed without saving; without a path Excel is only made
            ' visible.
            If Not (Request.FilePath Is Nothing) AndAlso Request.FilePath <> "" Then
                Try
                    xlSheet.SaveAs(Request.FilePath, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing)
                    xlApp.Quit()
                    SaveResult = "OK"
                Catch ex As Exception
                    SaveResult = "npOK"
                    xlBook.Close(False)
                    xlApp.Quit()
                End Try
            Else
                xlApp.Visible = True
            End If
            Marshal.ReleaseComObject(xlSheet)
            Marshal.ReleaseComObject(xlBook)
            Marshal.ReleaseComObject(xlApp)

            Request.Form.IMGlOADING1.Visibility = Visibility.Hidden
            Mouse.OverrideCursor = Nothing

            ' "npOK" throws after cleanup, so the file below is opened only after a successful
            ' save.
            Select Case SaveResult
                Case "OK"
                    PersianMessageBox_Mhclass.Show("تکمیل جدول شما با موفقیت انجام شد", "", MsgMhButton.Ok, MsgMhIcon.Nothing)
                Case "npOK"
                    Throw New Exception("لطفا فایل را ببندید")
                Case Else
                    PersianMessageBox_Mhclass.Show("ذخیره فایل شما با مشکل مواجه شد لذا فایل بصورت عادی باز شد", "", MsgMhButton.Ok, MsgMhIcon.Info)
            End Select
            If Not (Request.FilePath Is Nothing) AndAlso Request.FilePath <> "" Then
                Process.Start(Request.FilePath)
            End If
        End Sub

#End Region
    End Class

End Class
