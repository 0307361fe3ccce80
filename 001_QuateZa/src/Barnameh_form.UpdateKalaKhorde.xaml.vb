' Lets the user edit the selected row of the GridkalaKhorde grid in a Barnameh_kala_khorde dialog
' and writes the edited values back into that row. The click handler first clears the
' sendValuesKalaKhorde holder and refills it from the selected row's displayed cells, then opens
' the dialog modally. After the dialog closes, it continues only when
' Barnameh_kala_khorde.FillDataState is true. It then reads the edited strings from
' Barnameh_kala_khorde.sendValues and assigns them one column at a time to the DataRow behind the
' selection. The first assignment that throws stops the update with a warning for that field, and
' any other failure ends in one generic warning.
Imports System.Data.OleDb
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Windows.Threading
Imports System.Data.Objects
Imports System.Data.Entity
Imports TaskbarTools
Imports QuateZa.Componets
Imports nPKTB
Imports System.Net.Http
Imports System.Windows.Controls
Imports System.Windows
Imports PersianDateControls
Imports System.Data.SqlClient
Imports System.IO.Compression
Imports Newtonsoft
Imports Newtonsoft.Json
Imports QuateZa.Classes.LightClass
Imports QuateZa.Classes
Imports System.Data.Entity.Core.Objects


Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Imports System.Security.Cryptography

Imports TableAuto = QuateZa.Classes.TableAuto
Imports DAException = System.Data.Entity.Core.EntityException
Imports System.Data.Entity.Core
Imports System.Data.Entity.Core.EntityKey
Partial Public Class Barnameh_form
    Inherits Window

    ''' <summary>
    ''' Click handler for the update button; it needs a selected grid row, since every later step
    ''' reads GridkalaKhorde.SelectedItem and SelectedCells.
    ''' </summary>
    Private Sub btnUpdateKalaKhorde_Click(sender As Object, e As RoutedEventArgs)
        ' Every holder field is cleared before reading the grid, so a cell that cannot be read
        ' leaves an empty string rather than the value copied from a previously edited row.
        sendValuesKalaKhorde.CodeSazman = ""
        sendValuesKalaKhorde.NameKala = ""
        sendValuesKalaKhorde.CodeLojestic = ""
        sendValuesKalaKhorde.Vazn = ""
        sendValuesKalaKhorde.TedadBaste = ""
        sendValuesKalaKhorde.ArzeshKala = ""
        sendValuesKalaKhorde.NameSender = ""
        sendValuesKalaKhorde.FamilySender = ""
        sendValuesKalaKhorde.CodeMelliSender = ""
        sendValuesKalaKhorde.CityMabdaSender = ""
        sendValuesKalaKhorde.CodePostiSender = ""
        sendValuesKalaKhorde.AddressSender = ""
        sendValuesKalaKhorde.CodeSazmaniCityMabdaSender = ""

        ' The receiver-side fields are cleared the same way as the sender-side ones above.
        sendValuesKalaKhorde.NameGirande = ""
        sendValuesKalaKhorde.FamilyGirande = ""
        sendValuesKalaKhorde.CodeMelliGirande = ""
        sendValuesKalaKhorde.CityGirandeMaghsad = ""
        sendValuesKalaKhorde.CodePostiGirande = ""
        sendValuesKalaKhorde.AddressGirande = ""
        sendValuesKalaKhorde.CodeSazmaniCityMaghsadGirande = ""
        ' Anything thrown outside the per-cell and per-column handlers below, such as building or
        ' showing the dialog or a selection that is not a DataRowView, is caught by the final
        ' Catch.
        Try
            Dim ins As New Barnameh_kala_khorde
            ' The dialog's Tag comes from oPageRegister.TagName and is set before ShowDialog, so
            ' it is in place while the dialog runs.
            ins.Tag = oPageRegister.TagName(37800)
            ' The selected item is passed to each column's GetCellContent so the TextBlock
            ' rendered for this row is read; if nothing is selected it is Nothing and
            ' SelectedCells is empty, so every read below fails and is swallowed.
            Dim TblkalaKhorde As Object = GridkalaKhorde.SelectedItem
            Try
                ' Each read is in its own Try, so one bad cell leaves only its own field empty.
                ' The index picks a cell from SelectedCells, and that cell's column renders the
                ' row; if the content is not a TextBlock, TryCast yields Nothing, the .Text access
                ' throws, and the field stays empty.
                sendValuesKalaKhorde.CodeSazman = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(2).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                ' Index 1 is read before index 2 is used elsewhere; the indexes are not in field
                ' order, and index 0 is never read.
                sendValuesKalaKhorde.NameKala = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(1).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.CodeLojestic = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(3).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.Vazn = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(4).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                ' TedadBaste takes index 6 while ArzeshKala below takes index 5, so the field
                ' order here does not follow the column order; keep each pairing when columns are
                ' added or moved.
                sendValuesKalaKhorde.TedadBaste = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(6).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.ArzeshKala = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(5).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.NameSender = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(7).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.FamilySender = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(8).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                ' Sender fields are read from indexes 7 to 13, but not in order: name 7, family 8,
                ' city 9, city code 10, national code 11, postal code 12, address 13.
                sendValuesKalaKhorde.CodeMelliSender = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(11).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.CityMabdaSender = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(9).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.CodePostiSender = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(12).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.AddressSender = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(13).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.CodeSazmaniCityMabdaSender = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(10).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                ' Receiver fields use indexes 14 to 20 in a different order again: name 14, family
                ' 15, city 16, city code 17, postal code 18, national code 19, address 20.
                sendValuesKalaKhorde.NameGirande = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(14).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.FamilyGirande = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(15).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                ' CodeMelliGirande comes from index 19, after the postal code at 18; that is
                ' unlike the sender side, where the national code at 11 comes before the postal
                ' code at 12.
                sendValuesKalaKhorde.CodeMelliGirande = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(19).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.CityGirandeMaghsad = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(16).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.CodePostiGirande = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(18).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                sendValuesKalaKhorde.AddressGirande = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(20).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try
            Try
                ' CodeSazmaniCityMaghsadGirande is read last but sits at index 17, between the
                ' receiver's city and postal code.
                sendValuesKalaKhorde.CodeSazmaniCityMaghsadGirande = Convert.ToString(TryCast(GridkalaKhorde.SelectedCells(17).Column.GetCellContent(TblkalaKhorde), TextBlock).Text)
            Catch ex As Exception

            End Try

            ' ShowDialog blocks until the dialog closes. Its result is not checked; the shared
            ' FillDataState flag below decides whether the row is updated.
            Dim dr = ins.ShowDialog()
            ' FillDataState is read through the class name, not the ins instance, so it is shared
            ' state that the dialog sets. When it is false the dialog's values are ignored and the
            ' row is left unchanged.
            If Barnameh_kala_khorde.FillDataState Then



                ' Select Case True with a single Case True always enters its branch, so this block
                ' runs whenever FillDataState is true.
                Select Case True
                    Case True
                        ' The edited values are read from the shared
                        ' Barnameh_kala_khorde.sendValues, not from sendValuesKalaKhorde. The
                        ' target column for this value is named CodeSazmankhorde even though the
                        ' holder field is CodeSazman.
                        Dim NewCodeSazmankhorde As String = Barnameh_kala_khorde.sendValues.CodeSazman
                        Dim NewNameKala As String = Barnameh_kala_khorde.sendValues.NameKala
                        Dim NewCodeLojestic As String = Barnameh_kala_khorde.sendValues.CodeLojestic
                        Dim NewVazn As String = Barnameh_kala_khorde.sendValues.Vazn
                        Dim NewTedadBaste As String = Barnameh_kala_khorde.sendValues.TedadBaste
                        Dim NewArzeshKala As String = Barnameh_kala_khorde.sendValues.ArzeshKala
                        Dim NewNameSender As String = Barnameh_kala_khorde.sendValues.NameSender
                        Dim NewFamilySender As String = Barnameh_kala_khorde.sendValues.FamilySender
                        Dim NewCodeMelliSender As String = Barnameh_kala_khorde.sendValues.CodeMelliSender
                        Dim NewCityMabdaSender As String = Barnameh_kala_khorde.sendValues.CityMabdaSender
                        Dim NewCodePostiSender As String = Barnameh_kala_khorde.sendValues.CodePostiSender
                        Dim NewAddressSender As String = Barnameh_kala_khorde.sendValues.AddressSender
                        Dim NewCodeSazmaniCityMabdaSender As String = Barnameh_kala_khorde.sendValues.CodeSazmaniCityMabdaSender

                        Dim NewNameGirande As String = Barnameh_kala_khorde.sendValues.NameGirande
                        Dim NewFamilyGirande As String = Barnameh_kala_khorde.sendValues.FamilyGirande
                        Dim NewCodeMelliGirande As String = Barnameh_kala_khorde.sendValues.CodeMelliGirande
                        Dim NewCityGirandeMaghsad As String = Barnameh_kala_khorde.sendValues.CityGirandeMaghsad
                        Dim NewCodePostiGirande As String = Barnameh_kala_khorde.sendValues.CodePostiGirande
                        Dim NewAddressGirande As String = Barnameh_kala_khorde.sendValues.AddressGirande
                        Dim NewCodeSazmaniCityMaghsadGirande As String = Barnameh_kala_khorde.sendValues.CodeSazmaniCityMaghsadGirande

                        ' DirectCast throws if the selected item is not a DataRowView, for example
                        ' when nothing is selected; the outer Catch then shows the generic
                        ' warning.
                        Dim dv As DataRowView = DirectCast(GridkalaKhorde.SelectedItem, DataRowView)
                        Dim dvKalaKhorde As DataView


                        ' Each column is written in its own Try. A failed assignment, for example
                        ' a string the column's type cannot accept or a column missing from the
                        ' row's table, shows that field's warning and exits at once.
                        Try
                            dv.Row("CodeSazmankhorde") = NewCodeSazmankhorde
                        Catch ex As Exception
                            ' Because the handler exits here, the columns after this one are not
                            ' written. Columns written before a failure keep their new values,
                            ' since nothing rolls the row back.
                            PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodeSazmankhorde, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("NameKala") = NewNameKala
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixNameKala, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("CodeLojestic") = NewCodeLojestic
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodeLojestic, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            ' A non-numeric or empty string fails here only if the Vazn column's
                            ' type rejects it; a string column accepts it unchanged.
                            dv.Row("Vazn") = NewVazn
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixVazn, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("TedadBaste") = NewTedadBaste
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixTedadBaste, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            ' The handling is the same as for the other columns. The columns
                            ' before this one, CodeSazmankhorde to TedadBaste, are already written
                            ' if this one fails.
                            dv.Row("ArzeshKala") = NewArzeshKala
                        Catch ex As Exception
                            PersianMessageBox_Mhclass.Show(MessageUser.CantFixArzeshKala, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("NameSender") = NewNameSender
                        Catch ex As Exception
                            PersianMessageBox_Mhclass.Show(MessageUser.CantFixNameSender, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("FamilySender") = NewFamilySender
                        Catch ex As Exception
                            PersianMessageBox_Mhclass.Show(MessageUser.CantFixFamilySender, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("CodeMelliSender") = NewCodeMelliSender
                        Catch ex As Exception
                            PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodeMelliSender, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("CityMabdaSender") = NewCityMabdaSender
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixCityMabdaSender, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("CodePostiSender") = NewCodePostiSender
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodePostiSender, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("AddressSender") = NewAddressSender
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixAddressSender, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            ' This is the last sender-side column. Receiver columns follow in
                            ' holder order: name, family, national code, city, postal code,
                            ' address, then city code.
                            dv.Row("CodeSazmaniCityMabdaSender") = NewCodeSazmaniCityMabdaSender
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodeSazmaniCityMabdaSender, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("NameGirande") = NewNameGirande
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixNameGirande, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("FamilyGirande") = NewFamilyGirande
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixFamilyGirande, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("CodeMelliGirande") = NewCodeMelliGirande
                        Catch ex As Exception
                            PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodeMelliGirande, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("CityGirandeMaghsad") = NewCityGirandeMaghsad
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixCityGirandeMaghsad, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("CodePostiGirande") = NewCodePostiGirande
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodePostiGirande, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            dv.Row("AddressGirande") = NewAddressGirande
                        Catch ex As Exception
                            PersianMessageBox_Mhclass.Show(MessageUser.CantFixAddressGirande, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try

                        Try
                            ' This is the last column; reaching the next line means every one of
                            ' the twenty columns was assigned without an exception.
                            dv.Row("CodeSazmaniCityMaghsadGirande") = NewCodeSazmaniCityMaghsadGirande
                        Catch ex As Exception
                            Dim res = PersianMessageBox_Mhclass.Show(MessageUser.CantFixCodeSazmaniCityMaghsadGirande, MessageUser.Validate, MsgMhButton.OK, MsgMhIcon.Warning)
                            Exit Sub
                        End Try


                        ' The grid is rebound to dt_Sharayet's default view after all the writes,
                        ' so it shows that table's current contents, including any of the edits
                        ' that landed in it.
                        dvKalaKhorde = CType(dt_Sharayet.DefaultView, DataView)
                        GridkalaKhorde.ItemsSource = dvKalaKhorde
                End Select
            End If
        Catch ex As Exception
            ' This catch-all shows the TakhsisCompanyCreateError message with an empty title for
            ' any failure not handled above, including one from constructing or showing the
            ' dialog.
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show(MessageUser.TakhsisCompanyCreateError, "", MsgMhButton.OK, MsgMhIcon.Warning)
        End Try
    End Sub

End Class
