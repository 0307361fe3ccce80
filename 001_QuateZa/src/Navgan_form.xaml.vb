Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' The vehicle list (Navgan). New vehicles and the organisation's update are entered in
''' NavganAdd, which returns here. A caller that wants a vehicle sets Tag; a double-click or Enter
''' then puts the row's Id in id_navgan and closes. The vehicle the caller hands over is acted on
''' first (handOver).
''' </summary>
Public Class Navgan_form
    Dim db As New QuateZaEntities

    ''' <summary>
    ''' Shared: the picked vehicle's Id, or that of the vehicle last saved through NavganAdd; "" when
    ''' the window closed without either.
    ''' </summary>
    Public Shared id_navgan As String = ""
    ''' <summary>
    ''' Read by NavganAdd: True when it was opened to update the selected vehicle from the
    ''' organisation (that vehicle's Id is then in id_navgan), False for a new vehicle.
    ''' </summary>
    Public Shared UpdateServer As Boolean

    Private Sub Navgan_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        id_navgan = ""
        If Tag IsNot Nothing AndAlso handOver() Then Exit Sub
        search()
        DataGrid.SelectedIndex = 0
        txt1.Focus()
    End Sub

    ''' <summary>
    ''' Acts on the vehicle the caller hands over in Barnameh_form.navgan by card number or Id: a
    ''' card not stored opens NavganAdd for it; a stored vehicle is opened for update under
    ''' update_edit, and is listed for the pick under the other Tags. True when the window has closed.
    ''' </summary>
    Private Function handOver() As Boolean
        Dim v As String = Barnameh_form.navgan
        If v = "" Then Return False
        Dim id As Integer
        Integer.TryParse(v, id)
        Dim n = If(db.Navgan.FirstOrDefault(Function(x) x.CartHooshmand = v), db.Navgan.Find(id))
        If n IsNot Nothing AndAlso Tag <> "update_edit" Then
            txt1.Text = n.CartHooshmand
            Return False
        End If
        UpdateServer = n IsNot Nothing
        If UpdateServer Then id_navgan = n.Id.ToString
        showNavganAdd(If(UpdateServer, "", v))
        Close()
        Return True
    End Function

    Private Sub search()
        Dim s = txt1.Text
        DataGrid.ItemsSource = db.Navgan.Where(Function(x) s = "" Or x.CartHooshmand.Contains(s) Or x.VasileName.Contains(s) Or x.ShomarePelak.Contains(s)).OrderByDescending(Function(x) x.Id).ToList
    End Sub

    Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt1.TextChanged
        search()
    End Sub

    Private Sub sendValue()
        Dim row = TryCast(DataGrid.SelectedItem, Navgan)
        If Tag Is Nothing OrElse row Is Nothing Then Exit Sub
        id_navgan = row.Id.ToString
        Close()
    End Sub

    Private Sub DataGrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles DataGrid.MouseDoubleClick
        sendValue()
    End Sub

    Private Sub DataGrid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid.PreviewKeyDown
        If e.Key = Key.Enter Then
            e.Handled = True
            sendValue()
        End If
    End Sub

    ''' <summary>
    ''' Shows NavganAdd modally, in a window of its own when it is a control, with cartHooshmand in
    ''' its card number box, then lists the vehicles again.
    ''' </summary>
    Private Sub showNavganAdd(Optional cartHooshmand As String = "")
        Dim view As Object = New NavganAdd()
        DirectCast(view, NavganAdd).txtCartHooshmand.Text = cartHooshmand
        Dim win = TryCast(view, Window)
        If win Is Nothing Then win = New Window With {.Content = view, .Owner = Me, .SizeToContent = SizeToContent.WidthAndHeight, .WindowStartupLocation = WindowStartupLocation.CenterOwner}
        win.ShowDialog()
        db = New QuateZaEntities
        search()
    End Sub

    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)
        UpdateServer = False
        showNavganAdd()
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        Dim row = TryCast(DataGrid.SelectedItem, Navgan)
        If row Is Nothing Then Exit Sub
        UpdateServer = True
        id_navgan = row.Id.ToString
        showNavganAdd()
    End Sub

    Private Sub Navgan_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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

    Private Sub btnEmpty1_Click(sender As Object, e As RoutedEventArgs)
        txt1.Text = ""
    End Sub
End Class
