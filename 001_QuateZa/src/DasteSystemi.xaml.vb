' A window for picking a city and a province through selection dialogs and for printing waybill
' lists. The print button checks that the grid has rows, then picks a template from the window's
' Tag. PrintDastei_Digital1 reads the company row and the waybills from QuateZaEntities and copies
' them into a DataTable. It then sets the report variables and hands the report to PrintChap for
' display.
Imports MhclassLib
Imports System.Windows
Imports System.Windows.Input
Partial Public Class DasteSystemi
    Inherits System.Windows.Window

    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        ' When the grid holds no rows, a message box says so and nothing is printed.
        If datagrid.Items.Count = "0" Then
            PersianMessageBox_Mhclass.Show("رکوردی وجود ندارد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Else
            ' The window's Tag, set by the MainWindow button that opened it, chooses what is
            ' printed: the system archive, the technical manager's list or the technical deputy's
            ' list. Any other Tag prints nothing.
            If Tag = "DasteSystemi" Then
                ' The status "Hide" is passed on unchanged to the report's Status variable.
                systemi("Hide")
            End If

            If Tag = "88980" Then
                ' An empty id prints every finally registered waybill, and an empty status leaves
                ' Status blank.
                PrintDastei_Digital1("", "", "SystemList.xml")
            End If
            If Tag = "89094" Then
                PrintDastei_Digital1("", "", "ModatList.xml")
            End If
        End If
    End Sub
#Region "drag&close&maximum"
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws unless the left button is down; that exception is swallowed here and
            ' in the other drag handlers.
            DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception

        End Try
    End Sub
#End Region
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub

    Private Sub btnCitySelect_Click(sender As Object, e As RoutedEventArgs)
        Dim ss As New Cityha
        ss.Tag = "Select"
        Dim c As Boolean = txtCitySelect.Focus()
        Dim d = ss.ShowDialog()
        ' Cityha.closestate is read from the type after the dialog closes; False means a city was
        ' chosen, so its text and number are copied into the box.
        If Cityha.closestate = False Then
            txtCitySelect.Text = ss.TextValue
            txtCitySelect.Tag = ss.AdadValue
        End If
    End Sub

    Private Sub btnSelectOstan_Click(sender As Object, e As RoutedEventArgs)
        Dim formostan As New Ostanha
        formostan.Tag = "Select"
        Dim p As Boolean = txtOstanSelect.Focus()
        formostan.ShowDialog()
        ' As with the city dialog, the choice is read from Ostanha's shared StatusClose, NameM and
        ' IdM.
        If Ostanha.StatusClose = False Then
            txtOstanSelect.Text = Ostanha.NameM
            txtOstanSelect.Tag = Ostanha.IdM
        End If
    End Sub
    ''' <summary>
    ''' Prints the system archive list (SystemList.xml) with the given status.
    ''' </summary>
    Private Sub systemi(status As String)
        PrintDastei_Digital1("", status, "SystemList.xml")
    End Sub
    Private Shared Function Replace1(ByVal s As String) As String
        Dim arr() As String = {"۰", "۱", "۲", "۳", "۴", "۵", "۶", "۷", "۸", "۹"}
        For i As Integer = 0 To arr.Length - 1
            ' Each ASCII digit is swapped for its Persian form, so "12" becomes "۱۲".
            s = s.Replace(i.ToString(), arr(i))
        Next
        Return s
    End Function

    ''' <summary>
    ''' Prints digital waybills as one batch with the template Reports\template (".mrt" added when it
    ''' has no extension): the waybill with this id, or every finally registered one when id is empty.
    ''' Status goes to the report as it is given.
    ''' </summary>
    Public Shared Sub PrintDastei_Digital1(id As String, status As String, template As String)
        Try
            Dim db As New QuateZaEntities
            ' "SystemList.xml" already has an extension and is used as is, while "X" becomes
            ' "Reports/X.mrt".
            Dim report = PrintChap.LoadCompiled("Reports/" & template & If(IO.Path.HasExtension(template), "", ".mrt"))
            Dim company = db.CompanyInf.FirstOrDefault
            Dim rows = If(id = "", db.Barnameh.Where(Function(x) x.SabtNahai = True), db.Barnameh.Where(Function(x) x.ID = id)).ToList
            Dim dt As New DataTable("Barnameh")
            For Each c In {"ID", "ShomareBarnameh", "TarikhSodoor", "saat", "CodeRahgiriBarnameh", "NameDriver", "PelakVasile", "CitySend"}
                dt.Columns.Add(c)
            Next
            For Each b In rows
                ' The values follow the column order above; serial 12 and number 345 give "۱۲ -
                ' ۳۴۵", and `& ""` turns a missing date into an empty string.
                dt.Rows.Add(b.ID, Replace1(b.SerialBarnameh & " - " & b.ShomareBarnameh), Replace1(b.TarikhSodoor & ""), b.saat, b.CodeRahgiriBarnameh, b.NameDriver1 & " " & b.FamilyDriver1, b.PelakVasile, b.CitySend)
            Next
            report("NameSherkat") = company.Name
            ' The code is padded with zeros and cut to seven characters: 1234 gives "0001234" and
            ' 123456789 gives "1234567".
            report("CodeSherkat") = company.SazmanCode.ToString.PadLeft(7, "0"c).Substring(0, 7)
            report("ManagerTec") = company.ModirFanni
            report("Status") = status
            report.Dictionary.Synchronize()
            ' The table is registered under "Barnameh", the same name as the DataTable, after the
            ' variables are set and the dictionary is synchronized.
            report.RegData("Barnameh", dt)
            PrintChap.ShowReport(report)
        Catch ex As Exception
            ' Any exception, for example a missing template or no CompanyInf row, is shown as an
            ' error box instead of the report.
            PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub
End Class
