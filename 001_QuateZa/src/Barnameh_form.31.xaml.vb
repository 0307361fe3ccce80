' Drives a WPF window that fills a new allClasses.BarnamehMahane object from state held on
' StartUp_Form, binds it to the Barnameh panel and then hides StartUp_Form. One click handler
' shared by six buttons checks the connection and then picks a path by
' StartUp_Form.SelectedRadGhabz: 0 queries the service and may fetch a new number, while 1 copies
' from the first ListBargiris entry. It then shows the clicked button's image in listoption and
' rebuilds sensitivityCombo through DeterminLevel. Two date pickers stay linked through the
' _syncingDates flag, and the sensitivity drop-down disables entries by NewFlag when
' SelectedRadGhabz is 0.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports QuateZa.GhabzhaView
Imports QuateZa.SazmanService
Imports Stimulsoft.Report
Imports Xceed.Wpf.Toolkit.Core.Converters

Public Class Barnameh_form

    Public dt2 As DataTable
    Public dt3 As DataTable
    Public shomareh_ticket As String
    ''' <summary>
    ''' True only while one date handler writes into the other picker, so the change event that
    ''' write causes returns early instead of writing back; picking the 10th in Teshkil sets Eelan
    ''' to the 8th, and the Eelan handler then skips copying the 8th back.
    ''' </summary>
    Private _syncingDates As Boolean
    Private Sub Barnameh_form_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim dsObjects As New ConsumerServicesController
        ' Enumerable.Range(0, 11) yields the eleven values 0 through 10, so both combos offer
        ' 0–10.
        combo1.ItemsSource = Enumerable.Range(0, 11)
        combo2.ItemsSource = Enumerable.Range(0, 11)


    End Sub

    Private Sub datePickerTarikhEelan_OnSelectedDateChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles datePickerTarikhEelan.OnSelectedDateChanged
        ' With SelectedRadGhabz 0 the two pickers are independent and Teshkil stays editable; any
        ' other value makes Teshkil follow this picker and locks it.
        If StartUp_Form.SelectedRadGhabz = 0 Then

            datePickerTarikhTeshkil.IsEnabled = True

        Else
            If Not _syncingDates Then
                _syncingDates = True
                Try
                    ' Copies the first newly selected date, so AddedItems must hold at least one
                    ' entry; the raised flag stops the Teshkil handler from then moving this
                    ' picker two days back.
                    datePickerTarikhTeshkil.SelectedDate = e.AddedItems(0)
                Finally
                    _syncingDates = False
                End Try
            End If
            datePickerTarikhTeshkil.IsEnabled = False
        End If
    End Sub

    Private Sub datePickerTarikhTeshkil_OnSelectedDateChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles datePickerTarikhTeshkil.OnSelectedDateChanged
        ' Returns at once when the change came from the Eelan handler copying its date here.
        If _syncingDates Then Exit Sub
        _syncingDates = True
        Try
            ' Places Eelan two days before Teshkil, e.g. Teshkil on the 15th gives Eelan the 13th;
            ' the Finally clears the flag even if this assignment throws, otherwise every later
            ' date change would be ignored.
            datePickerTarikhEelan.SelectedDate = datePickerTarikhTeshkil.SelectedDate.AddDays(-2)
        Finally
            _syncingDates = False
        End Try
    End Sub

    Private Async Sub btn_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_1.Click, btn_2.Click, btn2_1.Click, btn2_2.Click, btn_3.Click, btn_4.Click
        ' sender stays typed as Object, so .Name is resolved by late binding at run time; it is
        ' one of the six buttons in the Handles list.
        Dim btn = sender
        Dim btnimageName As String = btn.Name

        Dim imag As New Image
        Dim NewBarnameh As New allClasses.BarnamehMahane
        ' اگر کارت هوشمند انتخاب شده بود

        ' اگر ارتباط برقرار نباشد
        If Await ConnectionisOk() = False Then Exit Sub
        ' Path 0: when the service check returns False, IsrequestNarvan(Ticket_) must pass or the
        ' click ends with nothing shown; a new number is then requested and NoeBarnameh set to 0.
        If StartUp_Form.SelectedRadGhabz = 0 Then '' اگر نوع بارنامه ی عادی انتخاب شده باشد
            ' اگر کارت هوشمند انتخاب شده بود
            With StartUp_Form



                ' اگر بارنامه وجود نداشته باشد
                If Await ConnectToSazmanService.IsNewBarnameh_Az_Sazman(StartUp_Form.CodeEghtesadi, .GhabzId, StartUp_Form.ShomarehGhabz, .ShenaseGhabz,
                                           .Parvaneh.DriverNo, .Parvaneh.PelakCarId, .Parvaneh.tblGhabez.FirstOrDefault.NumberFish) = False Then
                    ' اگر اطلاعات بگروه خالی باشد
                    If IsrequestNarvan(Ticket_) = False Then Exit Sub

                    ' The number returned by the service goes into ShomarehBarname, not into
                    ' NewBarnameh.
                    ShomarehBarname = Await ServiceName.RequestNewShomarehBarnamehAsync(StartUp_Form.RequestId, .GhabzId,
                                                                                        StartUp_Form.RequestType)

                    NewBarnameh.NoeBarnameh = 0

                Else ' اگر بارنامه وجود داشته باشد

                End If

                ' Copied from StartUp_Form whichever way the service check went.
                NewBarnameh.Shomareh_Ghabz = .ShomarehGhabz
                NewBarnameh.Ghabz_Id = .GhabzId
                NewBarnameh.NoeGhabz = .NoeGhabz
            End With

        ElseIf StartUp_Form.SelectedRadGhabz = 1 Then
            '' اگر بارنامه ی عادی انتخاب نشده باشد و بارنامه ی تنفرق انتخاب شده باشد


            If StartUp_Form.AddBarRequestId = 0 AndAlso StartUp_Form.ListBargiris.Any Then
                ' اگر اطلاعات بگروه خالی باشد
                NewBarnameh.DriverNo = StartUp_Form.ListBargiris(0).KartVahed_Id
                ' Only the first ListBargiris entry is read; NoeBarnameh is 2 here against 0 on
                ' the other path, and when AddBarRequestId is non-zero or the list is empty these
                ' fields keep their defaults.
                NewBarnameh.CarId = StartUp_Form.ListBargiris(0).CarId
                NewBarnameh.NumberFish = StartUp_Form.ListBargiris(0).ShomareFish
                NewBarnameh.CodeEghtesadi = StartUp_Form.CodeEghtesadi
                NewBarnameh.NoeBarnameh = 2
                NewBarnameh.Shomareh_Ghabz = StartUp_Form.ListBargiris(0).ShomareGhabz
                NewBarnameh.Ghabz_Id = StartUp_Form.ListBargiris(0).GhabzId
                NewBarnameh.NoeGhabz = StartUp_Form.ListBargiris(0).NoeGhabz
            ElseIf StartUp_Form.AddBarRequestId <> 0 Then


            End If

        End If


        For Each item In sensitivityCombo.Items
            Dim t = CType(item, ComboBoxItem)
            t.IsEnabled = True
        Next
        sensitivityCombo.SelectedItem = sensitivityCombo.Items(0)
        ' Set on both paths after the path-specific fields, then the finished object becomes the
        ' Barnameh panel's DataContext.
        NewBarnameh.ShomarehNobat = ShomarehNobat
        NewBarnameh.TarikhNobat = TarikhKarkardKarbar
        Barnameh.DataContext = NewBarnameh


        ' Maps the sender's name to that same button's NewImage; each name in the Handles list has
        ' a case, and any other name would leave imag.Source empty.
        Select Case btnimageName
            Case "btn_1"
                imag.Source = btn_1.NewImage.Source
            Case "btn_2"
                imag.Source = btn_2.NewImage.Source
            Case "btn_3"
                imag.Source = btn_3.NewImage.Source
            Case "btn_4"
                imag.Source = btn_4.NewImage.Source
            Case "btn2_1"
                imag.Source = btn2_1.NewImage.Source
            Case "btn2_2"
                imag.Source = btn2_2.NewImage.Source
        End Select
        Dim customersComboData = New ComboBoxItem() With {
            .IsEnabled = True,
            .Content = imag
        }

        ' listoption gets a one-item list, so Items(0) below always exists and the clicked image
        ' is preselected.
        Dim listvo = New List(Of ComboBoxItem)()
        listvo.Add(customersComboData)
        listoption.ItemsSource = listvo

        listoption.SelectedItem = listoption.Items(0)
        Barnameh.Visibility = Windows.Visibility.Visible
        ' A new empty list clears DataGridzabt; DeterminLevel then refills sensitivityCombo, and
        ' StartUp_Form is hidden last.
        Dim dataReNew As New List(Of ItemBaskol)
        DataGridzabt.ItemsSource = dataReNew
        DeterminLevel()
        StartUp_Form.Visibility = Windows.Visibility.Hidden
    End Sub




    ''' <summary>
    ''' Casts sender to Image, which throws InvalidCastException for any other sender type, and
    ''' appends another wrapping item to combobox on every click.
    ''' </summary>
    Private Sub btn_Case3_1_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btn_Case3_1.Click
        Dim btn As Image = sender


        Dim customersComboData = New ComboBoxItem() With {
            .IsEnabled = True, .Content = btn
        }

        combobox.Items.Add(customersComboData)

    End Sub

    ''' <summary>
    ''' Same steps as btn_Case3_1_Click, for the btn_Case3 element.
    ''' </summary>
    Private Sub btn_Case3_Click(sender As Object, e As RoutedEventArgs) Handles btn_Case3.Click
        Dim btn As Image = sender


        Dim customersComboData = New ComboBoxItem() With {
            .IsEnabled = True, .Content = btn
        }

        combobox.Items.Add(customersComboData)

    End Sub


    ''' <summary>
    ''' zed() runs only once both combo1 and combo2 have a selection, whichever drop-down closes
    ''' last; closing one while the other is still empty does nothing.
    ''' </summary>
    Private Sub combo1_DropDownClosed(sender As Object, e As EventArgs) Handles combo1.DropDownClosed
        If combo1.SelectedIndex <> -1 AndAlso combo2.SelectedIndex <> -1 Then zed()
    End Sub

    Private Sub combo2_DropDownClosed(sender As Object, e As EventArgs) Handles combo2.DropDownClosed
        If combo1.SelectedIndex <> -1 AndAlso combo2.SelectedIndex <> -1 Then zed()

    End Sub


    ''' <summary>
    ''' Description is editable only while radtond1 is checked; the Unchecked handler below turns it
    ''' off again.
    ''' </summary>
    Private Sub radtond1_Checked(sender As Object, e As RoutedEventArgs) Handles radtond1.Checked
        Description.IsEnabled = True
    End Sub

    Private Sub radtond1_Unchecked(sender As Object, e As RoutedEventArgs) Handles radtond1.Unchecked
        Description.IsEnabled = False
    End Sub


    ''' <summary>
    ''' Runs FilterSazmaniList on every text change in FilterSazmani.
    ''' </summary>
    Private Sub FilterKalaList_txt(sender As Object, e As TextChangedEventArgs) Handles FilterSazmani.TextChanged
        FilterSazmaniList()
    End Sub

    Private Sub FilterSazmaniList()
    End Sub

    Private Sub DeterminLevel()

        ' Keeps only levels whose NoaeBarnameh_ is 0.
        Dim Listsensitivitylvl = StartUp_Form.GetListsensitivitylvl.Where(Function(p) p.NoaeBarnameh_ = 0)

        ' ItemsSource receives the LINQ query itself, so the filter and the projection into
        ' ItemBaskol (Name as content, Id, NewFlag) run when the combo enumerates it, not here.
        sensitivityCombo.ItemsSource =
            From iteml In Listsensitivitylvl
            Let nameBaskol = iteml.Name,
                id = iteml.Id,
                NewF = iteml.NewFlag
            Select New ItemBaskol With {.content = nameBaskol,
                                        .Id = id,
                                        .NewFlag = NewF}

    End Sub

    Private Sub sensitivityCombo_Loaded(sender As Object, e As RoutedEventArgs) Handles sensitivityCombo.Loaded

    End Sub

    ''' <summary>
    ''' Only with SelectedRadGhabz 0: entries with NewFlag 2 or more are disabled and the rest
    ''' enabled, so NewFlag 1 stays selectable and 3 does not; in other modes each entry keeps its
    ''' current IsEnabled.
    ''' </summary>
    Private Sub sensitivityCombo_DropDownOpened(sender As Object, e As EventArgs) Handles sensitivityCombo.DropDownOpened
        If StartUp_Form.SelectedRadGhabz = 0 Then

            For Each item In sensitivityCombo.Items
                Dim t = CType(item, ItemBaskol)
                If 2 <= t.NewFlag Then

                    t.IsEnabled = False
                Else
                    t.IsEnabled = True
                End If
            Next


        End If
    End Sub
End Class
