Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' City picker over Cities, with an optional sub-city from SubCities. A caller that wants a pick
''' sets Tag before ShowDialog; without a Tag (the main menu) the window only lists the cities.
''' </summary>
Public Class Cityha
    ''' <summary>
    ''' One context serves the window for its whole life, and both the load and every keystroke in
    ''' the search box query the database through it.
    ''' </summary>
    Dim db As New QuateZaEntities

    ''' <summary>
    ''' Shared: False only when the last opening ended with a pick, True for any other close.
    ''' </summary>
    Public Shared closestate As Boolean = True

    ''' <summary>
    ''' Only sendValue sets the picked city's name and code; the caller reads them after ShowDialog
    ''' when closestate is False.
    ''' </summary>
    Public Property TextValue As String
    Public Property AdadValue As String
    ''' <summary>
    ''' Left untouched when no sub-city is chosen, so a pick without a sub-city leaves this pair
    ''' unset.
    ''' </summary>
    Public Property TextValue_SubCity As String
    Public Property AdadValue_SubCity As String

    Private Sub Cityha_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' Reset on every load, so a close by Escape, the close button or the title bar reports
        ' True; only sendValue sets it False.
        closestate = True
        DataGrid.ItemsSource = db.Cities.OrderBy(Function(x) x.Name).ToList
        cmbSubCity.ItemsSource = db.SubCities.OrderBy(Function(x) x.Name).ToList
        ' Selecting the first row lets Enter in the search box pick it without moving to the grid.
        ' With no rows, nothing is selected and sendValue exits.
        DataGrid.SelectedIndex = 0
        txtKarbar1.Focus()
    End Sub

    Private Sub txtKarbar1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtKarbar1.TextChanged
        ' The filter runs in the database on each keystroke. A city matches when its name or its
        ' code contains the typed text, so typing "12" also finds a city whose code is "0123".
        DataGrid.ItemsSource = db.Cities.Where(Function(x) x.Name.Contains(txtKarbar1.Text) Or x.Code.Contains(txtKarbar1.Text)).OrderBy(Function(x) x.Name).ToList
        DataGrid.SelectedIndex = 0
    End Sub

    Private Sub sendValue()
        Dim city = TryCast(DataGrid.SelectedItem, Cities)
        ' Without a Tag, the window is a plain list and a pick does nothing; the null check also
        ' covers an empty grid.
        If Tag Is Nothing OrElse city Is Nothing Then Exit Sub
        TextValue = city.Name
        AdadValue = city.Code
        Dim subCity = TryCast(cmbSubCity.SelectedItem, SubCities)
        If subCity IsNot Nothing Then
            TextValue_SubCity = subCity.Name
            AdadValue_SubCity = subCity.Code
        End If
        ' This is set before Close, so by the time ShowDialog returns the caller sees the pick.
        closestate = False
        Close()
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        sendValue()
    End Sub

    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Marked handled so the grid does not move its selection down a row before the pick is
            ' read.
            e.Handled = True
            sendValue()
        End If
    End Sub

    Private Sub txtKarbar1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txtKarbar1.PreviewKeyDown
        ' Enter here is not marked handled; when sendValue picks, it closes the window.
        If e.Key = Key.Enter Then sendValue()
    End Sub

    Private Sub Cityha_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Close()
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        ' DragMove throws when the left button is not pressed; the empty catch ignores that.
        Try
            DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txtKarbar1.Text = ""
    End Sub
End Class
