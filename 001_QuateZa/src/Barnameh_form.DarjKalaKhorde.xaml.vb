' Lets the user add one small-parcel consignment to the form's dt_Sharayet table through a modal
' Barnameh_kala_khorde dialog. Once the dialog closes, the handler reads the dialog's shared
' members FillDataState, StatusAdd and sendValues and copies the goods, sender and receiver fields
' into a new row. The row's id is one more than the id of the table's last row. Each column is set
' in its own Try, and the first failure shows an error and drops the row. Only when every column
' is set is the row added and the grid rebound to the table's default view.
Imports System.Data.SqlClient
Imports System.Security
Imports System.Data.Entity
Imports MhclassLib
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>
    ''' Another name of the small-parcel table; the handler below uses dt_Sharayet, the one that
    ''' is created.
    ''' </summary>
    Private dtKalaKhorde As Object

    ''' <summary>
    ''' Runs the consignment dialog and, if it reports filled data with an add request, appends one
    ''' numbered row to dt_Sharayet and rebinds the grid to it.
    ''' </summary>
    Private Sub btnDarjKalaKhordr_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        ' ShowDialog blocks until the dialog closes, so the shared values read below are final by
        ' then; they are read from the class, not from frmsend, and keep whatever the dialog last
        ' stored.
        Dim frmsend As New Barnameh_kala_khorde()
        Dim showResult As Boolean? = frmsend.ShowDialog()
        ' FillDataState is the outer gate: when it is False the handler does nothing, leaving the
        ' table and grid as they were.
        If Barnameh_kala_khorde.FillDataState Then
            ' The goods, sender and receiver values are copied into local strings first, so the
            ' assignments below read one snapshot of sendValues.
            Dim CodeSazman As String = Barnameh_kala_khorde.sendValues.CodeSazman
            Dim NameKala As String = Barnameh_kala_khorde.sendValues.NameKala
            Dim CodeLojestic As String = Barnameh_kala_khorde.sendValues.CodeLojestic
            Dim Vazn As String = Barnameh_kala_khorde.sendValues.Vazn
            Dim TedadBaste As String = Barnameh_kala_khorde.sendValues.TedadBaste
            Dim ArzeshKala As String = Barnameh_kala_khorde.sendValues.ArzeshKala

            ' Sender fields: name, family name, national code, origin city, postal code, address
            ' and the origin city's organisational code.
            Dim NameSender As String = Barnameh_kala_khorde.sendValues.NameSender
            Dim FamilySender As String = Barnameh_kala_khorde.sendValues.FamilySender
            Dim CodeMelliSender As String = Barnameh_kala_khorde.sendValues.CodeMelliSender
            Dim CityMabdaSender As String = Barnameh_kala_khorde.sendValues.CityMabdaSender
            Dim CodePostiSender As String = Barnameh_kala_khorde.sendValues.CodePostiSender
            Dim AddressSender As String = Barnameh_kala_khorde.sendValues.AddressSender
            Dim CodeSazmaniCityMabdaSender As String = Barnameh_kala_khorde.sendValues.CodeSazmaniCityMabdaSender

            ' Receiver fields follow the same seven-part pattern for the destination side.
            Dim NameGirande As String = Barnameh_kala_khorde.sendValues.NameGirande
            Dim FamilyGirande As String = Barnameh_kala_khorde.sendValues.FamilyGirande
            Dim CodeMelliGirande As String = Barnameh_kala_khorde.sendValues.CodeMelliGirande
            Dim CityGirandeMaghsad As String = Barnameh_kala_khorde.sendValues.CityGirandeMaghsad
            Dim CodePostiGirande As String = Barnameh_kala_khorde.sendValues.CodePostiGirande
            Dim AddressGirande As String = Barnameh_kala_khorde.sendValues.AddressGirande
            Dim CodeSazmaniCityMaghsadGirande As String = Barnameh_kala_khorde.sendValues.CodeSazmaniCityMaghsadGirande

            ' StatusAdd is a second gate: data can be filled while no add is requested, and then
            ' no row is built.
            If Barnameh_kala_khorde.StatusAdd Then
                ' NewRow gives a detached row with the table's schema; nothing reaches dt_Sharayet
                ' until Rows.Add below, so leaving early simply discards it.
                Dim newRow As Object = dt_Sharayet.NewRow
                Dim newId As Integer
                Dim DT As DataView
                ' An empty table starts numbering at 1; the count is converted with CUInt before
                ' comparing to zero.
                If CUInt(dt_Sharayet.Rows.Count) = 0 Then
                    newRow("id") = 1
                    newId = 0
                Else
                    ' The next id is the id of the last row in the Rows collection plus one, not
                    ' the largest id. For example, rows with ids 1, 5, 3 give 4, and a last id of
                    ' 7 gives 8. CUInt throws an OverflowException if the sum is negative.
                    newId = CUInt((dt_Sharayet.Rows(dt_Sharayet.Rows.Count - 1).Item("id") + 1))
                    newRow("id") = newId
                End If

                ' Every column assignment sits in its own Try, so the message shown names the
                ' field that failed. Exit Sub then abandons the whole row, leaving no half-filled
                ' row behind.
                Try
                    ' Setting a DataRow column throws if the table has no such column or the
                    ' string cannot be converted to the column's type.
                    newRow("CodeSazmankhorde") = CodeSazman
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("مشکلی در افزودن کالا رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("NameKala") = NameKala
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن نوع کالا در سامانه رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("CodeLojestic") = CodeLojestic
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن کد کالا رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' Weight arrives as a string; if the Vazn column is numeric, text such as
                    ' "abc" fails the conversion here and the row is dropped.
                    newRow("Vazn") = Vazn
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن وزن کالا رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("TedadBaste") = TedadBaste
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("مشکلی در افزودن تعداد بسته کالا رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' The goods value is also a string, converted to the column's type on
                    ' assignment like the other fields.
                    newRow("ArzeshKala") = ArzeshKala
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن بهای کالا رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("NameSender") = NameSender
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن نام پست کننده در سامانه رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("FamilySender") = FamilySender
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن در سامانه رخ داده استنام خانوادگی پستگذار", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' The national code is stored as given; no format or length check happens in
                    ' this handler.
                    newRow("CodeMelliSender") = CodeMelliSender
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن کدملی پستگذار در سامانه رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("CityMabdaSender") = CityMabdaSender
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن شهر مبدا رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("CodePostiSender") = CodePostiSender
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن کدپستی مبدا رخ داده استeeesssssssss", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("AddressSender") = AddressSender
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("مشکلی در افزودن آدرس مبدا رخ داده است0", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' The origin city's organisational code is copied as a separate column beside
                    ' the city name itself.
                    newRow("CodeSazmaniCityMabdaSender") = CodeSazmaniCityMabdaSender
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("مشکلی در افزودن کد سازمانی شهرمبدا رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("NameGirande") = NameGirande
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("مشکلی در افزودن نام خریدار رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("FamilyGirande") = FamilyGirande
                Catch ex As Exception
                    PersianMessageBox_Mhclass.Show("مشکلی در افزودن نام خانوادکی گیرنده رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("CodeMelliGirande") = CodeMelliGirande
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن کدملی خریدار رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' The destination city goes into CityGirandeMaghsad, and its failure shows its
                    ' own error message before the row is discarded.
                    newRow("CityGirandeMaghsad") = CityGirandeMaghsad
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن کدپستی مقصد رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("CodePostiGirande") = CodePostiGirande
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن کدپستی گیرنده در سامانه رخ داده استd", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    newRow("AddressGirande") = AddressGirande
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن آدرس مقصد رخ داده استr", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' This is the last column set; reaching the line after this block means every
                    ' field was accepted.
                    newRow("CodeSazmaniCityMaghsadGirande") = CodeSazmaniCityMaghsadGirande
                Catch ex As Exception
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("مشکلی در افزودن کد سازمانی شهر مقصد رخ داده است", "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Exit Sub
                End Try

                ' Rows.Add attaches the row to dt_Sharayet. It is outside every Try, so an
                ' exception here is not handled by this method.
                dt_Sharayet.Rows.Add(newRow)
                ' The grid is bound to the table's DefaultView, so the newly added row appears in
                ' GridkalaKhorde.
                DT = dt_Sharayet.DefaultView
                ' ItemsSource is reassigned on each add; the view refers to dt_Sharayet itself, so
                ' earlier rows remain visible alongside the new one.
                GridkalaKhorde.ItemsSource = DT

            End If
        End If
    End Sub


End Class
