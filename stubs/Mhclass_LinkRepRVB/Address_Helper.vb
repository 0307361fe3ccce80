' Stand-in for Mhclass_LinkRepRVB.Help_1.Address_Helper (the maker's export helpers, not served by
' any registry): writes a table as a sheet that Excel opens, tab-separated Unicode text.
Imports System.Data
Imports System.IO
Imports System.Linq
Imports System.Text

Namespace Mhclass_LinkRepRVB.Help_1.Address_Helper
    Public Class Address_Helper
        ''' <summary>Writes the column names, then one line per row, to fileName and says how many
        ''' rows it wrote. sheetName is not used by this stand-in.</summary>
        Public Shared Function ConvertDataTableToExcel_Shaba(dt As DataTable, fileName As String, sheetName As String) As String
            Using writer As New StreamWriter(fileName, False, Encoding.Unicode)
                writer.WriteLine(String.Join(vbTab, dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
                For Each row As DataRow In dt.Rows
                    writer.WriteLine(String.Join(vbTab, row.ItemArray.Select(Function(v) Convert.ToString(v).Replace(vbTab, " "))))
                Next
            End Using
            Return dt.Rows.Count & " ردیف در فایل " & fileName & " نوشته شد."
        End Function
    End Class
End Namespace
