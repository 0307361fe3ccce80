' Loads a table of rows into this window's grid from one of two sources, lets the user narrow it,
' and closes the window on request. Pross picks the source by NoveKol: either a stored procedure
' read over SqlClient, or the table that filter returns for the date boxes. It then applies one
' row filter from the search boxes and check boxes, renames the columns to a shared set, binds the
' view and shows the row count. ShowFilterResults runs Pross and always hides the loading image
' and restores the cursor. Escape and the close image clear the selection values before closing.
Imports Stimulsoft
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.Wpf
Imports System.Diagnostics.Process
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class elambar
    Inherits System.Windows.Window

    ''' <summary>
    ''' Set only by the second branch of Pross, which resets it to Nothing at the start of each run.
    ''' </summary>
    Dim dtItems As DataTable
    ''' <summary>
    ''' The view bound to datagrid. Pross replaces it on each run, and its RowFilter holds at most
    ''' one condition.
    ''' </summary>
    Dim dvtItems As DataView

    Protected Sub Pross()
        ' "اتباع" reads rows from a stored procedure; any other value takes the table from filter.
        If NoveKol = "اتباع" Then
            ' The setting, read by ConnectionString_Naver, holds after its mode part the server,
            ' database, user and procedure. Fewer than five parts throws here.
            Dim veeess = ConnectionString_Naver()
            Dim ServerName As String = veeess(1)
            Dim DBName As String = veeess(2)
            Dim UserName As String = veeess(3)
            Dim query As String = veeess(4)
            Dim ConfigApp = db.ConfigApp.Select(Function(S) S).FirstOrDefault
            ' The server comes from ConfigApp and the database part is the Initial Catalog. The
            ' connection uses Windows integrated security.
            Dim con As New SqlConnection("Data Source=" & ConfigApp.IpDBServer.ToString & ";Initial Catalog=" & DBName & ";Integrated Security=True;MultipleActiveResultSets=True")
            Dim read As New SqlCommand(query, con)
            read.CommandType = CommandType.StoredProcedure
            Dim ConfigNaghl = db.CompanyInf.Select(Function(S) S).FirstOrDefault
            ' km is SazmanCode left-padded with zeros to seven characters and cut to seven: "123"
            ' becomes "0000123", and "123456789" becomes "1234567".
            Dim item1 As SqlParameter = read.Parameters.AddWithValue("km", CType(ConfigNaghl.SazmanCode.ToString.PadLeft(7, "0").Substring(0, 7).ToString, String))
            con.Open()
            Dim dt As New DataTable
            Using sqa As New SqlDataAdapter(read)
                read.CommandType = CommandType.StoredProcedure
                sqa.Fill(dt)
            End Using
            con.Close()
            dvtItems = dt.DefaultView
            ' Each matching condition below overwrites RowFilter rather than adding to it, so only
            ' the last one set applies: a checked Ch_4 wins over Ch_3, Ch_2 and both text boxes.
            ' Quotes in the typed text are doubled so they stay inside the LIKE literal.
            If txtcodemelli.Text <> "" Then
                dvtItems.RowFilter = "keyWord4 like N'%" & txtcodemelli.Text.Replace("'", "''") & "%'"
            End If
            If txthooshmandnavgan.Text <> "" Then
                dvtItems.RowFilter = "Tel4 like N'%" & txthooshmandnavgan.Text.Replace("'", "''") & "%'"
            End If
            If Ch_2.IsChecked Then
                dvtItems.RowFilter = "amval <='0'"
            End If
            If Ch_3.IsChecked Then
                dvtItems.RowFilter = "amval >='1' and amval <= '1000000000000'"
            End If
            If Ch_4.IsChecked Then
                dvtItems.RowFilter = "amval >='0' and amval <= '1000000000000'"
            End If
            ' The filter names only keyWord4, Tel4 and amval, so renaming after it is set leaves
            ' it working. A source column that is missing makes Columns(...) Nothing and throws,
            ' which ShowFilterResults then reports. Both branches end with the same eleven column
            ' names.
            With dt
                .Columns("licenseNr").ColumnName = "licenseNr"
                .Columns("nationalCode").ColumnName = "driverInfo_nationalCode"
                .Columns("smartCard").ColumnName = "vehicleInfo_smartCard"
                .Columns("code").ColumnName = "orderInfo_goodsInfo_code"

                .Columns("goodsCost").ColumnName = "orderInfo_goodsCost"
                .Columns("cityCode").ColumnName = "orderInfo_senderAddress_cityCode"
                .Columns("cityCode2").ColumnName = "orderInfo_receiverAddress_cityCode"
                .Columns("sofi").ColumnName = "orderInfo_senderAddress_CityName"

                .Columns("sofi2").ColumnName = "orderInfo_receiverAddress_CityName"
                .Columns("nerkhBargCode").ColumnName = "status"
                .Columns("nobatdehi").ColumnName = "nobatdehi"

            End With

            datagrid.ItemsSource = dvtItems
            ' Items.Count counts only the rows left after the RowFilter, not all rows of dt.
            Counter.Content = datagrid.Items.Count.ToString
        Else
            ' Cleared first, so a failed or skipped load leaves these fields Nothing while the
            ' grid keeps its previous ItemsSource.
            dtItems = Nothing
            dvtItems = Nothing
            ' The empty Catch swallows any error in this branch, so unlike the first branch it
            ' never reaches the message box in ShowFilterResults.
            Try
                Dim ConfigNaghl = db.CompanyInf.Select(Function(S) S).FirstOrDefault
                ' Nothing is loaded when nobatdehi_elambar is empty.
                If Not IsNothing(ConfigNaghl.nobatdehi_elambar) And ConfigNaghl.nobatdehi_elambar <> "" Then
                    dtItems = filter(txtTarikhAz.Text, txtTarikhTa.Text)
                    dvtItems = dtItems.DefaultView
                    If txtcodemelli.Text <> "" Then
                        dvtItems.RowFilter = "keyWord4 like N'%" & txtcodemelli.Text.Replace("'", "''") & "%'"
                    End If
                    If txthooshmandnavgan.Text <> "" Then
                        dvtItems.RowFilter = "Tel4 like N'%" & txthooshmandnavgan.Text.Replace("'", "''") & "%'"
                    End If
                    ' The same one-condition rule as above applies, using the column حمل in place
                    ' of amval.
                    If Ch_2.IsChecked Then
                        dvtItems.RowFilter = "حمل <='0'"
                    End If
                    If Ch_3.IsChecked Then
                        dvtItems.RowFilter = "حمل >='1' and حمل <= '1000000000000'"
                    End If
                    If Ch_4.IsChecked Then
                        dvtItems.RowFilter = "حمل >='0' and حمل <= '1000000000000'"
                    End If
                    ' The Persian source names map onto the same targets as the first branch's
                    ' English names.
                    With dtItems
                        .Columns("جزئیات راننده/شناسه").ColumnName = "licenseNr"
                        .Columns("کد ملی").ColumnName = "driverInfo_nationalCode"
                        .Columns("شماره پلاک").ColumnName = "vehicleInfo_smartCard"
                        .Columns("کالا کد").ColumnName = "orderInfo_goodsInfo_code"

                        .Columns("جزئیات بار").ColumnName = "orderInfo_goodsCost"
                        .Columns("مبداء استان").ColumnName = "orderInfo_senderAddress_cityCode"
                        .Columns("مقصد استان").ColumnName = "orderInfo_receiverAddress_cityCode"
                        .Columns("مبداء شهر").ColumnName = "orderInfo_senderAddress_CityName"

                        .Columns("مقصد شهر").ColumnName = "orderInfo_receiverAddress_CityName"
                        .Columns("نرخ بار").ColumnName = "status"
                        .Columns("نوبت دهی").ColumnName = "nobatdehi"

                    End With
                    datagrid.ItemsSource = dvtItems
                    Counter.Content = datagrid.Items.Count.ToString
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The pool-thread part of the filter button. Pross reads the filter boxes and fills the grid,
    ''' so none of the search can run here; the work is left to ShowFilterResults.
    ''' </summary>
    Private Sub LoadFilterResults()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after LoadFilterResults: loads the grid, then hides the loading image
    ''' and gives back the cursor, also when the load fails, whose message is then shown.
    ''' </summary>
    Private Sub ShowFilterResults(t As Task)
        Try
            ' An exception from the first branch of Pross lands in this Catch, and the Finally
            ' runs either way.
            Pross()
        Catch ex As Exception
            MhclassLib.PersianMessageBox_Mhclass.Show(ex.Message, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Finally
            IMGlOADING.Visibility = Windows.Visibility.Hidden
            Mouse.OverrideCursor = Nothing
        End Try
    End Sub

    Private Sub SelectKala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            ' Every selection value is cleared to "" before closing, as in Image_MouseDown, so a
            ' cancelled window leaves nothing selected.
            licenseNr = ""
            driverInfo_nationalCode = ""
            vehicleInfo_smartCard = ""
            orderInfo_goodsInfo_code = ""
            orderInfo_goodsCost = ""
            orderInfo_senderAddress_cityCode = ""
            orderInfo_receiverAddress_cityCode = ""
            orderInfo_senderAddress_CityName = ""
            orderInfo_receiverAddress_CityName = ""
            status = ""
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left mouse button is not down; the empty Catch drops that.
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' Clicking the close image cancels just like Escape, clearing the same values.
        licenseNr = ""
        driverInfo_nationalCode = ""
        vehicleInfo_smartCard = ""
        orderInfo_goodsInfo_code = ""
        orderInfo_goodsCost = ""
        orderInfo_senderAddress_cityCode = ""
        orderInfo_receiverAddress_cityCode = ""
        orderInfo_senderAddress_CityName = ""
        orderInfo_receiverAddress_CityName = ""
        status = ""
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' Same drag as Rectangle_MouseDown, started from the label.
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            ' Same drag behaviour for the second rectangle.
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub
End Class
