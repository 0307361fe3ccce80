' Looks up a driver by national ID through Sazman.DriverInf and shows the returned record in a WPF
' window. The search handler copies each non-empty field into its control, maps the numeric driver
' type to a label and colors the window by status. It then calls ReceiveImgSazman, which builds an
' image URL from a decrypted config template and the smart-card number now on screen. When the
' window's Tag is "False", loading runs the search at once and hides the search button. Printing
' hands the displayed values and picture to PrintChap.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports MD.PersianDateTime
Imports Newtonsoft.Json
Public Class EstelamDriver
    Public Shared txtcodehooshmand1 As String
    Public Shared txtcodemelli1 As String
    Public Shared txtname1 As String
    Public Shared txtfamily1 As String
    Public Shared txtfathername1 As String
    Public Shared txttypedriver1 As String
    Public Shared txttavalod1 As String
    Public Shared txtshomaregavahiname1 As String
    Public Shared txttypegavahiname1 As String
    Public Shared txtshahrsodoorgavahinameh1 As String
    Public Shared txtshomarebime1 As String
    Public Shared txtshomaremobile1 As String
    Public Shared txttarikhetebarkarthooshmand1 As String
    Public Shared txttarikhetebarkartsalamat1 As String
    Public Shared txtvaziat1 As String
    Public Shared imgsazman1 As BitmapImage
    Public Shared txtshsh1 As String
    Public Shared txtcitysodoorgavahiname1 As String
    Public Shared txtcodeshobebime1 As String
    Public Shared txtlblbime1 As String
    ''' <summary>
    ''' Shared fields belong to the class, so every open instance of this window reads and writes
    ''' the same values.
    ''' </summary>
    Public Shared dt As DataTable
    ''' <summary>
    ''' Holds the most recent lookup result: the driver record and an error text that is non-empty
    ''' when the lookup failed.
    ''' </summary>
    Dim drstr As Tuple(Of Sazman.Str_Driver, String)
    ''' <summary>
    ''' Entity context, used here only to read the first ConfigApp row for the image service
    ''' template.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Escape closes the window; kala_PreviewKeyDown below handles the same key the same way.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Runs the whole lookup for the entered national ID. Any exception ends in the Catch below,
    ''' which hides the busy overlay and shows the error; the fields keep what they already showed.
    ''' </summary>
    Private Async Sub btnSearchDriver_Click(sender As Object, e As RoutedEventArgs)
        ' Only a literally empty box is rejected here; whitespace-only input passes and is trimmed
        ' to an empty ID on the call below.
        If txtcodemelli.Text = "" Then

            MhclassLib.PersianMessageBox_Mhclass.Show("کد ملی را وارد کنید", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)

            Exit Sub
        End If

        busyIndicator.IsBusy = True

        Try
            drstr = Await Sazman.DriverInf(txtcodemelli.Text.Trim())

            ' A non-empty error text stops the lookup, so none of the fields are touched and the
            ' previous values stay visible.
            If drstr.Item2 <> "" Then
                MhclassLib.PersianMessageBox_Mhclass.Show("خطا در دریافت:" & drstr.Item2, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                Sazman.Abort()
                busyIndicator.IsBusy = False
                Exit Sub
            End If

            ' The smart-card number shown before this lookup is kept in the Tag before the box may
            ' be overwritten.
            Me.txtcodehooshmand.Tag = txtcodehooshmand.Text

            ' Each field is overwritten only when the service returned a non-empty value. An empty
            ' value leaves what a previous lookup showed, so a screen can mix data from two
            ' drivers.
            If drstr.Item1.ShomareHooshmand <> "" Then
                txtcodehooshmand.Text = drstr.Item1.ShomareHooshmand
            End If
            If drstr.Item1.CodeMelli <> "" Then
                txtcodemelli.Text = drstr.Item1.CodeMelli
            End If
            If drstr.Item1.Name <> "" Then
                txtname.Text = drstr.Item1.Name
            End If
            If drstr.Item1.Family <> "" Then
                txtfamily.Text = drstr.Item1.Family
            End If
            If drstr.Item1.FatherName <> "" Then
                txtfathername.Text = drstr.Item1.FatherName
            End If

            Dim strtype As String = drstr.Item1.TypeDriver
            ' The text is compared against numbers through Val, so empty or non-numeric text
            ' reads as 0. Numbers other than 1 to 4 leave the box unchanged.
            Select Case Val(strtype)
                Case 1
                    txttypedriver.Text = "کامیونت"
                Case 2
                    txttypedriver.Text = "تریلی"
                Case 3
                    txttypedriver.Text = "تانکر"
                Case 4
                    txttypedriver.Text = "لاین دار"

            End Select

            If drstr.Item1.ShahrMahalTavalod <> "" Then
                txttavalod.Text = drstr.Item1.ShahrMahalTavalod
            End If
            If drstr.Item1.CodeShahrMahalTavalod <> "" Then
                lbltavalod.Content = drstr.Item1.CodeShahrMahalTavalod
            End If
            If drstr.Item1.ShomareGavahiname <> "" Then
                txtshomaregavahiname.Text = drstr.Item1.ShomareGavahiname
            End If

            If drstr.Item1.TypeGavahiname <> "" Then
                txttypegavahiname.Text = drstr.Item1.TypeGavahiname
            End If
            If drstr.Item1.shahrsodoorgavahiname <> "" Then
                txtshahrsodoorgavahinameh.Text = drstr.Item1.shahrsodoorgavahiname
            End If
            If drstr.Item1.Codeshahrsodoorgavahiname <> "" Then
                lblshahrsodoorgavahinameh.Content = drstr.Item1.Codeshahrsodoorgavahiname
            End If

            If drstr.Item1.bime <> "" Then
                txtshobebime.Text = drstr.Item1.bime
            End If

            If drstr.Item1.ShomareBime <> "" Then
                txtshomarebime.Text = drstr.Item1.ShomareBime
            End If
            If drstr.Item1.Tel <> "" Then
                txtshomaremobile.Text = drstr.Item1.Tel
            End If

            If drstr.Item1.PayanEtebarCartHooshmand <> "" Then
                txttarikhetebarkarthooshmand.Text = drstr.Item1.PayanEtebarCartHooshmand
            End If
            If drstr.Item1.TarikhEtebarKartSalamat <> "" Then
                txttarikhetebarkartsalamat.Text = drstr.Item1.TarikhEtebarKartSalamat
            End If

            If drstr.Item1.shsh <> "" Then
                txtshsh.Text = drstr.Item1.shsh
            End If


            ' The status text is matched against the Boolean cases. A match with True recolors the
            ' status label, image border and outer border dark green and marks "AVL". A match with
            ' False turns them red and marks "STP".
            Dim vaziat As String = drstr.Item1.Status

            Select Case vaziat

                Case True
                    txtvaziat.Content = "تایید شده"
                    txtvaziat.Background = Brushes.DarkGreen
                    borderimg.Background = Brushes.DarkGreen
                    borderasli.BorderBrush = Brushes.DarkGreen
                    txtvaziat.Foreground = Brushes.White
                    txtS.Visibility = Visibility.Visible
                    txtS.Foreground = Brushes.Green
                    txtS.Content = "AVL"

                Case False
                    txtvaziat.Content = "رد صلاحیت"
                    txtvaziat.Background = Brushes.Red
                    borderimg.Background = Brushes.Red
                    borderasli.BorderBrush = Brushes.Red
                    txtvaziat.Foreground = Brushes.White
                    txtS.Visibility = Visibility.Visible
                    txtS.Foreground = Brushes.Red
                    txtS.Content = "STP"

                Case Is = ""

            End Select

            ' The overlay is cleared before the picture is requested, so the picture loads with
            ' the window already usable.
            busyIndicator.IsBusy = False

            ' Runs inside this Try, so a failure reading the config row or decrypting it lands in
            ' the Catch below.
            ReceiveImgSazman()


            ' The display time is taken on the client when the lookup finishes, converted to the
            ' Persian calendar.
            Dim dtm As PersianDateTime = New PersianDateTime(Now)
            lbltime.Content = "ثبت : " & dtm.ToString


            ' In the Tag "False" mode, a driver whose type does not read as 2 gets an error box.
            ' The data is still shown.
            If Me.Tag = "False" Then

                If Val(drstr.Item1.TypeDriver) <> 2 Then
                    Dim ms As MessageBoxResult = MhclassLib.PersianMessageBox_Mhclass.Show("این خودروی سواری نمی باشد", "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
                End If
            End If

        Catch ex As Exception
            busyIndicator.IsBusy = False
            MhclassLib.PersianMessageBox_Mhclass.Show("خطا در دریافت:" & ex.Message, "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.OK, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        End Try

        ' Runs after both success and failure paths so the window re-measures after the field
        ' changes.
        UpdateLayout()
    End Sub
    Public Sub ReceiveImgSazman()

        Dim bm As New BitmapImage
        ' FirstOrDefault yields Nothing when ConfigApp is empty, and the next line then throws to
        ' the caller.
        Dim cn = (From cf In db.ConfigApp Select cf).FirstOrDefault()
        Dim s As String = CodingWindows.Decrypt(cn.ServiceJpgDriver.ToString(), True)
        ' The decrypted template contains the placeholder "JsonName", which is replaced by the
        ' smart-card number currently in the box. That is the value just filled by the lookup, if
        ' one came back.
        Dim ai As String = s.Replace("JsonName", txtcodehooshmand.Text)

        Try
            ' TLS 1.2 alone is forced while the bitmap is created. Afterwards the process-wide
            ' setting is widened to TLS 1.2, 1.1 and 1.0, which affects every later request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            System.Threading.Thread.Sleep(100)

            Dim adasdasa As String = ai
            bm.BeginInit()
            bm.UriSource = New Uri(adasdasa, UriKind.Absolute)

            bm.EndInit()

            img.Source = bm
            ' The same bitmap is also kept in the shared bi_sazman, so it survives after this
            ' window closes.
            bi_sazman = bm

            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls
            System.Threading.Thread.Sleep(100)

        Catch ex As Exception

            img.Source = Nothing
        End Try
    End Sub
    Public Shared bi_sazman As New BitmapImage
    Private Sub EstelamDriver_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        txtcodemelli.Focus()
        ' The search is an Async Sub and is not awaited, so the button is hidden while the lookup
        ' is still running.
        If Me.Tag = "False" Then
            btnSearchDriver_Click(sender, e)
            btnSearchDriver.Visibility = Visibility.Hidden
        End If
    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub BtnImgAsarAnghosht_Click()
        ' Convert.ToString of a missing source compares equal to Nothing here, so the viewer opens
        ' only when a picture is set.
        If Convert.ToString(img.Source) <> Nothing Then
            Dim sh1 As New ShowImage
            sh1.Tag = "DriverGavahi"
            Dim showDlg1 As Boolean? = sh1.ShowDialog
        End If

    End Sub
    ''' <summary>
    ''' Saves the image in its own stored format into memory and returns the bytes.
    ''' </summary>
    Public Function imageToByteArray(imageIn As System.Drawing.Image) As Byte()
        Dim ms As New MemoryStream()

        imageIn.Save(ms, imageIn.RawFormat)
        Return ms.ToArray
    End Function
    Private Sub btnPrint_Click(sender As Object, e As RoutedEventArgs)
        ' Printing needs both a national ID and a name on screen. Other fields are sent as they
        ' are, even if blank.
        If txtcodemelli.Text <> "" And txtname.Text <> "" Then

            Dim generatedExcel = New PrintChap.DriverINFOPrint With {.txtcodehooshmand = txtcodehooshmand.Text, .txtcodemeli = txtcodemelli.Text, .txtname = txtname.Text, .txtfamily = txtfamily.Text, .txtfathername = txtfathername.Text, .txttypedriver = txttypedriver.Text, .txtmahaltavalod = txttavalod.Text, .shomaregavahiname = txtshomaregavahiname.Text, .txttypegavahiname = txttypegavahiname.Text, .citygavahiname = txtshahrsodoorgavahinameh.Text, .shomaremobile = txtshomaremobile.Text, .etebarkarthooshmand = txttarikhetebarkarthooshmand.Text, .etebarkartsalamat = txttarikhetebarkartsalamat.Text, .txtvaziat = CStr(txtvaziat.Content), .txtshsh = txtshsh.Text, .codeshobebime = txtshobebime.Text, .shomarebime = txtshomarebime.Text}
            ' The registration-time label and the current picture go to the printout together with
            ' the field values.
            PrintChap.EstelaMDriver(generatedExcel, lbltime.Content.ToString, img.Source)
        End If
    End Sub

    ''' <summary>
    ''' Aborts the pending Sazman request and drops the overlay so the user can search again.
    ''' </summary>
    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)
        Sazman.Abort()
        busyIndicator.IsBusy = False
    End Sub

    ''' <summary>
    ''' DragMove throws when the left mouse button is not down; the empty Catch ignores that so
    ''' other clicks do nothing.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter in the national ID box runs the same search as the button.
    ''' </summary>
    Private Sub txtcodemelli_KeyDown(sender As Object, e As KeyEventArgs) Handles txtcodemelli.KeyDown
        If e.Key = Key.Enter Then
            btnSearchDriver_Click(sender, e)
        End If
    End Sub
End Class
