Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

''' <summary>
''' The driver list (Driver). New drivers and the organisation's update are entered in DriverAdd,
''' which returns here. A caller that wants a driver sets Tag; a double-click or Enter then puts
''' the row's ID in id_driver and closes. The driver the caller hands over is acted on first (handOver).
''' </summary>
Public Class Driver_form
    Dim db As New QuateZaEntities

    ''' <summary>
    ''' Shared: the picked driver's ID, or that of the driver last saved through DriverAdd; "" when
    ''' the window closed without either.
    ''' </summary>
    Public Shared id_driver As String = ""
    ''' <summary>
    ''' Read by DriverAdd: True when it was opened to update the selected driver from the
    ''' organisation (that driver's ID is then in id_driver), False for a new driver.
    ''' </summary>
    Public Shared UpdateServer As Boolean
    ''' <summary>
    ''' The picked driver's images (web camera, signature, fingerprint, organisation photo).
    ''' </summary>
    Public Shared bi_Cam1 As New BitmapImage
    Public Shared bi_emza1 As New BitmapImage
    Public Shared bi_AsarAngosht1 As New BitmapImage
    Public Shared bi_sazman1 As New BitmapImage

    Private Sub Driver_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        id_driver = ""
        If Tag IsNot Nothing AndAlso handOver() Then Exit Sub
        search()
        DataGrid.SelectedIndex = 0
        txt1.Focus()
    End Sub

    ''' <summary>
    ''' Acts on the driver the caller hands over by national code or ID (Barnameh_form.driver2 under
    ''' editDriver, AddDriver and AddEnzebati, driver1 under the other Tags): a code not stored opens
    ''' DriverAdd for it; a stored driver is updated under editDriver and Barnameh_form, and is
    ''' listed for the pick under the other Tags. True when the window has closed.
    ''' </summary>
    Private Function handOver() As Boolean
        Dim v As String = If({"editDriver", "AddDriver", "AddEnzebati"}.Contains(Tag.ToString), Barnameh_form.driver2, Barnameh_form.driver1)
        If v = "" Then Return False
        Dim id As Integer
        Integer.TryParse(v, id)
        Dim d = If(db.Driver.FirstOrDefault(Function(x) x.CodeMelli = v), db.Driver.Find(id))
        If d IsNot Nothing AndAlso Tag <> "editDriver" AndAlso Tag <> "Barnameh_form" Then
            txt1.Text = d.CodeMelli
            Return False
        End If
        UpdateServer = d IsNot Nothing
        If UpdateServer Then id_driver = d.ID.ToString
        showDriverAdd(If(UpdateServer, "", v))
        Close()
        Return True
    End Function

    Private Sub search()
        Dim s = txt1.Text
        DataGrid.ItemsSource = db.Driver.Where(Function(x) s = "" Or x.CodeMelli.Contains(s) Or x.Name.Contains(s) Or x.Family.Contains(s) Or x.ShomareHooshmand.Contains(s)) _
            .OrderByDescending(Function(x) x.ID) _
            .Select(Function(x) New With {x.ID, x.CodeMelli, x.Name, x.Family, x.ShomareHooshmand, x.ShomareMobile}).ToList
    End Sub

    Private Sub txt1_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txt1.TextChanged
        search()
    End Sub

    Private Shared Function toImage(bytes As Byte()) As BitmapImage
        Dim bi As New BitmapImage
        If bytes Is Nothing OrElse bytes.Length = 0 Then Return bi
        bi.BeginInit()
        bi.CacheOption = BitmapCacheOption.OnLoad
        bi.StreamSource = New MemoryStream(bytes)
        bi.EndInit()
        Return bi
    End Function

    Private Sub sendValue()
        If Tag Is Nothing OrElse DataGrid.SelectedItem Is Nothing Then Exit Sub
        Dim id As Integer = DataGrid.SelectedItem.ID
        Dim driver = db.Driver.Find(id)
        Try
            bi_Cam1 = toImage(driver.Img_WebCam)
            bi_emza1 = toImage(driver.Img_Emza)
            bi_AsarAngosht1 = toImage(driver.Img_AsarAngosht)
            bi_sazman1 = toImage(driver.Img_sazman)
        Catch ex As Exception
        End Try
        id_driver = id.ToString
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
    ''' Shows DriverAdd modally, in a window of its own when it is a control, with codeMelli in its
    ''' national code box, then lists the drivers again.
    ''' </summary>
    Private Sub showDriverAdd(Optional codeMelli As String = "")
        Dim view As Object = New DriverAdd()
        DirectCast(view, DriverAdd).txtCodeMelli.Text = codeMelli
        Dim win = TryCast(view, Window)
        If win Is Nothing Then win = New Window With {.Content = view, .Owner = Me, .SizeToContent = SizeToContent.WidthAndHeight, .WindowStartupLocation = WindowStartupLocation.CenterOwner}
        win.ShowDialog()
        db = New QuateZaEntities
        search()
    End Sub

    Private Sub btnDarj_Click(sender As Object, e As RoutedEventArgs)
        UpdateServer = False
        showDriverAdd()
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As RoutedEventArgs)
        If DataGrid.SelectedItem Is Nothing Then Exit Sub
        UpdateServer = True
        id_driver = DataGrid.SelectedItem.ID.ToString
        showDriverAdd()
    End Sub

    Private Sub Driver_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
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
