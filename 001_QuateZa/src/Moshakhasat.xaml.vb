' Edits the single company record. On load it fills the form from the first CompanyInf row, and on
' register it writes the fields back to that same row and saves it through one Entity Framework
' context. Province and city come from separate picker windows, each guarded by an arithmetic
' challenge whose expected answer also depends on a value decrypted from the first ConfigApp row.
' Each of the three optional pictures follows one cycle: a pick or delete sets the button Tag to
' "1" and a per-window field, the save turns that field into PNG bytes, and load decodes the
' stored bytes into Shared BitmapImage fields. Because those images are Shared, every instance of
' this window sees the same three pictures.
Imports System.Data.Entity
Imports System.IO
Imports System.Drawing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports Stimulsoft.Report
Imports MhclassLib

Public Class Moshakhasat

    ''' <summary>
    ''' These two are set only by btncity_Click from the city picker. Otherwise they are still
    ''' Nothing when the register handler writes them into the sub-city columns.
    ''' </summary>
    Dim _citySubcode As String
    Dim _citySubName As String
    ''' <summary>
    ''' One context serves the whole life of the window. Load and save both take the first
    ''' CompanyInf row through it, so the save edits the same tracked entity that filled the form.
    ''' </summary>
    Dim efContext As New QuateZaEntities
    ''' <summary>
    ''' These three untyped fields hold a newly picked picture. Nothing means either no pick yet or
    ''' a staged deletion, and only the matching button Tag "1" tells the save to act on the field.
    ''' Load does not fill them from the stored bytes.
    ''' </summary>
    Dim _ImgZob
    Dim _ImgFoolad
    Dim _imgSayer
    ''' <summary>
    ''' Shared across all instances, so these images outlive the window. Load sets them from stored
    ''' bytes, and a pick sets them to the chosen file.
    ''' </summary>
    Public Shared bi_Zob As New BitmapImage
    Public Shared bi_Foolad As New BitmapImage
    Public Shared bi_Sayer As New BitmapImage


    ''' <summary>
    ''' Opens the province picker only after the user passes a challenge. The prompt shows the
    ''' current seconds and minutes, and the accepted answer is their sum times the decrypted config
    ''' value. For example, at 10:07:25 with a value of 3, the prompt reads "25+7" and only 96
    ''' passes.
    ''' </summary>
    Private Sub btnostan_Click(sender As Object, e As RoutedEventArgs)
        Dim miInputDialogInputPass As New DialogInput

        Dim resultpass As String = ""
        Dim ssss As String = "0"
        Dim conf1 As ConfigApp = efContext.ConfigApp.FirstOrDefault
        ' Throws if ConfigApp has no row or the decrypted text is not an integer; nothing in this
        ' handler catches it.
        Dim passsum As Integer = Convert.ToInt32(CodingWindows.Decrypt(conf1.shbimex, True))

        Dim ax1 As Integer
        Dim ax2 As Integer
        Dim ax3 As Double
        ax1 = Convert.ToInt32(DateTime.Now.ToString("ss"))
        ax2 = Convert.ToInt32(DateTime.Now.ToString("mm"))
        ax3 = (ax1 + ax2) * passsum

        Dim result As System.Windows.Forms.DialogResult = miInputDialogInputPass.ShowDialog(ax1 & "+" & ax2, "حاصل جمع عدد زیر را وارد نمایید", "تایید اعداد", ssss, "حاصل جمع اعداد مقابلرا وارد کنید", resultpass)
        ' If the dialog leaves resultpass empty, the handler ends silently. A non-numeric or wrong
        ' answer gets the message in the Else branch instead.
        If resultpass <> "" Then
            Dim resultpass2 As Integer
            ' The parsed Integer is compared with the Double product. Integer.TryParse rejects
            ' text with a decimal point, so "96.0" fails.
            If Integer.TryParse(resultpass, resultpass2) AndAlso ax3 = resultpass2 Then
                Dim ostanhaPage As New Ostanha With {.Tag = "register"}
                Dim ff As Boolean = txtCity.Focus
                Dim dd As Nullable(Of Boolean) = ostanhaPage.ShowDialog
                ' StatusClose, IdM and NameM are Shared members of Ostanha, read after the modal
                ' dialog returns. The province code goes into the Tag, where the register handler
                ' compares it with the city code.
                If Ostanha.StatusClose = False Then
                    txtOstan.Tag = Ostanha.IdM
                    lblCodeOstan.Content = Ostanha.IdM.ToString
                    txtOstan.Text = Ostanha.NameM
                End If
            Else
                PersianMessageBox_Mhclass.Show("عدد وارد شده نامعتبر است", "", 0, 1)
            End If
        Else

        End If

    End Sub

    ''' <summary>
    ''' Uses the same challenge as the province handler. Only the text written into resultpass
    ''' decides, and the dialog's return value is not used.
    ''' </summary>
    Private Sub btncity_Click(sender As Object, e As RoutedEventArgs)
        Dim miInputDialogInputPass As New DialogInput

        Dim resultpass As String = ""
        Dim ssss As String = "0"
        Dim conf1 As ConfigApp = efContext.ConfigApp.FirstOrDefault
        Dim passsum As Integer = Convert.ToInt32(CodingWindows.Decrypt(conf1.shbimex, True))

        Dim ax1 As Integer
        Dim ax2 As Integer
        Dim ax3 As Double
        ax1 = Convert.ToInt32(DateTime.Now.ToString("ss"))
        ax2 = Convert.ToInt32(DateTime.Now.ToString("mm"))
        ax3 = (ax1 + ax2) * passsum

        miInputDialogInputPass.ShowDialog(ax1 & "+" & ax2, "حاصل جمع عدد زیر را وارد نمایید", "تایید اعداد", ssss, "حاصل جمع اعداد مقابلرا وارد کنید", resultpass)
        If resultpass <> "" Then

            Dim resultpass2 As Integer
            If Integer.TryParse(resultpass, resultpass2) AndAlso ax3 = resultpass2 Then

                Dim cityhaPage As New Cityha With {.Tag = "register"}
                Dim ff As Boolean = txtAdress.Focus
                Dim dd As Nullable(Of Boolean) = cityhaPage.ShowDialog

                ' closestate is Shared on Cityha, while the chosen values are read from this
                ' instance's properties. The city code stored in the Tag must share its first two
                ' characters with the province code to pass registration.
                If Cityha.closestate = False Then
                    txtCity.Text = cityhaPage.TextValue
                    txtCity.Tag = cityhaPage.AdadValue
                    lblCodeCity.Content = cityhaPage.AdadValue.ToString
                    _citySubcode = cityhaPage.TextValue_SubCity
                    _citySubName = cityhaPage.AdadValue_SubCity

                End If
            Else
                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("عدد وارد شده نامعتبر است", "", 0, 1)
            End If
        Else

        End If

    End Sub

    ''' <summary>
    ''' DragMove throws InvalidOperationException unless the left button is down, for example on a
    ''' right click. The catch swallows it, so such a press is simply ignored.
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
    ''' Cancels any text input whose last character is not a decimal digit, so typing puts only
    ''' digits in the box. Char.IsDigit also accepts other decimal digits, such as Persian ones.
    ''' </summary>
    Private Sub TextBox_PreviewTextInput(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Identical to TextBox_PreviewTextInput, as are the handlers that follow.
    ''' </summary>
    Private Sub TextBox_PreviewTextInput_1(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_2(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_3(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_4(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_5(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_6(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_7(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_8(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_9(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_10(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_PreviewTextInput_11(sender As Object, e As TextCompositionEventArgs)
        If Char.IsDigit(e.Text, e.Text.Length - 1) = False Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Validates the form, copies every field onto the first CompanyInf row and saves. Each failed
    ''' check shows a message and returns before anything is written to the entity.
    ''' </summary>
    Private Sub btnRegister_Click(sender As Object, e As RoutedEventArgs) Handles btnRegister.Click
        ' Or evaluates both sides, and an empty province or city name blocks the save.
        If txtOstan.Text = "" Or txtCity.Text = "" Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("استان یا شهر را وارد نمایید", "", 0, 1)
            Exit Sub
        End If
        Dim ostiiii As String
        Dim citiiii As String

        Try
            ' The province and city codes must start with the same two characters. For example,
            ' province "23" with city "2301" passes, while city "2401" is refused. Any exception
            ' here is swallowed and the save goes on.
            ostiiii = Mid(txtOstan.Tag, 1, 2)
            citiiii = Mid(txtCity.Tag, 1, 2)
            If ostiiii <> citiiii Then
                PersianMessageBox_Mhclass.Show("در انتخاب استان و شهر اشتباهی وجود دارد", "", 0, 2)
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        If txtTel2.Text = "" Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("شماره تلفن همراه را وارد نمایید", "", 0, 2)
            Exit Sub

        Else
            ' Only the first two characters are checked, not the length: "09121234567" passes and
            ' "9121234567" is refused.
            Dim xxx As String = Mid(txtTel2.Text, 1, 2)
            If xxx <> "09" Then
                PersianMessageBox_Mhclass.Show("شماره همراه را اشتباه وارد کردید", "", 0, 2)
                Exit Sub
            End If

        End If
        Try
            ' Querying the same context again returns the entity tracked since load. If the table
            ' has no row, the next line throws and the outer catch shows the failure message.
            Dim ai As CompanyInf = (From i In efContext.CompanyInf Select i).FirstOrDefault
            ai.SazmanCode = txtCodesazman.Text
            ai.Name = txtNameSherkat.Text
            ai.OstanCode = txtOstan.Tag
            ai.OstanName = txtOstan.Text
            ai.CityCode = txtCity.Tag
            ai.CityName = txtCity.Text

            ' These are Nothing unless a city was picked in this window, and they are written as
            ' they stand.
            ai.SubCityCode = _citySubName
            ai.SubCityName = _citySubcode

            ai.Address = txtAdress.Text
            ai.TelCode = txtCodeTel.Text
            ai.Tel1 = txtTel1_Copy.Text
            ai.Tel2 = txtTel2.Text
            ai.ModirName = txtNameModirAmel.Text
            ai.ModirMob = txtTelModirAmel.Text
            ai.Operator1Name = txtKarbar1.Text
            ai.Operator1Mob = txtKarbar1Mobile.Text
            ai.Operator2Name = txtKarbar2.Text
            ai.Operator2Mob = txtKarbar2mobile.Text
            ai.ShenaseMelli = txtShenaseMelli.Text
            ai.SabtCod = txtCodeSabtSherkatha.Text
            ai.CodeEghtesadi = txtCodeEghtesasi.Text
            ai.CodePosti = txtCodePosti.Text
            ai.ZobCode = txtCodeZobAhan.Text
            ai.Sherkat = O1.IsChecked
            ai.Moaseseh = O2.IsChecked
            ai.Personal = O3.IsChecked
            ai.WebSite = txtwebsite.Text
            ai.Email = txtemail.Text
            ai.ModirFanni = txtmodirfanni.Text
            ai.NameSahebZob = txtNameSahebZob.Text
            ai.NameSahebFoolad = txtNameSahebFoolad.Text
            ai.NameSahebSayer = txtNameSahebSayer.Text
            ai.FooladCode = txtCodeFoolad.Text
            Try
                ' With no selection, SelectedItem is Nothing and the catch leaves chapkind
                ' unchanged. The stored value is the item's Tag text, which load matches back.
                ai.chapkind = combochapkind.SelectedItem.Tag.ToString
            Catch ex As Exception

            End Try

            ' Tag "1" means the picture was picked or deleted since load. Nothing clears the
            ' column, and anything else is re-encoded as a single-frame PNG. Any other Tag leaves
            ' the stored bytes as they are.
            If btnNameSahebZob.Tag = "1" Then
                If IsNothing(_ImgZob) Then
                    ai.ImgNameSahebZob = Nothing
                Else
                    Dim encoderZob As New PngBitmapEncoder
                    encoderZob.Frames.Add(BitmapFrame.Create(_ImgZob))
                    Dim bytesZob As Byte()
                    Using msZob As New MemoryStream
                        encoderZob.Save(msZob)
                        bytesZob = msZob.ToArray
                    End Using
                    ai.ImgNameSahebZob = bytesZob
                End If
            End If
            If btnNameSahebFoolad.Tag = "1" Then
                If IsNothing(_ImgFoolad) Then
                    ai.ImgNameSahebFoolad = Nothing
                Else
                    Dim encoderFoolad As New PngBitmapEncoder
                    encoderFoolad.Frames.Add(BitmapFrame.Create(_ImgFoolad))
                    Dim bytesFoolad As Byte()
                    Using msFoolad As New MemoryStream
                        encoderFoolad.Save(msFoolad)
                        bytesFoolad = msFoolad.ToArray
                    End Using
                    ai.ImgNameSahebFoolad = bytesFoolad
                End If
            End If
            If btnNameSahebSayer.Tag = "1" Then
                If IsNothing(_imgSayer) Then
                    ai.ImgNameSahebSayer = Nothing
                Else
                    Dim encoderSayer As New PngBitmapEncoder
                    encoderSayer.Frames.Add(BitmapFrame.Create(_imgSayer))
                    Dim bytesSayer As Byte()
                    Using msSayer As New MemoryStream
                        encoderSayer.Save(msSayer)
                        bytesSayer = msSayer.ToArray
                    End Using
                    ai.ImgNameSahebSayer = bytesSayer
                End If
            End If
            ai.IsKala = Iskala.IsChecked
            ' This is a nullable comparison: only a checked ch_masir1 stores "1". Unchecked or
            ' indeterminate stores "2", which load turns back into ch_masir2.
            Dim as2 As Boolean? = ch_masir1.IsChecked
            If as2 = True Then
                ai.masiryab1or2 = "1"
            Else
                ai.masiryab1or2 = "2"
            End If


            ' A failure here lands in the outer catch, which shows the failure message and keeps
            ' the window open. The edits remain in efContext, so a later successful save still
            ' includes them.
            Dim s As Integer = efContext.SaveChanges()
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("اطلاعات ثبت شد", "", 0, 0)
            ' The box's result is converted to a string and compared with MsgBoxResult.Ok, so the
            ' window closes only when the box reports OK.
            Dim fd As String = result
            If fd = MsgBoxResult.Ok Then
                Me.Close()
            End If
        Catch ex As Exception
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("اطلاعاتی ثبت نشد", "", 0, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Runs every time the button loses focus and copies whatever the Shared Ostanha members hold,
    ''' including values from an earlier pick. If NameM is Nothing, ToString throws and the catch
    ''' leaves the fields as they were.
    ''' </summary>
    Private Sub btnostan_LostFocus(sender As Object, e As RoutedEventArgs) Handles btnostan.LostFocus
        Try
            txtOstan.Text = Ostanha.NameM.ToString
            txtOstan.Tag = Ostanha.IdM.ToString
            lblCodeOstan.Content = Ostanha.IdM.ToString
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills the form from the first CompanyInf row. A Tag of "register" also unlocks the company
    ''' type options and the two identity boxes. A missing Tag leaves ttx empty, so the unlock step
    ''' is skipped.
    ''' </summary>
    Private Sub Moshakhasat_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim ttx As String = ""
        Dim ai As CompanyInf
        Dim ff As Boolean = btnostan.Focus

        Try
            ttx = Trim(Me.Tag.ToString)
        Catch ex As Exception

        End Try

        If ttx = "register" Then
            O1.IsEnabled = True
            O2.IsEnabled = True
            O3.IsEnabled = True
            txtCodesazman.IsReadOnly = False
            txtNameSherkat.IsReadOnly = False

        End If

        ai = (From i In efContext.CompanyInf Select i).FirstOrDefault

        txtCodesazman.Text = ai.SazmanCode
        txtNameSherkat.Text = ai.Name
        txtOstan.Tag = ai.OstanCode
        lblCodeOstan.Content = ai.OstanCode
        txtOstan.Text = ai.OstanName
        txtCity.Tag = ai.CityCode
        lblCodeCity.Content = ai.CityCode.ToString
        txtCity.Text = ai.CityName
        txtAdress.Text = ai.Address
        txtCodeTel.Text = ai.TelCode
        txtTel1_Copy.Text = ai.Tel1
        txtTel2.Text = ai.Tel2
        txtNameModirAmel.Text = ai.ModirName
        txtTelModirAmel.Text = ai.ModirMob
        txtKarbar1.Text = ai.Operator1Name
        txtKarbar1Mobile.Text = ai.Operator1Mob
        txtKarbar2.Text = ai.Operator2Name
        txtKarbar2mobile.Text = ai.Operator2Mob
        txtShenaseMelli.Text = ai.ShenaseMelli
        txtCodeSabtSherkatha.Text = ai.SabtCod
        txtCodeEghtesasi.Text = ai.CodeEghtesadi
        txtCodePosti.Text = ai.CodePosti
        txtCodeZobAhan.Text = ai.ZobCode
        O1.IsChecked = ai.Sherkat
        O2.IsChecked = ai.Moaseseh
        O3.IsChecked = ai.Personal
        txtwebsite.Text = ai.WebSite
        txtemail.Text = ai.Email
        txtmodirfanni.Text = ai.ModirFanni
        txtNameSahebZob.Text = ai.NameSahebZob
        txtNameSahebFoolad.Text = ai.NameSahebFoolad
        txtNameSahebSayer.Text = ai.NameSahebSayer
        txtCodeFoolad.Text = ai.FooladCode

        Dim kk2 As ComboBoxItem
        Try
            ' Selects the combo item whose Tag text equals the stored chapkind. If no item
            ' matches, FirstOrDefault gives Nothing and the selection is cleared. An item without
            ' a Tag throws inside the query, and the catch leaves the selection unchanged.
            kk2 = (From i As ComboBoxItem In combochapkind.Items Where i.Tag.ToString = ai.chapkind).FirstOrDefault
            combochapkind.SelectedItem = kk2

        Catch ex As Exception

        End Try
        ' Stored bytes are read through System.Drawing and saved again as JPEG into a fresh
        ' stream. The Seek back to zero lets the BitmapImage read from the start. Only the Shared
        ' bi_Zob is filled, and _ImgZob stays Nothing, so the stored bytes survive a save only
        ' while the button Tag is not "1". With no stored bytes, the delete and view buttons are
        ' hidden.
        If IsNothing(ai.ImgNameSahebZob) Then
            btnDelZob.Visibility = Visibility.Hidden
            btnDelZob_Copy.Visibility = Visibility.Hidden
        Else
            Dim dd As New MemoryStream
            dd.Write(ai.ImgNameSahebZob.ToArray, 0, ai.ImgNameSahebZob.Length)
            Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(dd)
            Dim bi As New BitmapImage
            bi.BeginInit()
            Dim ms As New IO.MemoryStream
            img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            Dim byteLength As Long = ms.Seek(0, IO.SeekOrigin.Begin)
            bi.StreamSource = ms
            bi.EndInit()
            bi_Zob = bi
        End If
        If IsNothing(ai.ImgNameSahebFoolad) Then
            btnDelFoolad.Visibility = Visibility.Hidden
            btnDelFoolad_Copy.Visibility = Visibility.Hidden
        Else
            Dim dd As New MemoryStream
            dd.Write(ai.ImgNameSahebFoolad.ToArray, 0, ai.ImgNameSahebFoolad.Length)
            Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(dd)
            Dim bi As New BitmapImage
            bi.BeginInit()
            Dim ms As New IO.MemoryStream
            img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            ms.Seek(0, IO.SeekOrigin.Begin)
            bi.StreamSource = ms
            bi.EndInit()
            bi_Foolad = bi
        End If
        If IsNothing(ai.ImgNameSahebSayer) Then
            btnDelSayer.Visibility = Visibility.Hidden
            btnDelSayer_Copy.Visibility = Visibility.Hidden
        Else
            Dim dd As New MemoryStream
            dd.Write(ai.ImgNameSahebSayer.ToArray, 0, ai.ImgNameSahebSayer.Length)
            Dim img As System.Drawing.Image = System.Drawing.Image.FromStream(dd)
            Dim bi As New BitmapImage
            bi.BeginInit()
            Dim ms As New IO.MemoryStream
            img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            Dim byteLength As Long = ms.Seek(0, IO.SeekOrigin.Begin)
            bi.StreamSource = ms
            bi.EndInit()
            bi_Sayer = bi
        End If
        ' A True IsKala checks Iskala. False, or a value that does not compare equal to True,
        ' checks IsNafti instead.
        If ai.IsKala = True Then
            Iskala.IsChecked = True
        Else
            IsNafti.IsChecked = True
        End If

        ' Both flags can only check their box here; a False value leaves the box in its initial
        ' state.
        If ai.elzampayer = True Then
            ch_elzampayer.IsChecked = True
        End If
        If ai.elzamtahvilgirande = True Then
            ch_elzamtahvilgirande.IsChecked = True
        End If
        txtmasir1.Text = ai.masiryab_url1
        txtmasir2.Text = ai.masiryab_url2
        ' The value is also compared with the number 1, so VB converts it for that test. A stored
        ' "1" selects ch_masir1 and "2" selects ch_masir2, matching what the register handler
        ' writes.
        If ai.masiryab1or2 = "1" Or ai.masiryab1or2 = 1 Then
            ch_masir1.IsChecked = True
        Else
            ch_masir2.IsChecked = True
        End If


    End Sub

    Private Sub txtAdress_GotFocus(sender As Object, e As RoutedEventArgs) Handles txtAdress.GotFocus
    End Sub

    ''' <summary>
    ''' Reads the picked picture whole, so the file is closed again at once.
    ''' </summary>
    Private Shared Function ImageFromFile(fileName As String) As BitmapImage
        Dim image As New BitmapImage
        image.BeginInit()
        ' With OnLoad the whole decode happens in EndInit, which is why EndInit sits inside the
        ' Using, before the stream is disposed.
        image.CacheOption = BitmapCacheOption.OnLoad
        Using stream As FileStream = File.OpenRead(fileName)
            image.StreamSource = stream
            image.EndInit()
        End Using
        Return image
    End Function

    Private Sub btnNameSahebZob_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' The field is replaced only after a file is picked. A cancelled dialog leaves FileName
            ' empty, which FileInfo rejects, so the empty catch ends the handler before the Select.
            Dim ofdd As New Microsoft.Win32.OpenFileDialog
            ofdd.FileName = ""
            ofdd.DefaultExt = ".Jpeg"
            ofdd.Filter = "Jpeg Images |*.jpeg"
            Dim dddd As Nullable(Of Boolean) = ofdd.ShowDialog
            Dim fi = New IO.FileInfo(ofdd.FileName)
            Dim sizte = fi.Length
            ' 2097152 bytes is 2 MiB. A file of exactly 2,097,152 bytes is accepted, while one of
            ' 2,097,153 bytes gets the message and nothing changes.
            If sizte > 2097152 Then
                PersianMessageBox_Mhclass.Show("تصویر انتخاب شده نباید از 2 مگابایت بیشتر باشد ", "", 0, 1)
                Exit Sub
            End If
            ' The size check runs before the dialog result is read, so it applies to whatever file
            ' name the dialog returned.
            Select Case dddd
                Case True
                    btnNameSahebZob.Tag = "1"
                    ' The Shared copy is set so the view window shows the new pick before saving.
                    _ImgZob = ImageFromFile(ofdd.FileName)
                    bi_Zob = _ImgZob
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر انتخابی با موفقیت اضافه شد", "", 0, 0)

                    ' Showing the delete and view buttons again lets the new pick be removed or
                    ' previewed before saving.
                    btnDelZob.Visibility = Visibility.Visible
                    btnDelZob_Copy.Visibility = Visibility.Visible
                Case Else
                    ' A result other than True marks the picture as unchanged, which also drops a
                    ' pending delete of this picture.
                    btnNameSahebZob.Tag = "nochange"

            End Select

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow as btnNameSahebZob_Click for the second picture, filling _ImgFoolad
    ''' and bi_Foolad.
    ''' </summary>
    Private Sub btnNameSahebFoolad_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim ofdd As New Microsoft.Win32.OpenFileDialog
            ofdd.FileName = ""
            ofdd.DefaultExt = ".Jpeg"
            ofdd.Filter = "Jpeg Images |*.jpeg"
            Dim dddd As Nullable(Of Boolean) = ofdd.ShowDialog
            Dim fi = New IO.FileInfo(ofdd.FileName)
            Dim sizte = fi.Length
            If sizte > 2097152 Then
                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر انتخاب شده نباید از 2 مگابایت بیشتر باشد ", "", 0, 1)
                Exit Sub
            End If
            Select Case dddd
                Case True
                    btnNameSahebFoolad.Tag = "1"
                    _ImgFoolad = ImageFromFile(ofdd.FileName)
                    bi_Foolad = _ImgFoolad
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر انتخابی با موفقیت اضافه شد", "", 0, 0)
                    btnDelFoolad.Visibility = Visibility.Visible
                    btnDelFoolad_Copy.Visibility = Visibility.Visible
                Case Else
                    btnNameSahebFoolad.Tag = "nochange"
            End Select

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow for the third picture, filling _imgSayer and bi_Sayer.
    ''' </summary>
    Private Sub btnNameSahebSayer_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim ofdd As New Microsoft.Win32.OpenFileDialog
            ofdd.FileName = ""
            ofdd.DefaultExt = ".Jpeg"
            ofdd.Filter = "Jpeg Images |*.jpeg"
            Dim dddd As Nullable(Of Boolean) = ofdd.ShowDialog
            Dim fi = New IO.FileInfo(ofdd.FileName)
            Dim sizte = fi.Length
            If sizte > 2097152 Then
                Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر انتخاب شده نباید از 2 مگابایت بیشتر باشد ", "", 0, 1)
                Exit Sub
            End If
            Select Case dddd
                Case True
                    btnNameSahebSayer.Tag = "1"
                    _imgSayer = ImageFromFile(ofdd.FileName)
                    bi_Sayer = _imgSayer
                    Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر انتخابی با موفقیت اضافه شد", "", 0, 0)
                    btnDelSayer.Visibility = Visibility.Visible
                    btnDelSayer_Copy.Visibility = Visibility.Visible
                Case Else
                    btnNameSahebSayer.Tag = "nochange"
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletion is only staged. The field becomes Nothing, and Tag "1" makes the next successful
    ''' save clear the column. Closing without saving keeps the stored bytes.
    ''' </summary>
    Private Sub btnDelZob_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        _ImgZob = Nothing
        btnNameSahebZob.Tag = "1"
        Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر حذف شد پس از ثبت اطلاعات حذف خواهد شد", "", 0, 0)

        btnDelZob.Visibility = Visibility.Hidden
        btnDelZob_Copy.Visibility = Visibility.Hidden

    End Sub
    Private Sub btnDelFoolad_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        _ImgFoolad = Nothing
        btnNameSahebFoolad.Tag = "1"
        Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر حذف شد پس از ثبت اطلاعات حذف خواهد شد", "", 0, 0)
        btnDelFoolad.Visibility = Visibility.Hidden
        btnDelFoolad_Copy.Visibility = Visibility.Hidden
    End Sub
    Private Sub btnDelSayer_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        _imgSayer = Nothing
        btnNameSahebSayer.Tag = "1"
        Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تصویر حذف شد پس از ثبت اطلاعات حذف خواهد شد", "", 0, 0)
        btnDelSayer.Visibility = Visibility.Hidden
        btnDelSayer_Copy.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Opens the picture viewer modally. The three view handlers differ only in the Tag string they
    ''' hand to ShowImage.
    ''' </summary>
    Private Sub btnDelZob_Copy_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim showimage As New ShowImage With {.Tag = "imagezoob"}
        Dim dddd As Nullable(Of Boolean) = showimage.ShowDialog
    End Sub

    Private Sub btnDelFoolad_Copy_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim showimage As New ShowImage With {.Tag = "imagezfoolad"}
        showimage.ShowDialog()
    End Sub

    Private Sub btnDelSayer_Copy_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim showimage As New ShowImage With {.Tag = "imagezsayer"}
        Dim dddd As Nullable(Of Boolean) = showimage.ShowDialog
    End Sub

End Class
