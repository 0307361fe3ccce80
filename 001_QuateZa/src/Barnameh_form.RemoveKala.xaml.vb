' Removes a selected goods row and refreshes the goods totals. btnRemoveKala_Click first deletes
' the dt_Safar rows whose ClientID matches the row's first selected cell, then deletes the grid
' row. It then calls txtKerayePaye_LostFocus, JamKala and GirandeNahai in that order. JamKala sums
' weight, value and insurance into the labels, may recompute insurance from the active TarifBime
' tariff, and ends by calling jam.
Imports System.Data.Entity
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading
Imports QuateZa.Helpers
Imports MhclassLib
Imports System.Data.Entity.SqlServer
Imports System.Data.Entity.Spatial
Imports System.Data.Entity.Core.Objects
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows.Media.Effects
Imports System.Windows


Imports System.Data

Imports System.Windows.Controls


Partial Public Class Barnameh_form
    Inherits Window

    Private Context As QuateZaEntities
    Private dtbBarnameh
    Private dtbSefaresh

    ''' <summary>
    ''' حذف کالا
    ''' </summary>
    Private Sub btnRemoveKala_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim row As DataRowView = CType(Gridkala.SelectedItem, DataRowView) ' the selected row of DataRowView
            Dim x As Object

            ' The displayed text of the first selected cell is the ClientID key, so the row must
            ' still exist here; it is deleted only afterwards.
            x = dt_Safar.Select("ClientID='" & Convert.ToString((TryCast(Gridkala.SelectedCells(0).Column.GetCellContent(row), System.Windows.Controls.TextBlock)).Text) & "'")

            For Each r As Object In x
                r.Delete()

            Next
            row.Delete()

            txtKerayePaye_LostFocus(sender, e)
            Call JamKala()
            Call GirandeNahai()


        Catch ex As Exception
            ' Any failure, such as no selected cell, skips every recalculation below.
            PersianMessageBox_Mhclass.Show("خطایی در حذف رخ داده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try


    End Sub

    ''' <summary>
    ''' جمع وزن و جمع ارزش و ارایه اطلاعات خدمات بیمه
    ''' </summary>
    Sub JamKala()
        Dim vaznjam As Long

        ' An empty view blanks the labels with a space and returns without calling jam.
        If dt_Barnameh.DefaultView.Count = 0 Then
            lblKolVazn.Content = " "
            lblKolArzesh.Content = " "
            lblKolBime.Content = " "
            lblKolRecord.Content = " "
            Exit Sub
        End If
        Dim vaznKala As Long
        Try
            'محاسبه جمع وزن محاسبه شده در برنامه
            For Each dr As DataRowView In dt_Barnameh.DefaultView
                Dim a
                Try
                    a = Long.Parse(dr("Vazn2"))
                Catch ex As Exception
                    a = GeneralFunctions.MyParseInt16(dr("Vazn2"))
                End Try

                ' A zero Vazn2 falls back to Vazn, so Vazn2 0 and Vazn 120 add 120.
                vaznKala = If(a = 0, GeneralFunctions.MyParseInt16(dr("Vazn")), a)
                vaznjam += vaznKala
            Next
            ' One row that fails both parses aborts the loop, so the weight label keeps its
            ' previous value.
            lblKolVazn.Content = vaznjam.ToString

        Catch ex As Exception

        End Try
        Try
            'محاسبه جمع ارزش کالای محاسبه شده در برنامه
            Dim jamArzesh As Long = dt_Barnameh.Compute("Sum(ArzeshKala)", "")
            lblKolArzesh.Content = jamArzesh.ToString
        Catch ex As Exception

        End Try
        Try
            'محاسبه جمع بیمه کالای محاسبه شده در برنامه
            Dim jamBime As Long = dt_Barnameh.Compute("Sum(Mablaghbime)", "")
            lblKolBime.Content = jamBime.ToString

            Dim tarifmohasebebime As TarifBime
            ' With no active tariff this is Nothing, and the property access below throws into the
            ' Catch, leaving txtMablaghBime unchanged.
            tarifmohasebebime = dbEntities.TarifBime.Where(Function(s) s.Vaziat = True).FirstOrDefault
            If tarifmohasebebime.Mohasebe_DarsadKeraye Then ' مبنای محاسبه بیمه در مقادیر بسته بندی شده
                Dim bimematn As Decimal = Decimal.Parse(tarifmohasebebime.DarsadKeraye, CultureInfo.InvariantCulture)
                ' A DarsadKeraye of "2.5" and a base fare of 40000 give 2.5 × 40000 / 100 = 1000.
                txtMablaghBime.Text = Convert.ToDouble(bimematn) * CDbl(txtKerayePaye.Text) / 100
                Try
                    ' Only the first view row receives the recomputed insurance, and lblKolBime
                    ' still shows the sum taken before this write.
                    dt_Barnameh.DefaultView(0)("Mablaghbime") = CLng(txtMablaghBime.Text)
                    Gridkala.ItemsSource = dt_Barnameh.DefaultView

                Catch ex As Exception

                End Try
            Else
                txtMablaghBime.Text = lblKolBime.Content
            End If

        Catch ex As Exception
        End Try

        Try
            txtJamArzeshKala.Text = lblKolArzesh.Content
        Catch ex As Exception

        End Try
        ' The count comes from the view, so it matches the rows the weight loop visited.
        lblKolRecord.Content = dt_Barnameh.DefaultView.Count.ToString


        Call jam()
    End Sub
End Class
