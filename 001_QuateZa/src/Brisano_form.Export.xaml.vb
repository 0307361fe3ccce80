' What Brisano_form.ExcelAndPrint's Excel export and print (btnExcel_Click, btnPrint_Click) call.
Imports System.IO
Imports System.Windows.Input
Imports MhclassLib

Partial Public Class Brisano_form

    ''' <summary>
    ''' Runs on the UI thread after the Excel export: ends the wait shown by btnExcel_Click and tells
    ''' whether the file was written.
    ''' </summary>
    Private Sub ArchiveFile(path As String)
        IMGlOADING1.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
        If File.Exists(path) Then
            PersianMessageBox_Mhclass.Show("فایل اکسل در مسیر " & path & " ذخیره شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Else
            PersianMessageBox_Mhclass.Show("فایل اکسل ذخیره نشد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End If
    End Sub
End Class

''' <summary>
''' Writes a table to an .xlsx file, one header row of its column names and one row per data row.
''' </summary>
Public Module xExporter
    Public Sub ExportToXlsx(table As DataTable, path As String)
        MiniExcelLibs.MiniExcel.SaveAs(path, table, overwriteFile:=True)
    End Sub
End Module

Namespace regr
    Public NotInheritable Class PublicVar
        ''' <summary>
        ''' Template under the program folder on which Brisano_form builds its table print; it needs
        ''' one page.
        ''' </summary>
        Public Const PATTERN_USER_FHPY_LIST_DATA As String = "Reports\ListData.mrt"
    End Class
End Namespace
