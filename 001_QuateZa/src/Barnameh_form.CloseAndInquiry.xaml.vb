' Handles the closing stage of the Barnameh_form window: printing the record's documents in a
' configured order, closing the form while clearing the record's open flag, and opening online
' inquiry dialogs for postal and national codes. SendToReturn reads the first Pishfarz, ConfigApp
' and CompanyInf rows through the shared dbEntities context and calls PrintChap methods keyed by
' the id held in idbarnameh. The inquiry handlers copy form or grid values into a new
' EstelamCodeOnline dialog, set its Tag to choose the inquiry mode, and show it modally. Most
' failures are caught and ignored so the UI carries on.
Imports MD.PersianDateTime
Imports System.Data.Entity
Imports Stimulsoft.Report
Imports Stimulsoft.Base
Imports NobatClient
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Imports System.Text.RegularExpressions


Partial Public Class Barnameh_form
    Inherits Window


    Protected Sub SendToReturn(st As SazmanService.InquiryResponse)


        Dim current = New With {.Id = idbarnameh}
        Dim defaults = dbEntities.Pishfarz.Select(Function(c) c).FirstOrDefault





        ' Each tuple pairs a configured print position with a document key. If defaults is Nothing
        ' or a position can't be read, the Catch assigns positions 0 to 3, so the loop still sees
        ' all four keys.
        Dim sort(3) As Tuple(Of Integer, String)
        Try
            sort(0) = New Tuple(Of Integer, String)(defaults.Ch_PrintBarnameh_sort, "barnameh")
        Catch ex As Exception
            sort(0) = New Tuple(Of Integer, String)(0, "barnameh")
        End Try

        Try
            sort(1) = New Tuple(Of Integer, String)(defaults.Ch_PrintSoorathesab_sort, "soorathesab")
        Catch ex As Exception
            sort(1) = New Tuple(Of Integer, String)(1, "soorathesab")
        End Try
        Try
            sort(2) = New Tuple(Of Integer, String)(defaults.Ch_PrintHavaleKarkhane_sort, "havaleKarkhne")
        Catch ex As Exception
            sort(2) = New Tuple(Of Integer, String)(2, "havaleKarkhne")
        End Try
        Try
            sort(3) = New Tuple(Of Integer, String)(defaults.Ch_PrintHavaleBargiri_sort, "havaleBargiri")
        Catch ex As Exception
            sort(3) = New Tuple(Of Integer, String)(3, "havaleBargiri")
        End Try

        ' Tuples compare by Item1 and then by Item2. For example, barnameh=2, soorathesab=0,
        ' havaleKarkhne=1 and havaleBargiri=0 give havaleBargiri, soorathesab, havaleKarkhne,
        ' barnameh, with the tie at 0 broken alphabetically by key.
        Array.Sort(sort)

        Dim configapp = dbEntities.ConfigApp.FirstOrDefault
        Dim companyInf = dbEntities.CompanyInf.Select(Function(c) c).FirstOrDefault






        ' When no Pishfarz row exists, nothing is printed, even though the fallback order has
        ' already been built.
        If defaults Is Nothing Then Exit Sub
        For i = 0 To 3

            Select Case sort(i).Item2

                Case "barnameh"
                    If defaults.Ch_PrintBarnameh = True Then
                        ' With digital signing and printoldbarnameh, the official form and both
                        ' system copies ("" and "o") are printed. With digital signing alone, only
                        ' the "o" copy and the two digital forms are printed. Every other case
                        ' prints the same set as the first branch.
                        If configapp.DigitalSignType = True AndAlso configapp.printoldbarnameh = True Then
                            PrintChap.BARNAMEHRASMIPRINT(current.Id)

                            PrintChap.barnamehSystemi(current.Id, "", companyInf.chapkind, False, False)
                            PrintChap.barnamehSystemi(current.Id, "o", companyInf.chapkind, False, False)

                        ElseIf configapp.DigitalSignType = True AndAlso configapp.printoldbarnameh = False Then
                            PrintChap.barnamehSystemi(current.Id, "o", companyInf.chapkind, False, False)


                            PrintChap.Digital1(current.Id, "")
                            PrintChap.Digital2(current.Id, "")


                        Else

                            PrintChap.BARNAMEHRASMIPRINT(current.Id)

                            PrintChap.barnamehSystemi(current.Id, "", companyInf.chapkind, False, False)
                            PrintChap.barnamehSystemi(current.Id, "o", companyInf.chapkind, False, False)

                        End If
                    End If

                Case "soorathesab"
                    If defaults.Ch_PrintSoorathesab = True Then
                        PrintChap.soorathesabDriver(current.Id)
                    End If


                Case "havaleKarkhne"
                    If defaults.Ch_PrintHavaleKarkhane = True Then


                        ' Printing happens once per matching line item. Each Barnameh_Kala row is
                        ' matched to its Sefaresh by order number, and its TypeSefaresh picks the
                        ' Foolad or Zob print, so two act_Foulad items call FooladPrint twice. A
                        ' missing order or a failed print is swallowed and the next item
                        ' continues.
                        For Each item In dbEntities.Barnameh_Kala.Where(Function(gfg) gfg.ParentID = current.Id)
                            Try
                                Dim order As Sefaresh = dbEntities.Sefaresh.Where(Function(j) j.ShomareSefaresh = item.RadifSefareshKarkhane).FirstOrDefault


                                If order.TypeSefaresh = "act_Foulad" Then
                                    PrintChap.FooladPrint(current.Id)
                                End If

                                If order.TypeSefaresh = "act_jebe" Then
                                    PrintChap.ZobPrint(current.Id)
                                End If
                            Catch ex As Exception

                            End Try
                        Next

                    End If

                Case "havaleBargiri"
                    If defaults.Ch_PrintHavaleBargiri = True Then
                        PrintChap.havaleBargiri(current.Id)
                    End If

            End Select

        Next

        ' This form prints once, after the ordered documents, and only under digital signing
        ' without the old form, which is the same mode as the second barnameh branch.
        If defaults.Ch_PrintFormModirFani = True AndAlso defaults.Ch_MohrModirFani = True AndAlso (configapp.DigitalSignType = True AndAlso configapp.printoldbarnameh = False) Then
            PrintChap.modirfani(current.Id)
        End If

    End Sub

    Private Sub btnNoNumber_Click(sender As Object, e As RoutedEventArgs)
        Me.txtShomareBarnameh.Text = ""
    End Sub
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        ' Aborts the pending Sazman request and hides the busy overlay so the form can be used
        ' again.
        Sazman.Abort()
        busyIndicator.IsBusy = False

    End Sub
    Private Sub txtDarsadKomisiomKham_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles txtDarsadKomisiomKham.PreviewTextInput
        Dim c = CType(sender, TextBox)
        ' Input is marked handled, and so rejected, when it contains any character other than a
        ' digit or a dot. Typing "7" or "." goes through, while "a" or "," is blocked; repeated
        ' dots are not checked.
        e.Handled = Regex.IsMatch(e.Text, "[^0-9.]")
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)


        Try
            With Me

                ' The form's Tag carries the record ID, and opend is cleared and saved for that
                ' row. Any failure here, such as a bad Tag, a missing row or a save error, is
                ' ignored and the window still closes.
                Dim id As Integer = Convert.ToInt32(.Tag.ToString())
                Dim m = dbEntities.Barnameh.Where(Function(c) c.ID = id).Select(Function(c) c).FirstOrDefault
                m.opend = False

                Dim saver = dbEntities.SaveChanges()

            End With

        Catch ex As Exception

            Exit Try
        End Try


        c09cd438cc64e1d420fca2c16203ed3c9 = False
        Close()

    End Sub
    Private Sub btnEstelamPosti_Click(sender As Object, e As RoutedEventArgs)
        If txtCodePostiSend.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("خالی است", "", MsgMhButton.OK, MsgMhIcon.Exclamation)
            Exit Sub
        End If
        Dim estelamCode As New EstelamCodeOnline
        estelamCode.txt.Text = txtCodePostiSend.Text

        Try

            ' The city is shown as Tag-Text with its Tag copied over. A failure here is ignored,
            ' so the dialog still opens with just the code.
            estelamCode.txtcity.Text = txtCitySend.Tag + "-" + txtCitySend.Text
            estelamCode.txtcity.Tag = txtCitySend.Tag
        Catch ex As Exception

        End Try
        ' Both postal-code handlers set Tag to "ok", while the national-code handler uses
        ' "shabaha" or "company".
        estelamCode.Tag = "ok"
        Dim m = estelamCode.ShowDialog

    End Sub
    Private Sub btnEstelamMelli_Click(sender As Object, e As RoutedEventArgs)
        If txtCodeMelliSend.Text = "" Then
            MhclassLib.PersianMessageBox_Mhclass.Show("خالی است", "", MsgMhButton.OK, MsgMhIcon.Exclamation)
            Exit Sub
        End If
        Dim estelamCode As New EstelamCodeOnline
        estelamCode.txt.Text = txtCodeMelliSend.Text
        ' The code's length picks the inquiry mode: 10 characters set "shabaha" and 11 set
        ' "company". Any other length, such as 12, shows the error and opens no dialog.
        Select Case Len(txtCodeMelliSend.Text)
            Case Is = 10
                estelamCode.Tag = "shabaha"
                Dim m = estelamCode.ShowDialog
            Case Is = 11
                estelamCode.Tag = "company"
                Dim m = estelamCode.ShowDialog
            Case Else
                MhclassLib.PersianMessageBox_Mhclass.Show("کد ملی اشتباه است", "", MsgMhButton.OK, MsgMhIcon.Exclamation)
                Exit Sub
        End Select
    End Sub
    Private Sub btnEstelamPosti1_Click(sender As Object, e As RoutedEventArgs)
        ' A postal code held in Barnameh_GirandeAdd.sendValues takes precedence. Nothing compares
        ' equal to "" in VB, so it also falls back to cell index 7 of the selected GridGirande
        ' row.
        Dim codePosti = Barnameh_GirandeAdd.sendValues.CodePosti
        ' The outer Try swallows any failure, such as having no selected row, so the click simply
        ' does nothing.
        Try

            Dim value As String

            If codePosti <> "" Then
                Select Case 1
                    Case 1
                        value = codePosti.ToString
                End Select

            Else
                With Me

                    Dim code = .GridGirande.SelectedItem
                    value = Convert.ToString(TryCast(.GridGirande.SelectedCells(7).Column.GetCellContent(code), TextBlock).Text)
                End With

            End If

            If (value = "") Then
                MhclassLib.PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Exclamation)
                Exit Sub
            End If

            Dim estelamCode As New EstelamCodeOnline
            estelamCode.txt.Text = value

            Try
                Dim code = GridGirande.SelectedItem
                ' The city name comes from cell 4 and its ID from cell 3. They are shown as
                ' name-ID with the name as Tag, the reverse of the Tag-Text layout in
                ' btnEstelamPosti_Click.
                Dim city = Convert.ToString(TryCast(GridGirande.SelectedCells(4).Column.GetCellContent(code), TextBlock).Text)
                Dim cityid = Convert.ToString(TryCast(GridGirande.SelectedCells(3).Column.GetCellContent(code), TextBlock).Text)
                estelamCode.txtcity.Text = city + "-" + cityid
                estelamCode.txtcity.Tag = city

            Catch ex As Exception

            End Try




            estelamCode.Tag = "ok"
            Dim m = estelamCode.ShowDialog
        Catch
        End Try
    End Sub



End Class
