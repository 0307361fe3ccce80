Imports System.Data.Entity
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Microsoft.Win32
Imports Microsoft.Windows.Controls
Imports Microsoft.WindowsAPICodePack.Shell
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass

''' <summary>
''' WPF window that gathers one item's fields for a Barnameh_Kala record, either prefilled from a
''' caller's static sendValuesKala or typed and picked through modal dialogs, and hands the result
''' back through Shared fields instead of a return value. Loaded reads the window's Tag to choose
''' the source (Barnameh_form, Barnameh_list or PooyeshList), the title and which inputs are locked,
''' after loadPishfarz has written the default value and packaging. Picker buttons open modal
''' windows, read their Shared result fields and query the db context to fill the boxes, while
''' mohasebe derives the insurance amount from the active TarifBime tiers. btn_Click validates the
''' input, copies every box into the Shared sendValues fields, sets FillDataState and StatusAdd to
''' True and, in the Edit and Barnameh_Kala_Pooyesh modes, writes the Shared image bi straight to
''' the stored row. Callers have to read sendValues and FillDataState after the window closes,
''' because every confirm overwrites them.
''' </summary>
Public Class Barnameh_KalaAdd
    ''' <summary>
    ''' Single entity context for this window. Every lookup, the duplicate check and the image save
    ''' in btn_Click go through it, so the rows it loads stay tracked for the window's lifetime.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Holds the picture most recently loaded by btnBarIMG_Click. It is copied into the Shared bi,
    ''' which is the field that actually gets saved.
    ''' </summary>
    Dim barImage As Object
    ''' <summary>
    ''' Output slot read by the caller after the window closes; btn_Click fills every Shared member
    ''' from the text boxes just before closing on success.
    ''' </summary>
    Public Structure sendValues
        ''' <summary>
        ''' A Visual Basic structure has to declare at least one instance member, and every other
        ''' member here is Shared, so this byte is what lets the structure compile.
        ''' </summary>
        Private unused As Byte
        Public Shared KalaAsli As String
        Public Shared CodeKala As String
        Public Shared KalaFari As String
        Public Shared vazn As String
        Public Shared Nahai As Boolean
        Public Shared bastebandi As String
        Public Shared CodeBasteBandi As String
        Public Shared TedadBaste As String
        Public Shared Arzesh As String
        Public Shared Mablaghbime As String
        Public Shared RadifBari As String
        Public Shared RadifSefaresh As String
        Public Shared IranCode As String
        Public Shared Tozihat As String
        Public Shared MeghdareTabieiLitr As String
        Public Shared VaznMakhsoos As String
        Public Shared ShomareHavaleKarkhane As String
        Public Shared RadifSefaresh2 As String
        Public Shared ShomareFoolad As String
        Public Shared SahebOnlineName As String
        Public Shared ShomareBaskool As String
        Public Shared TarikhBaskool As String
        Public Shared Vazn2 As String
        Public Shared namesefaresh As String
        Public Shared shakhssefaresh As String
        Public Shared ShomareDastoorPooyesh As String
        Public Shared ShomareHavalePooyesh As String
        Public Shared ContainerNumber As String
        Public Shared hscode As String
        Public Shared BarIMG As Byte()
        Public Shared ContainerCount As Integer
        Public Shared GrossWeight As String
        Public Shared ContainerType As String
        Public Shared ContainerID As String
    End Structure
    ''' <summary>
    ''' Lets the user drag the borderless window by this rectangle. DragMove throws when the left
    ''' button is no longer down, and the empty Catch swallows that.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Closes without confirming. FillDataState stays False, so the caller treats the window as
    ''' cancelled.
    ''' </summary>
    Private Sub Image_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        FillDataState = False
        Me.Close()
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A second drag handle that behaves like Rectangle_MouseDown.
    ''' </summary>
    Private Sub Rectangle_MouseDown_1(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cancel button, with the same outcome as the close image: the window closes and FillDataState
    ''' is False.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
        FillDataState = False
    End Sub
    ''' <summary>
    ''' Turns raw image bytes into a WPF BitmapImage. CacheOption OnLoad makes EndInit decode the
    ''' whole stream at once, so the returned image does not depend on the MemoryStream afterwards.
    ''' </summary>
    Public Function ToImage(ByVal array As Byte()) As System.Windows.Media.Imaging.BitmapImage
        Dim ms As New System.IO.MemoryStream(array)
        Dim image As New System.Windows.Media.Imaging.BitmapImage()
        image.BeginInit()
        image.CacheOption = BitmapCacheOption.OnLoad
        image.StreamSource = ms
        image.EndInit()
        Return image
    End Function
    ''' <summary>
    ''' Resets every input first, so that values left from an earlier use of the form never carry
    ''' over. loadPishfarz then writes the defaults, and the Tag branches below overwrite those
    ''' defaults with the source record when one applies.
    ''' </summary>
    Private Sub Barnameh_KalaAdd_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.txtRadifBari.Text = ""
        Me.txtshomarekarkhane.Text = ""
        Me.txtnamesefaresh.Text = ""
        Me.txtshakhssefaresh.Text = ""
        Me.txtshomarehavale.Text = ""
        Me.txtradifsefaresh.Text = ""
        Me.txtMeghdareTabieiLitr.Text = ""
        Me.txtVaznMakhsoos.Text = ""
        Me.txtIranCode.Text = ""
        Me.txtShomareBaskool.Text = ""
        Me.txtTarikhBaskool.Text = ""
        Me.txtShomareFoolad.Text = ""
        Me.txtContainerNumber.Text = ""
        ' Assigns the number 0, which VB converts to the text "0". The container count therefore
        ' starts as a number and not as empty text.
        Me.txtContainerCount.Text = 0
        Me.txtGrossWeight.Text = ""
        Me.txtContainerType.Text = ""
        Me.txtContainerID.Text = ""
        Me.txtSahebOnlineName.Text = ""
        Me.txtvazn.Text = ""
        Me.txtvazn2.Text = ""
        Me.Ch_nahai.IsChecked = False
        Me.txtTozihat.Text = ""
        Me.txtCodeKala.Text = ""
        Me.txtKalaFari.Text = ""
        Me.txtKalaAsli.Text = ""
        Me.txtShomareDastoorPooyesh.Text = ""
        Me.txtShomareHavalePooyesh.Text = ""
        ' The image buttons start disabled. Only the Edit and Barnameh_Kala_Pooyesh branch below
        ' enables them, so pictures can be attached only when an existing row is being edited.
        Me.btnDelBarIMG.IsEnabled = False
        Me.btnShowBarIMG.IsEnabled = False
        Me.btnBarIMG.IsEnabled = False

        ' The weighbridge date picker shows the long date format. Its Text is later copied
        ' unchanged into sendValues.TarikhBaskool.
        Me.txtTarikhBaskool.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long

        ' Runs before the Tag branches. In plain add mode the default txtArzesh and packaging
        ' stay; in the other modes the source values replace them.
        loadPishfarz()

        ' Tag "2" edits an item that belongs to Barnameh_form, so every field is read from
        ' Barnameh_form.sendValuesKala.
        If Me.Tag = "2" Then
            Me.txtKalaAsli.Text = Barnameh_form.sendValuesKala.KalaAsli
            Me.txtCodeKala.Text = Barnameh_form.sendValuesKala.CodeKala
            Me.txtKalaFari.Text = Barnameh_form.sendValuesKala.KalaFari
            Me.txtvazn.Text = Barnameh_form.sendValuesKala.vazn
            Me.Ch_nahai.IsChecked = Barnameh_form.sendValuesKala.Nahai
            Me.txtbastebandi.Text = Barnameh_form.sendValuesKala.NameBasteBandi
            Me.txtbastebandi.Tag = Barnameh_form.sendValuesKala.CodeBasteBandi
            Me.txtTedadBaste.Text = Barnameh_form.sendValuesKala.TedadBaste
            Me.txtArzesh.Text = Barnameh_form.sendValuesKala.ArzeshKala
            Me.txtMablaghbime.Text = Barnameh_form.sendValuesKala.Mablaghbime
            Me.txtRadifBari.Text = Barnameh_form.sendValuesKala.RadifBarbari
            Me.txtshomarekarkhane.Text = Barnameh_form.sendValuesKala.RadifSefareshKarkhane
            Me.txtIranCode.Text = Barnameh_form.sendValuesKala.IranCode
            Me.txtTozihat.Text = Barnameh_form.sendValuesKala.Tozihat
            Me.txtshomarehavale.Text = Barnameh_form.sendValuesKala.ShomareHavaleKarkhane
            Me.txtradifsefaresh.Text = Barnameh_form.sendValuesKala.RadifSefaresh
            ' These two conversions are wrapped on their own, so a failure here only leaves these
            ' boxes empty and the rest of the fill goes on.
            Try
                Me.txtMeghdareTabieiLitr.Text = Barnameh_form.sendValuesKala.MeghdareTabieiLitr
                Me.txtVaznMakhsoos.Text = Barnameh_form.sendValuesKala.VaznMakhsoos
            Catch ex As Exception

            End Try
            Me.txtShomareBaskool.Text = Barnameh_form.sendValuesKala.ShomareBaskool
            Me.txtTarikhBaskool.Text = Barnameh_form.sendValuesKala.TarikhBaskool
            Me.txtvazn2.Text = Barnameh_form.sendValuesKala.Vazn2
            Me.txtnamesefaresh.Text = Barnameh_form.sendValuesKala.namesefaresh
            Me.txtshakhssefaresh.Text = Barnameh_form.sendValuesKala.shakhssefaresh
            Me.txtShomareFoolad.Text = Barnameh_form.sendValuesKala.ShomareFoolad
            ' Convert.ToInt32 turns the stored count into a number, which VB then turns back into
            ' text for the box.
            Me.txtContainerCount.Text = Convert.ToInt32(Barnameh_form.sendValuesKala.ContainerCount)
            Me.txtGrossWeight.Text = Barnameh_form.sendValuesKala.GrossWeight
            Me.txtContainerType.Text = Barnameh_form.sendValuesKala.ContainerType
            Me.txtContainerID.Text = Barnameh_form.sendValuesKala.ContainerID
            Me.txtSahebOnlineName.Text = Barnameh_form.sendValuesKala.SahebOnlineName
            Me.txtShomareDastoorPooyesh.Text = Barnameh_form.sendValuesKala.ShomareDastoorPooyesh
            Me.txtShomareHavalePooyesh.Text = Barnameh_form.sendValuesKala.ShomareHavalePooyesh
            ' The container number is always blanked, even when the source record has one, and
            ' btn_Click also sends it back as an empty string.
            Me.txtContainerNumber.Text = ""
            Me.txtContainerCount.Text = Convert.ToInt32(Barnameh_form.sendValuesKala.ContainerCount)
            Me.txtGrossWeight.Text = Barnameh_form.sendValuesKala.GrossWeight
            Me.txtContainerType.Text = Barnameh_form.sendValuesKala.ContainerType
            Me.txtContainerID.Text = Barnameh_form.sendValuesKala.ContainerID
            Me.txthscode.Text = Barnameh_form.sendValuesKala.hscode
            btn.Content = "ویرایش کالا"
            lblTitle.Content = "ویرایش کالا"
        ElseIf Me.Tag = "Edit" Or Me.Tag = "ADD_PLACES" Or Me.Tag = StringTable.Lookup(135123) Then
            Me.txtKalaAsli.Text = Barnameh_list.sendValuesKala.KalaAsli
            Me.txtCodeKala.Text = Barnameh_list.sendValuesKala.CodeKala
            Me.txtKalaFari.Text = Barnameh_list.sendValuesKala.KalaFari
            Me.txtvazn.Text = Barnameh_list.sendValuesKala.vazn
            Me.txtvazn2.Text = Barnameh_list.sendValuesKala.Vazn2
            Me.Ch_nahai.IsChecked = Barnameh_list.sendValuesKala.Nahai
            Me.txtbastebandi.Text = Barnameh_list.sendValuesKala.NameBasteBandi
            Me.txtbastebandi.Tag = Barnameh_list.sendValuesKala.CodeBasteBandi
            Me.txtTedadBaste.Text = Barnameh_list.sendValuesKala.TedadBaste
            Me.txtArzesh.Text = Barnameh_list.sendValuesKala.ArzeshKala
            Me.txtMablaghbime.Text = Barnameh_list.sendValuesKala.Mablaghbime
            Me.txtRadifBari.Text = Barnameh_list.sendValuesKala.RadifBarbari
            Me.txtshomarekarkhane.Text = Barnameh_list.sendValuesKala.RadifSefareshKarkhane
            Me.txtIranCode.Text = Barnameh_list.sendValuesKala.IranCode
            Me.txtTozihat.Text = Barnameh_list.sendValuesKala.Tozihat
            Me.txtshomarehavale.Text = Barnameh_list.sendValuesKala.ShomareHavaleKarkhane
            Me.txtradifsefaresh.Text = Barnameh_list.sendValuesKala.RadifSefaresh
            Try
                Me.txtMeghdareTabieiLitr.Text = Barnameh_list.sendValuesKala.MeghdareTabieiLitr
                Me.txtVaznMakhsoos.Text = Barnameh_list.sendValuesKala.VaznMakhsoos
            Catch ex As Exception

            End Try
            Me.txtShomareBaskool.Text = Barnameh_list.sendValuesKala.ShomareBaskool
            Me.txtTarikhBaskool.Text = Barnameh_list.sendValuesKala.TarikhBaskool
            Me.txtshakhssefaresh.Text = Barnameh_list.sendValuesKala.shakhssefaresh
            Me.txtShomareFoolad.Text = Barnameh_list.sendValuesKala.ShomareFoolad
            Me.txtContainerCount.Text = Convert.ToInt32(Barnameh_form.sendValuesKala.ContainerCount)
            Me.txtGrossWeight.Text = Barnameh_form.sendValuesKala.GrossWeight
            Me.txtContainerType.Text = Barnameh_form.sendValuesKala.ContainerType
            Me.txtContainerID.Text = Barnameh_form.sendValuesKala.ContainerID
            Me.txtSahebOnlineName.Text = Barnameh_list.sendValuesKala.SahebOnlineName
            Me.txtShomareDastoorPooyesh.Text = Barnameh_list.sendValuesKala.ShomareDastoorPooyesh
            Me.txtShomareHavalePooyesh.Text = Barnameh_list.sendValuesKala.ShomareHavalePooyesh
            Me.txtContainerNumber.Text = ""
            Me.txthscode.Text = Barnameh_list.sendValuesKala.hscode
            Me.txtContainerCount.Text = Convert.ToInt32(Barnameh_list.sendValuesKala.ContainerCount)
            Me.txtGrossWeight.Text = Barnameh_list.sendValuesKala.GrossWeight
            Me.txtContainerType.Text = Barnameh_list.sendValuesKala.ContainerType
            Me.txtContainerID.Text = Barnameh_list.sendValuesKala.ContainerID
            lblTitle.Content = "افزودن کالا"
        ElseIf Me.Tag = "Barnameh_Kala_Pooyesh" Then
            Me.txtKalaAsli.Text = PooyeshList.sendValuesKala.KalaAsli
            Me.txtCodeKala.Text = PooyeshList.sendValuesKala.CodeKala
            Me.txtKalaFari.Text = PooyeshList.sendValuesKala.KalaFari
            Me.txtvazn.Text = PooyeshList.sendValuesKala.vazn
            Me.txtvazn2.Text = PooyeshList.sendValuesKala.Vazn2
            Me.Ch_nahai.IsChecked = PooyeshList.sendValuesKala.Nahai
            Me.txtbastebandi.Text = PooyeshList.sendValuesKala.NameBasteBandi
            Me.txtbastebandi.Tag = PooyeshList.sendValuesKala.CodeBasteBandi
            Me.txtTedadBaste.Text = PooyeshList.sendValuesKala.TedadBaste
            Me.txtArzesh.Text = PooyeshList.sendValuesKala.ArzeshKala
            Me.txtMablaghbime.Text = PooyeshList.sendValuesKala.Mablaghbime
            Me.txtRadifBari.Text = PooyeshList.sendValuesKala.RadifBarbari
            Me.txtshomarekarkhane.Text = PooyeshList.sendValuesKala.RadifSefareshKarkhane
            Me.txtIranCode.Text = PooyeshList.sendValuesKala.IranCode
            Me.txtTozihat.Text = PooyeshList.sendValuesKala.Tozihat
            Me.txtshomarehavale.Text = PooyeshList.sendValuesKala.ShomareHavaleKarkhane
            Me.txtradifsefaresh.Text = PooyeshList.sendValuesKala.RadifSefaresh
            Try
                Me.txtMeghdareTabieiLitr.Text = PooyeshList.sendValuesKala.MeghdareTabieiLitr
                Me.txtVaznMakhsoos.Text = PooyeshList.sendValuesKala.VaznMakhsoos
            Catch ex As Exception

            End Try
            Me.txtShomareBaskool.Text = PooyeshList.sendValuesKala.ShomareBaskool
            Me.txtTarikhBaskool.Text = PooyeshList.sendValuesKala.TarikhBaskool
            Me.txtshakhssefaresh.Text = PooyeshList.sendValuesKala.shakhssefaresh
            Me.txtShomareFoolad.Text = PooyeshList.sendValuesKala.ShomareFoolad
            Me.txtContainerCount.Text = Convert.ToInt32(PooyeshList.sendValuesKala.ContainerCount)
            Me.txtGrossWeight.Text = PooyeshList.sendValuesKala.GrossWeight
            Me.txtContainerType.Text = PooyeshList.sendValuesKala.ContainerType
            Me.txtContainerID.Text = PooyeshList.sendValuesKala.ContainerID

            Me.txtSahebOnlineName.Text = PooyeshList.sendValuesKala.SahebOnlineName
            Me.txtShomareDastoorPooyesh.Text = PooyeshList.sendValuesKala.ShomareDastoorPooyesh
            Me.txtShomareHavalePooyesh.Text = PooyeshList.sendValuesKala.ShomareHavalePooyesh
            Me.txthscode.Text = PooyeshList.sendValuesKala.hscode
            Me.txtContainerCount.Text = Convert.ToInt32(PooyeshList.sendValuesKala.ContainerCount)
            Me.txtGrossWeight.Text = PooyeshList.sendValuesKala.GrossWeight
            Me.txtContainerType.Text = PooyeshList.sendValuesKala.ContainerType
            Me.txtContainerID.Text = PooyeshList.sendValuesKala.ContainerID

        End If
        ' Editing a stored draft row locks the identifying and pricing inputs. Fields painted
        ' yellow are not disabled: they are the ones the user may still change in this mode.
        If Me.Tag = "Edit" Or Me.Tag = "Barnameh_Kala_Pooyesh" Then
            txtradifsefaresh.IsEnabled = False
            txtshomarehavale.IsEnabled = False
            txtTozihat.IsEnabled = False
            txtIranCode.IsEnabled = False
            txtshomarekarkhane.IsEnabled = False
            txtMablaghbime.IsEnabled = False
            txtTedadBaste.IsEnabled = False
            txthscode.IsEnabled = False
            txtbastebandi.IsEnabled = False
            Ch_nahai.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            txtvazn.IsEnabled = False
            txtKalaAsli.IsEnabled = False
            txtCodeKala.IsEnabled = False
            txtKalaFari.IsEnabled = False
            txtArzesh.IsEnabled = False
            txtRadifBari.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            txtMeghdareTabieiLitr.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            txtVaznMakhsoos.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            txtShomareBaskool.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            txtTarikhBaskool.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            ' Vazn2 is reloaded from the record that matches the Tag, which sets it again from the
            ' same source used above.
            If Me.Tag = "Edit" Then
                txtvazn2.Text = Barnameh_list.sendValuesKala.Vazn2
            Else
                txtvazn2.Text = PooyeshList.sendValuesKala.Vazn2

            End If

            txtvazn2.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            ' This is the only place where txtnamesefaresh receives the record's value in these
            ' two modes, because neither source branch above sets it.
            If Me.Tag = "Edit" Then

                txtnamesefaresh.Text = Barnameh_list.sendValuesKala.namesefaresh
            Else
                txtnamesefaresh.Text = PooyeshList.sendValuesKala.namesefaresh

            End If
            txtnamesefaresh.IsEnabled = False
            txtshakhssefaresh.IsEnabled = False
            txtShomareFoolad.Background = New Media.SolidColorBrush(Media.Colors.Yellow)
            btnBastebandi.IsEnabled = False
            btnSelectKarkhane.IsEnabled = False
            btnSelectSazman.IsEnabled = False
            btnSelectMogheyat.IsEnabled = False
            btnArzeshKala.IsEnabled = False
            btnReciveBime.IsEnabled = False
            ' The image buttons are enabled only in this mode, because btn_Click saves pictures
            ' only for Edit and Barnameh_Kala_Pooyesh.
            btnDelBarIMG.IsEnabled = True
            btnShowBarIMG.IsEnabled = True
            btnBarIMG.IsEnabled = True


            ' ID of the stored Barnameh_Kala row being edited. btn_Click reads it again from the
            ' same source when it saves the image.
            Dim x As Integer  'id Pishnevis
            If Me.Tag = "Edit" Then
                x = Barnameh_list.sendValuesKala.ID

            Else
                x = PooyeshList.sendValuesKala.ID

            End If
            ' Loads the stored row so that its saved picture can be shown and replaced. If no row
            ' matches, Barnameh is Nothing and the Try blocks below swallow the resulting errors.
            Dim Barnameh = db.Barnameh_Kala.FirstOrDefault(Function(w) w.ID = x)

            Try
                ' The stored bytes are decoded with System.Drawing, re-encoded as JPEG into a
                ' fresh stream and wrapped in a BitmapImage. That image is placed in the Shared
                ' bi, which is the image btn_Click later encodes as PNG and saves.
                If Not IsNothing(Barnameh.BarIMG) Then

                    Try

                        Dim img As System.Drawing.Image
                        Dim strm As New MemoryStream()
                        strm.Write(Barnameh.BarIMG.ToArray(), 0, Barnameh.BarIMG.Length)
                        img = System.Drawing.Image.FromStream(strm)
                        Dim bitmap As New BitmapImage()
                        bitmap.BeginInit()
                        Dim ms As New MemoryStream
                        img.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                        ms.Seek(0, SeekOrigin.Begin)
                        bitmap.StreamSource = ms
                        bitmap.EndInit()

                        bi = bitmap
                    Catch ex As Exception

                    End Try

                End If
            Catch ex As Exception

            End Try

            ' When the row has no picture, bi is cleared and the show and delete buttons are
            ' hidden. Confirming without choosing a picture then writes Nothing back to BarIMG.
            Try
                If IsNothing(Barnameh.BarIMG) Then
                    bi = Nothing

                    btnDelBarIMG.Visibility = Windows.Visibility.Hidden
                    btnShowBarIMG.Visibility = Windows.Visibility.Hidden
                End If
            Catch ex As Exception

            End Try

            btn.Content = "ثبت تغییرات"
            lblTitle.Content = "ویرایش کالای پیش نویس"
        ElseIf Me.Tag = StringTable.Lookup(135123) Then
            btnSelectKarkhane.IsEnabled = True
            btnSelectSazman.IsEnabled = False
            btnSelectMogheyat.IsEnabled = True
            txtArzesh.IsEnabled = False
            txtMablaghbime.IsEnabled = False
            btnArzeshKala.IsEnabled = False
            txtMablaghbime.IsEnabled = False
            btnReciveBime.IsEnabled = False
            btn.Content = "جایگزینی کالای مشابه"
            lblTitle.Content = "جایگزینی کالای مشابه پیش نویس"
        ElseIf Me.Tag = "2" Then
            btn.Content = "ویرایش کالای تجمیع شده"
            lblTitle.Content = "ویرایش کالای تجمیع شده"
        Else
            btn.Content = "افزودن کالای پیش نویس"
            lblTitle.Content = "افزودن کالای پیش نویس جدید"

        End If

        ' StatusAdd is reset on every load, so it only becomes True again when btn_Click confirms.
        StatusAdd = False
        ' When another window has set isElamBar before opening this one, the value is passed on to
        ' Kala_form, the incoming value and weight are prefilled, and the product picker opens
        ' immediately.
        If isElamBar <> "" Then
            Kala_form.isElamBar = isElamBar

            Try
                If isElamBar_arzesh <> "" Then
                    txtArzesh.Text = isElamBar_arzesh
                End If
                If isElamBar_aweight <> "" Then
                    txtvazn.Text = isElamBar_aweight
                End If

            Catch ex As Exception

            End Try


            btnSelectSazman_Click(sender, e)

        End If
        ' The three Shared isElamBar values are cleared after use, so the prefill applies to one
        ' opening only.
        isElamBar = ""
        isElamBar_arzesh = ""
        isElamBar_aweight = ""

    End Sub
    ''' <summary>
    ''' Shared result flag. btn_Click sets it to True just before closing on success; every cancel
    ''' path, a rejected duplicate and a failed save leave it False.
    ''' </summary>
    Public Shared FillDataState As Boolean = False
    ''' <summary>
    ''' Shared image for the record being edited. It is filled from the database in Loaded or by
    ''' btnBarIMG_Click, cleared by btnDelBarIMG_MouseDown, and encoded as PNG and saved by
    ''' btn_Click.
    ''' </summary>
    Public Shared bi As New BitmapImage
    ''' <summary>
    ''' Set by other code before the window opens. A non-empty value triggers the automatic product
    ''' picker in Loaded, and Loaded empties it again afterwards.
    ''' </summary>
    Public Shared isElamBar As String = ""
    Public Shared isElamBar_arzesh As String = ""
    Public Shared isElamBar_aweight As String = ""
    ''' <summary>
    ''' True once btn_Click has accepted the input. Loaded resets it to False.
    ''' </summary>
    Public Shared StatusAdd As Boolean = False

    ''' <summary>
    ''' Escape cancels as the close buttons do. F2 runs the confirm handler only while the button is
    ''' enabled; KeyEventArgs is a RoutedEventArgs, so it can be passed straight through.
    ''' </summary>
    Private Sub Barnameh_KalaAdd_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If (e.Key = Input.Key.Escape) Then
            FillDataState = False
            Me.Close()

        End If
        If (e.Key = Input.Key.F2) Then
            If Me.btn.IsEnabled Then
                btn_Click(sender, e)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the product picker modally and reads its Shared results. sub_kala is cleared first, so
    ''' a value left from an earlier pick is not reused.
    ''' </summary>
    Private Sub btnSelectSazman_Click(sender As Object, e As RoutedEventArgs)
        Dim sf As New Kala_form
        sf.Tag = False
        Kala_form.sub_kala = Nothing
        txtKalaAsli.Focus()
        Dim res As Boolean? = sf.ShowDialog()
        Try
            ' closeStatus False means a product was chosen. The Kala row is found by code and by
            ' the trimmed Iran code, and its Parakandege value goes into txtTozihat.Tag, where
            ' btnArzeshKala_Click and mohasebe read it to choose the tariff column.
            If Kala_form.closeStatus = False Then
                Dim x = db.Kala.Where(Function(w) w.Code = Kala_form.IdM And w.IranCode = Trim(Kala_form.irancode)).Select(Function(s) s).FirstOrDefault
                txtKalaAsli.Text = x.name
                txtCodeKala.Text = x.Code
                txtIranCode.Text = x.IranCode
                txtKalaFari.Text = Kala_form.sub_kala
                txtTozihat.Text = x.Comment
                txtTozihat.Tag = x.Parakandege
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Picks the packaging type. The code goes into txtbastebandi.Tag and the name into the Text;
    ''' sendValues later carries both.
    ''' </summary>
    Private Sub btnBastebandi_Click(sender As Object, e As RoutedEventArgs)
        Dim pf As New Package_form
        pf.Tag = "Id"
        txtTedadBaste.Focus()
        Dim res As Boolean? = pf.ShowDialog()
        ' A dialog closed without a choice leaves IdM Nothing, and the current packaging is kept.
        If IsNothing(Package_form.IdM) = True Then
            Exit Sub
        End If
        Dim x = db.Package.Where(Function(w) w.Code = Package_form.IdM).Select(Function(s) s).FirstOrDefault
        txtbastebandi.Tag = Package_form.IdM
        txtbastebandi.Text = x.name
    End Sub

    ''' <summary>
    ''' Fills the order fields by walking from the chosen HavaleKarkhane_Kala line to its
    ''' HavaleKarkhane parent, then to the Sefaresh with the same ShomareSefaresh, then to that
    ''' order's first Sefaresh_Kala. A missing link throws, the outer Catch ends the fill, and boxes
    ''' already set keep their new values.
    ''' </summary>
    Private Sub btnSelectKarkhane_Click(sender As Object, e As RoutedEventArgs)
        Dim hf As New HavaleKarkhane_form
        hf.Tag = False
        Dim res As Boolean? = hf.ShowDialog()
        Try
            Dim vkk = db.HavaleKarkhane_Kala.Where(Function(w) w.ID = CInt(HavaleKarkhane_form.id_kala)).Select(Function(s) s).FirstOrDefault
            Dim hk = db.HavaleKarkhane.Where(Function(w) w.ID = vkk.ParentID).Select(Function(s) s).FirstOrDefault
            Dim hkr = db.Sefaresh.Where(Function(w) w.ShomareSefaresh = hk.ShomareSefaresh).Select(Function(s) s).FirstOrDefault
            Dim sk = db.Sefaresh_Kala.Where(Function(w) w.ParentID = hkr.ID).Select(Function(s) s).FirstOrDefault
            txtKalaAsli.Text = sk.KalaAsliSazman
            txtCodeKala.Text = sk.CodeKalaAsliSazman
            txtKalaFari.Text = vkk.sharh
            txtvazn.Text = vkk.Vazn

            txtshomarekarkhane.Text = hk.ShomareSefaresh
            txtshomarehavale.Text = hk.ShomareHavale
            txtradifsefaresh.Text = vkk.Radif

            txtnamesefaresh.Text = hk.SahebSefaresh
            txtshakhssefaresh.Text = hk.Marboot_be
            txtSahebOnlineName.Text = hkr.SahebOnlineName
            Try
                ' Comment and Iran code come from the Kala row that matches the order's product
                ' code. A missing row only skips these two boxes.
                Dim binar = db.Kala.Where(Function(w) w.Code = Trim(sk.CodeKalaAsliSazman)).Select(Function(s) s).FirstOrDefault
                txtTozihat.Text = binar.Comment
                txtIranCode.Text = binar.IranCode

            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Validates in a fixed order and stops at the first failure with a message. It then reports a
    ''' repeated tracking code, copies every input into sendValues, flags success and, for stored
    ''' rows, saves the picture before closing.
    ''' </summary>
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs) Handles btn.Click
        If txtKalaAsli.Text = "" Then
            PersianMessageBox_Mhclass.Show("نام کالای اصلی انتخاب نشده است.", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If
        If txtvazn.Text = "" Then
            PersianMessageBox_Mhclass.Show("وزن کل انتخاب نشده است.", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If
        If txtbastebandi.Text = "" Then
            PersianMessageBox_Mhclass.Show("بسته بندی انتخاب نشده است.", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If
        If txtTedadBaste.Text = "" Then
            Dim xx = PersianMessageBox_Mhclass.Show("تعداد بسته انتخاب نشده است.آیا میخواهید ادامه دهید؟", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If
        ' A count of exactly "0" is refused just like an empty count.
        If txtTedadBaste.Text = "0" Then
            Dim xx = PersianMessageBox_Mhclass.Show("تعداد بسته انتخاب نشده است.آیا میخواهید ادامه دهید؟", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If

        ' An empty hscode is stored as "0" rather than refused.
        If txthscode.Text = "" Then
            txthscode.Text = "0"
        End If
        ' Value and insurance amount are required except in the looked-up replacement mode, where
        ' Loaded has disabled those inputs.
        If txtArzesh.Text = "" And Me.Tag <> StringTable.Lookup(135123) Then
            Dim xx = PersianMessageBox_Mhclass.Show("ارزش کالا انتخاب نشده است.", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End If
        If txtMablaghbime.Text = "" And Me.Tag <> StringTable.Lookup(135123) Then
            Dim xx = PersianMessageBox_Mhclass.Show("مبلغ بیمه انتخاب نشده است.", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub

        End If
        If txtRadifBari.Text <> "" Then

            ' A tracking code counts as a duplicate when any Barnameh_Kala row already pairs it
            ' with the same product code. Only then is the stored procedure asked for the
            ' conflicting rows to list.
            Dim duplicateStatusRadifBarbari = db.Barnameh_Kala.Where(Function(w) w.CodeKala = txtCodeKala.Text And w.RadifBarbari = txtRadifBari.Text).Count

            If duplicateStatusRadifBarbari > 0 Then
                Dim duplictaeSistem = db.Sp_MogheyatDuplicate(txtRadifBari.Text).ToList

                Dim Nameduplictae As String = ""
                For Each i In duplictaeSistem
                    ' Appends each conflicting row's tarikhsodoor, ShomareBarname, SerialBarname,
                    ' NameasliKala, Namekalafarei and sabtnahayi status into one line, joined by
                    ' fixed separator text.
                    Nameduplictae = "ﺎﻣ " & Nameduplictae & i.tarikhsodoor & "ﺎﻣ" & i.ShomareBarname & "ﺎﻣ" & i.SerialBarname & "ﺎﻣ" & i.NameasliKala & "ﺎﻣ" & i.Namekalafarei & "ﺎﻣ" & IIf(i.sabtnahayi.Value = True, "ثبت نهایی شده", "پیش نویس") & "ﺎﻣ " & "،" & "ﺎﻣ "
                Next
                Dim res = MsgBox("کد رهگیری " + txtRadifBari.Text + " تکراری می باشد." + vbCrLf + "کالا(های) ثبت شده:" + vbCrLf + Nameduplictae.ToString() + vbCrLf, MsgBoxStyle.YesNo + vbQuestion, "آيا مايليد ادامه عمليات رو داشته باشيد؟")
                ' Yes continues with the save. Any other answer closes the window as a cancel,
                ' with FillDataState False.
                If res = MsgBoxResult.Yes Then

                Else
                    FillDataState = False
                    Me.Close()
                    Exit Sub
                End If

            End If

        End If
        sendValues.KalaAsli = txtKalaAsli.Text
        sendValues.CodeKala = txtCodeKala.Text
        sendValues.KalaFari = txtKalaFari.Text
        sendValues.vazn = txtvazn.Text
        sendValues.Nahai = Ch_nahai.IsChecked
        sendValues.bastebandi = txtbastebandi.Text
        ' The packaging code comes from the Tag, which loadPishfarz, btnBastebandi_Click or the
        ' source record filled; the Text only holds the name.
        sendValues.CodeBasteBandi = txtbastebandi.Tag
        sendValues.TedadBaste = txtTedadBaste.Text
        sendValues.Arzesh = txtArzesh.Text
        sendValues.Mablaghbime = txtMablaghbime.Text
        sendValues.RadifBari = txtRadifBari.Text
        sendValues.RadifSefaresh = txtshomarekarkhane.Text
        sendValues.IranCode = txtIranCode.Text
        sendValues.Tozihat = txtTozihat.Text
        sendValues.ShomareHavaleKarkhane = txtshomarehavale.Text
        sendValues.RadifSefaresh2 = txtradifsefaresh.Text
        sendValues.hscode = txthscode.Text

        Try
            sendValues.MeghdareTabieiLitr = txtMeghdareTabieiLitr.Text
        Catch ex As Exception

        End Try
        Try
            sendValues.VaznMakhsoos = txtVaznMakhsoos.Text.ToString
        Catch ex As Exception

        End Try

        sendValues.ShomareBaskool = txtShomareBaskool.Text
        sendValues.TarikhBaskool = txtTarikhBaskool.Text
        sendValues.Vazn2 = txtvazn2.Text
        sendValues.namesefaresh = txtnamesefaresh.Text
        sendValues.shakhssefaresh = txtshakhssefaresh.Text
        sendValues.ShomareFoolad = txtShomareFoolad.Text
        ' TryParse writes 0 when the text is not a whole number, so "abc" becomes a count of 0
        ' instead of throwing.
        Integer.TryParse(txtContainerCount.Text, sendValues.ContainerCount)
        sendValues.GrossWeight = txtGrossWeight.Text
        sendValues.ContainerType = txtContainerType.Text
        sendValues.ContainerID = txtContainerID.Text

        sendValues.SahebOnlineName = txtSahebOnlineName.Text
        sendValues.ShomareDastoorPooyesh = txtShomareDastoorPooyesh.Text
        sendValues.ShomareHavalePooyesh = txtShomareHavalePooyesh.Text

        ' The container fields are assigned a second time with the same inputs, so the result does
        ' not change; ContainerNumber is always sent back empty.
        sendValues.ContainerNumber = ""
        Integer.TryParse(txtContainerCount.Text, sendValues.ContainerCount)
        sendValues.GrossWeight = txtGrossWeight.Text
        sendValues.ContainerType = txtContainerType.Text
        sendValues.ContainerID = txtContainerID.Text

        ' Both flags are raised before the image save, so a failed save has to lower FillDataState
        ' again in the Catch.
        StatusAdd = True
        FillDataState = True
        Try

            ' Only these two modes write to the database here; all other modes only hand back
            ' sendValues.
            If Me.Tag = "Edit" Or Me.Tag = "Barnameh_Kala_Pooyesh" Then
                Dim pixelFormat As Byte()

                ' A non-empty bi is encoded as PNG bytes, whatever format it was loaded in.
                If IsNothing(bi) Then
                    pixelFormat = Nothing
                Else
                    Dim img As BitmapSource = bi
                    Dim enc As PngBitmapEncoder = New PngBitmapEncoder()
                    enc.Frames.Add(BitmapFrame.Create(img))

                    Using fs As New System.IO.MemoryStream()
                        enc.Save(fs)
                        Dim bytes As Byte() = fs.ToArray()
                        pixelFormat = bytes
                    End Using
                End If
                ' With no image, the stored row's BarIMG is set to Nothing and saved, which
                ' removes any earlier picture. Otherwise the PNG bytes replace it.
                If IsNothing(bi) Then
                    Dim x As Integer  'id Pishnevis
                    If Me.Tag = "Edit" Then
                        x = Barnameh_list.sendValuesKala.ID
                    Else
                        x = PooyeshList.sendValuesKala.ID
                    End If
                    Dim vv = db.Barnameh_Kala.Where(Function(f) f.ID = x).FirstOrDefault
                    vv.BarIMG = Nothing

                    Dim save = db.SaveChanges
                Else
                    Dim x As Integer  'id Pishnevis
                    If Me.Tag = "Edit" Then
                        x = Barnameh_list.sendValuesKala.ID
                    Else
                        x = PooyeshList.sendValuesKala.ID
                    End If
                    Dim vv = db.Barnameh_Kala.Where(Function(f) f.ID = x).FirstOrDefault
                    vv.BarIMG = pixelFormat

                    Dim save = db.SaveChanges
                End If
            End If


        Catch ex As Exception
            ' A failed save leaves the window open with FillDataState False and shows the
            ' exception text.
            FillDataState = False
            Dim xerr = PersianMessageBox_Mhclass.Show(ex.Message, "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End Try

        Me.Close()

    End Sub
    ''' <summary>
    ''' Loads default entry values from the first Pishfarz row: the value into txtArzesh and the
    ''' default packaging by its code. A missing package only skips the packaging fields.
    ''' </summary>
    Protected Sub loadPishfarz()

        Dim upfz = db.Pishfarz.Select(Function(s) s).FirstOrDefault
        txtArzesh.Text = upfz.ArzeshKala.Value
        Try
            Dim cd = db.Package.Where(Function(w) w.Code = upfz.NoveBasteBandi).Select(Function(s) s).FirstOrDefault
            txtbastebandi.Text = cd.name
            txtbastebandi.Tag = cd.Code
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reformats numeric text with thousands separators as it is typed. For example "1234567" has
    ''' its commas stripped, is parsed and becomes "1,234,567", and the caret moves to the end. The
    ''' new text raises the event again, but it formats to the same string, so it settles.
    ''' </summary>
    Private Sub rial_TextChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.TextChangedEventArgs)
        Dim t As TextBox
        t = CType(sender, TextBox)
        If ((t.Text <> String.Empty) And (IsNumeric(t.Text))) Then
            Try
                t.Text = Double.Parse(t.Text.Replace(",", "")).ToString("#,##")
                t.Select(t.Text.Length, 0)
            Catch ex As Exception

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Refuses a keystroke when the last character of the typed text is not a digit, so only digits
    ''' reach the box.
    ''' </summary>
    Protected Sub typeNumber(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs)
        If Not Char.IsDigit(e.Text, e.Text.Length - 1) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Picks a tariff row, copies its value into txtArzesh and chooses a tariff column from
    ''' txtTozihat.Tag. A tariff above 50 is used as a flat insurance amount: for example "1,200"
    ''' parses to 1200, so the box gets "1,200". Otherwise mohasebe computes the amount from the
    ''' tiers.
    ''' </summary>
    Private Sub btnArzeshKala_Click(sender As Object, e As RoutedEventArgs)
        Dim arzeshKalaWindow As New TarifBime_form
        arzeshKalaWindow.Tag = False
        txtMablaghbime.Focus()
        Dim dialogResult As Boolean? = arzeshKalaWindow.ShowDialog()
        If TarifBime_form.IdArzeshKala = "" Or IsNothing(TarifBime_form.IdArzeshKala = "") Then
            Exit Sub
        End If

        Dim arzesh = db.SubTarifBime.Where(Function(w) w.ID = TarifBime_form.IdArzeshKala).Select(Function(s) s).FirstOrDefault()

        txtArzesh.Text = arzesh.ArzeshKala.Value
        If txtTozihat.Tag = StringTable.Lookup(135849) Then
            Dim maininput As Double

            ' A tariff that cannot be parsed counts as 0, which always sends the work to mohasebe.
            Try
                maininput = Double.Parse(arzesh.TarefeGfale.Replace(",", ""))

            Catch ex As Exception
                maininput = 0

            End Try
            If maininput > 50 Then
                txtMablaghbime.Text = arzesh.TarefeGfale
                Exit Sub
            End If
        Else
            Dim maininput As Double

            Try
                maininput = Double.Parse(arzesh.Tarefefale.Replace(",", ""))

            Catch ex As Exception
                maininput = 0

            End Try
            If maininput > 50 Then
                txtMablaghbime.Text = arzesh.Tarefefale
                Exit Sub
            End If

        End If


        mohasebe()
    End Sub

    ''' <summary>
    ''' Recomputes the insurance amount whenever the value box loses focus.
    ''' </summary>
    Private Sub txtArzesh_LostFocus(sender As Object, e As RoutedEventArgs)
        mohasebe()
    End Sub
    ''' <summary>
    ''' Insurance amount from the active TarifBime (Vaziat True). A tier row whose ArzeshKala equals
    ''' the typed value must exist, or an error is shown. When both of its tariffs contain commas,
    ''' the tiers up to that value are summed, using the column chosen by txtTozihat.Tag. Otherwise
    ''' that row's Tarefefale text is copied as it is. Any other failure leaves the box unchanged.
    ''' </summary>
    Protected Sub mohasebe()
        Dim subparentId As Integer
        Dim vazn As TarifBime
        Try
            vazn = db.TarifBime.Where(Function(w) w.Vaziat = True).FirstOrDefault
            subparentId = vazn.Id
            Dim SubTarifBime = (From c In db.SubTarifBime Where c.ArzeshKala = Me.txtArzesh.Text)
            Dim SubTarifBimeMaxValue = SubTarifBime.Where(Function(w) w.ID_Parent = subparentId).OrderByDescending(Function(w) w.ArzeshKala).FirstOrDefault
            If IsNothing(SubTarifBimeMaxValue) Then
                Dim xtxb = MhclassLib.PersianMessageBox_Mhclass.Show("بازه بیمه ای فعال موجود نمیباشد.", "", MsgMhButton.OK, MsgMhIcon.Error)
                Exit Sub
            End If
            If SubTarifBimeMaxValue.Tarefefale.ToString.Contains(",") And SubTarifBimeMaxValue.TarefeGfale.ToString.Contains(",") Then
                If Me.txtTozihat.Tag = StringTable.Lookup(135849) Then
                    Dim Sum As Decimal = 0
                    Try

                        ' Rows are summed in the order the query returns them. A row whose
                        ' TarefeGfale is at least 50 adds that figure flat. The first row under 50
                        ' adds ArzeshKala × tariff / 1000, and each later one adds (ArzeshKala −
                        ' previous row's ArzeshKala) × tariff / 1000. For example tiers 1000 at 2
                        ' and 3000 at 3 give 2 + 6 = 8.
                        Dim tarefeMahdoudiyat = (From c In db.SubTarifBime Where c.ArzeshKala <= Me.txtArzesh.Text And c.ID_Parent = subparentId)
                        Dim min As Decimal = 0
                        Dim x As Decimal
                        Dim check As Boolean = True
                        For Each item In tarefeMahdoudiyat

                            If check = True Then
                                If Convert.ToDecimal(item.TarefeGfale.Replace(",", "")) >= 50 Then
                                    min = item.TarefeGfale.Replace(",", "")
                                Else
                                    min = item.ArzeshKala * item.TarefeGfale.Replace(",", "") / 1000
                                    check = False
                                End If

                            Else
                                If Convert.ToDecimal(item.TarefeGfale.Replace(",", "")) >= 50 Then
                                    min = item.TarefeGfale.Replace(",", "")
                                Else
                                    Dim difference As Decimal
                                    difference = item.ArzeshKala - x
                                    min = difference * item.TarefeGfale.Replace(",", "") / 1000
                                End If
                            End If
                            ' x is updated for flat rows too, so the next difference is always
                            ' measured from the row just before it.
                            x = item.ArzeshKala
                            Sum = Sum + min
                        Next

                    Catch ex2 As Exception
                        ' Any conversion or query failure in the loop shows this message and
                        ' leaves the insurance box as it was.
                        Dim xtxb = MhclassLib.PersianMessageBox_Mhclass.Show("حجم ورودی بیش از حد مجاز است.حجم ورودی را کاهش دهید.", "", MsgMhButton.OK, MsgMhIcon.Information)
                        Exit Sub
                    End Try
                    Try
                        txtMablaghbime.Text = Sum.ToString
                    Catch ex As Exception
                        txtMablaghbime.Text = 0
                    End Try
                Else
                    Dim Sum As Decimal = 0
                    Try
                        ' Same tiered sum but using Tarefefale for every row with no flat amounts:
                        ' the first row uses its full ArzeshKala and later rows use the step from
                        ' the previous row, each times the tariff over 1000.
                        Dim tarefeMahdoudiyat = (From c In db.SubTarifBime Where c.ArzeshKala <= Me.txtArzesh.Text And c.ID_Parent = subparentId)
                        Dim min As Decimal = 0
                        Dim x As Decimal
                        Dim check As Boolean = True
                        For Each item In tarefeMahdoudiyat
                            If check = True Then
                                min = item.ArzeshKala * item.Tarefefale.Replace(",", "") / 1000
                                check = False
                            Else
                                Dim difference As Decimal
                                difference = item.ArzeshKala - x
                                min = difference * item.Tarefefale.Replace(",", "") / 1000

                            End If
                            x = item.ArzeshKala
                            Sum = Sum + min
                        Next

                    Catch ex As Exception
                        Dim xx4 = MhclassLib.PersianMessageBox_Mhclass.Show("حجم ورودی بیش از حد مجاز است.حجم ورودی را کاهش دهید.", "", MsgMhButton.OK, MsgMhIcon.Information)

                        Exit Sub
                    End Try
                    Try
                        txtMablaghbime.Text = Sum.ToString

                    Catch ex As Exception
                        txtMablaghbime.Text = 0
                    End Try
                End If

            Else
                txtMablaghbime.Text = SubTarifBimeMaxValue.Tarefefale
            End If

        Catch ex1 As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills the item from a chosen GarveraMogheyat_Kala line: its parent GarveraMogeyat supplies
    ''' weight and permit number, and the GarveraKala matching the parent's mahsoolcode supplies the
    ''' names and code. Nothing changes unless the viewer reports StatusBack True.
    ''' </summary>
    Private Sub btnSelectMogheyat_Click(sender As Object, e As RoutedEventArgs)
        Dim mf As New FileFooladKarkhane_View
        Dim res As Boolean? = mf.ShowDialog()
        If FileFooladKarkhane_View.StatusBack = True Then
            Dim idpadar = FileFooladKarkhane_View.idback
            Dim mc = db.GarveraMogheyat_Kala.FirstOrDefault(Function(w) w.ID = idpadar)
            Dim ma = db.GarveraMogeyat.FirstOrDefault(Function(w) w.ID = mc.ParentId)
            Dim msm = db.GarveraKala.FirstOrDefault(Function(w) w.mahsool = ma.mahsoolcode)
            txtKalaAsli.Text = msm.kalaasliname
            txtCodeKala.Text = msm.kalaasliCode
            ' CInt rounds the dimensions to whole numbers, so a thickness of 2.6 shows as 3. The
            ' description text is also set as the tooltip, and the box is made read-only while
            ' staying enabled.
            Dim kalafaei = msm.kalafareiname & " " & CInt(mc.zekhamat).ToString & " سانتی متر ارتفاع در " & CInt(mc.arz).ToString & " سانتی متر عرض در " & CInt(mc.tool).ToString
            txtKalaFari.Text = kalafaei

            txtKalaFari.ToolTip = kalafaei
            txtKalaFari.IsEnabled = True
            txtKalaFari.IsReadOnly = True

            txtvazn.Text = ma.vaznkol

            txtTedadBaste.Text = mc.tedadkala

            txtTozihat.Text = "شماره مجوز:" & ma.ShMogeyat & " " & "شماره سفارش:" & mc.ShSefaresh & " " & "شماره اقلام:" & mc.ShItem & " " & CInt(mc.zekhamat).ToString & " سانتی متر ارتفاع در " & CInt(mc.arz).ToString & " سانتی متر عرض در " & CInt(mc.tool).ToString


            ' The permit number of the parent is used as the tracking code, so btn_Click's
            ' duplicate check applies to it.
            txtRadifBari.Text = ma.ShMogeyat


            txtshomarekarkhane.Text = mc.ShSefaresh
            txtnamesefaresh.Text = mc.kargozar

            txtradifsefaresh.Text = mc.ShItem


            Try
                Dim binar = db.Kala.Where(Function(w) w.Code = Trim(msm.kalaasliCode)).Select(Function(s) s).FirstOrDefault
                txtIranCode.Text = binar.IranCode
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub btnReciveBime_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Any second weight other than empty or exactly "0" ticks Ch_nahai. For example "0.0" is not
    ''' the text "0", so it still ticks the box.
    ''' </summary>
    Private Sub txtvazn2_LostFocus(sender As Object, e As RoutedEventArgs)
        If txtvazn2.Text <> "0" And txtvazn2.Text <> "" Then
            Ch_nahai.IsChecked = True
        Else
            Ch_nahai.IsChecked = False
        End If
    End Sub

    ''' <summary>
    ''' Loads a picture file into the Shared bi. Files over 600000 bytes are refused before anything
    ''' is read, and exceptions are swallowed so the current image stays.
    ''' </summary>
    Private Sub btnBarIMG_Click(sender As Object, e As RoutedEventArgs)
        Try
            barImage = New BitmapImage
            Dim s As New OpenFileDialog With {
                       .FileName = "",
                       .DefaultExt = ".jpg",
                       .Filter = "Images|*.bmp;*.jpg;*.gif;*.png;*.tiff"
                     }

            Dim result? As Boolean = s.ShowDialog()
            Dim fisize As Long = New FileInfo(s.FileName).Length
            If fisize > 600000 Then

                Dim smhs = PersianMessageBox_Mhclass.Show("تصویر انتخاب شده حجمی بیشتر از 600 کیلوبایت دارد. لطفا تصویر دیگری را انتخاب کنید.", "", MsgMhButton.OK, MsgMhIcon.Error)
                Exit Sub
            End If

            If result = True Then
                ' The Tag marks that the image was changed in this window, and the show and delete
                ' buttons become visible again.
                btnBarIMG.Tag = "1"
                barImage = ToImage(System.IO.File.ReadAllBytes(s.FileName))
                bi = barImage
                Dim smhc = PersianMessageBox_Mhclass.Show("تصویر با موفقیت بارگزاری شد.", "", MsgMhButton.OK, MsgMhIcon.Information)

                btnDelBarIMG.Visibility = Windows.Visibility.Visible
                btnShowBarIMG.Visibility = Windows.Visibility.Visible


            Else
                btnBarIMG.Tag = "0"
                Return
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Opens the image viewer modally with Tag "1".
    ''' </summary>
    Private Sub btnShowBarIMG_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Dim sw As New ShowImage
        sw.Tag = "1"
        Dim res As Boolean? = sw.ShowDialog
    End Sub

    ''' <summary>
    ''' Clears the Shared image, so the next confirm in the Edit or Barnameh_Kala_Pooyesh mode
    ''' stores Nothing for BarIMG. The show and delete buttons are hidden until a new picture is
    ''' loaded.
    ''' </summary>
    Private Sub btnDelBarIMG_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        barImage = Nothing
        bi = Nothing
        btnBarIMG.Tag = "1"
        Dim smhc = PersianMessageBox_Mhclass.Show("تصویر با موفقیت حذف شد.", "", MsgMhButton.OK, MsgMhIcon.Information)

        btnDelBarIMG.Visibility = Windows.Visibility.Hidden
        btnShowBarIMG.Visibility = Windows.Visibility.Hidden
    End Sub
End Class
