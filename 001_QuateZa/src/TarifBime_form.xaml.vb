Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' Insurance tariffs (TarifBime, insurer from InsuranceCompany) and, below, the goods-value
''' brackets (SubTarifBime) of the selected tariff. The bills use the tariff marked Vaziat. A
''' caller that wants a bracket sets Tag; both grids are then read-only and a double-click or
''' Enter on a bracket returns its ID in IdArzeshKala.
''' </summary>
Public Class TarifBime_form
    Dim db As New QuateZaEntities

    ''' <summary>
    ''' Shared: the SubTarifBime ID of the last pick, "" when the window closed without one.
    ''' </summary>
    Public Shared IdArzeshKala As String = ""

    Private Sub TarifBime_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        IdArzeshKala = ""
        colBime.ItemsSource = db.InsuranceCompany.ToList
        db.TarifBime.Load()
        db.SubTarifBime.Load()
        gridSub.ItemsSource = db.SubTarifBime.Local
        gridTarif.ItemsSource = db.TarifBime.Local
        gridTarif.IsReadOnly = Tag IsNot Nothing
        gridSub.IsReadOnly = Tag IsNot Nothing
        btnSave.IsEnabled = Tag Is Nothing
        gridTarif.SelectedItem = db.TarifBime.Local.FirstOrDefault(Function(x) x.Vaziat.GetValueOrDefault)
        If gridTarif.SelectedItem Is Nothing Then gridTarif.SelectedIndex = 0
    End Sub

    Private Sub gridTarif_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles gridTarif.SelectionChanged
        ' The insurer combo box in the grid raises this event too.
        If e IsNot Nothing AndAlso e.OriginalSource IsNot gridTarif Then Exit Sub
        Dim tarif = TryCast(gridTarif.SelectedItem, TarifBime)
        Dim parentId = If(tarif Is Nothing, -1, tarif.Id)
        gridSub.CommitEdit(DataGridEditingUnit.Row, True)
        CollectionViewSource.GetDefaultView(gridSub.ItemsSource).Filter = Function(o) CType(o, SubTarifBime).ID_Parent.Equals(parentId)
        ' Brackets hang on a saved tariff, so a new tariff takes brackets only after Save.
        gridSub.CanUserAddRows = Tag Is Nothing AndAlso parentId > 0
    End Sub

    Private Sub gridSub_InitializingNewItem(sender As Object, e As InitializingNewItemEventArgs) Handles gridSub.InitializingNewItem
        CType(e.NewItem, SubTarifBime).ID_Parent = CType(gridTarif.SelectedItem, TarifBime).Id
    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs)
        Try
            gridTarif.CommitEdit(DataGridEditingUnit.Row, True)
            gridSub.CommitEdit(DataGridEditingUnit.Row, True)
            For Each tarif In db.TarifBime.Local
                Dim company = CType(colBime.ItemsSource, List(Of InsuranceCompany)).FirstOrDefault(Function(c) c.Id = tarif.Id_bime)
                If company IsNot Nothing Then tarif.NameBime = company.Fname
            Next
            db.SaveChanges()
            gridTarif_SelectionChanged(sender, Nothing)
            PersianMessageBox_Mhclass.Show("ثبت شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطا در ثبت" & vbCrLf & ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

    Private Sub sendValue()
        Dim bracket = TryCast(gridSub.SelectedItem, SubTarifBime)
        If Tag Is Nothing OrElse bracket Is Nothing Then Exit Sub
        IdArzeshKala = bracket.ID.ToString
        Close()
    End Sub

    Private Sub gridSub_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles gridSub.MouseDoubleClick
        sendValue()
    End Sub

    Private Sub gridSub_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles gridSub.PreviewKeyDown
        If e.Key = Key.Enter AndAlso Tag IsNot Nothing Then
            e.Handled = True
            sendValue()
        End If
    End Sub

    Private Sub TarifBime_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Close()
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub
End Class
