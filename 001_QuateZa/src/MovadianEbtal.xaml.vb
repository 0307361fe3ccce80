' Lists waybill records for a date, time and number range, then revokes their earlier-sent
' invoices through Keysan. On load, the window fills in a 31-day range ending today and calls
' BtnShow1_Click. After a one-second delay, that handler runs Pross on the UI thread. Pross checks
' the range, resets the shared table dt and has setcolumn call Sp_MovadianEbtal, keep the eligible
' rows and map each one into dt, which the grid shows. BtnSend1_Click runs Pross1 the same way,
' and Pross1 hands dt to Fillcolumn. Fillcolumn looks up each row's invoice, sends a revocation
' for stored ones and writes each outcome both into the grid row and into the matching Barnameh
' entity, so setcolumn must have filled dt before any send.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Windows
Imports System.Windows.Input
Imports MD.PersianDateTime
Imports MhclassLib
Imports PersianDate
Public Class MovadianEbtal
    ''' <summary>
    ''' Entity context shared by setcolumn and Fillcolumn. Barnameh entities that Fillcolumn loads
    ''' through it stay tracked, so its SaveChanges calls persist the movadianResultEbtal values
    ''' written to them.
    ''' </summary>
    Dim tarikh As New QuateZaEntities
    ''' <summary>
    ''' Single table reused across searches. It is the grid's ItemsSource and Fillcolumn's input, so
    ''' Pross must clear both its rows and its columns before setcolumn re-adds them.
    ''' </summary>
    Dim dt As New DataTable("Items")
    ''' <summary>
    ''' Win32 virtual-key code for Enter and the keybd_event flags for press (0) and release (2),
    ''' used by Sh to dismiss a message box.
    ''' </summary>
    Const VK_RETURN As Byte = &HD
    Const KEYEVENTF_KEYDOWN As Byte = &H0
    Const KEYEVENTF_KEYUP As Byte = &H2

    ''' <summary>
    ''' Win32 keybd_event, which injects a keystroke into the input stream as if typed. It is
    ''' declared with Byte parameters to match the constants above.
    ''' </summary>
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Byte, ByVal dwExtraInfo As Byte)

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

    End Sub

    ''' <summary>
    ''' Results of the last stored-procedure call, shared across instances. Pross resets it to
    ''' Nothing before each search, and setcolumn reassigns it with a materialised list.
    ''' </summary>
    Public Shared t As IEnumerable(Of Sp_MovadianEbtal_Result) = Nothing
    ''' <summary>
    ''' Hides the base ShowDialog with an overload that takes a ByRef string. It returns
    ''' DialogResult.None without displaying the window.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef nove As String) As System.Windows.Forms.DialogResult

        Return System.Windows.Forms.DialogResult.None

    End Function
    ''' <summary>
    ''' Seeds the search range with a 31-day window ending today and runs the first search at once.
    ''' 31 days is the most Pross accepts.
    ''' </summary>
    Private Sub Barnameh_list_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim _tarikh As New QuateZaEntities

        ' Long format for both pickers; Pross reads their SelectedDate, while setcolumn receives
        ' their Text.
        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "00:00"
        Dim dpcoll = New Arash.PersianDate(Now)

        ' The start date is today's Persian date minus 31 days. Pross then measures 31 days and
        ' passes the check, which rejects only values above 31.
        txtTarikhAz.Text = dpcoll.AddDays(-31).ToString()
        txtTarikhTa.Text = dpcoll.ToString

        Call BtnShow1_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Runs Sp_MovadianEbtal with the raw picker text, time text and the two number bounds. It adds
    ''' the fixed column set to the field dt and appends one row per kept result. The same dt is
    ''' returned, so callers may use either the return value or the field.
    ''' </summary>
    Function setcolumn(txtTarikhAz As String, txtSaatAz As String, txtTarikhTa As String, txtSaatTa As String, az As String, ta As String) As DataTable
        t = tarikh.Sp_MovadianEbtal(txtTarikhAz, txtSaatAz, txtTarikhTa, txtSaatTa, az, ta).ToList

        Dim col1 As New DataColumn("c1")
        Dim col7 As New DataColumn("EshadSazman")
        Dim col3 As New DataColumn("Tarikh")
        Dim col4 As New DataColumn("Saat")
        Dim col2 As New DataColumn("Avalie")
        Dim col12 As New DataColumn("Shomare Torbat")
        Dim col13 As New DataColumn("Karnameh")
        Dim col33 As New DataColumn("mablaghaschantashkhis")
        Dim col68 As New DataColumn("SerialInvoice")
        Dim col8 As New DataColumn("Ershad4")
        Dim col28 As New DataColumn("Codeeqtessadi")
        Dim col5 As New DataColumn("Maliat")
        Dim col21 As New DataColumn("Kodezistekharidar")
        Dim col30 As New DataColumn("Shenasemustaar")
        Dim col19 As New DataColumn("Namekharidar")
        Dim col24 As New DataColumn("Familerahgiri")
        Dim col51 As New DataColumn("Sahabkalabardar_Codemelirahgiri")
        Dim col22 As New DataColumn("Codeposty")
        Dim col16 As New DataColumn("Motorsiklt")
        Dim col20 As New DataColumn("Codemelikharidar")
        Dim col17 As New DataColumn("Mahalemabda")
        Dim col18 As New DataColumn("Mahaliraqsima")
        Dim col23 As New DataColumn("Namerahgiri")
        Dim col25 As New DataColumn("Codemelirahgiri")
        Dim col49 As New DataColumn("Sahebkalabardar_Namerahgiri")
        Dim col50 As New DataColumn("Sahebkalabardar_Familyerahgiri")
        Dim col52 As New DataColumn("Manteqezoroodi")
        Dim col6 As New DataColumn("MaliatKomision")
        Dim col26 As New DataColumn("Nameforoshande")
        Dim col27 As New DataColumn("Codemeliforoshande")
        Dim col29 As New DataColumn("Familyforoshande")
        Dim col31 As New DataColumn("Nameketabeforosh")
        Dim col32 As New DataColumn("Manteqeolshomul")
        Dim col36 As New DataColumn("SafahatHesab")
        Dim col37 As New DataColumn("Avarez")
        Dim col38 As New DataColumn("eydegamaliat")
        Dim col39 As New DataColumn("bargedalat")
        Dim col34 As New DataColumn("Komision")
        Dim col35 As New DataColumn("Komisionpercent")
        Dim col43 As New DataColumn("Jojo")
        Dim col46 As New DataColumn("Bimehkasri")
        Dim col47 As New DataColumn("Bimehkol")
        Dim col41 As New DataColumn("Kartayara")
        Dim col48 As New DataColumn("Radif")
        Dim col57 As New DataColumn("Noealamel")
        Dim col58 As New DataColumn("Noevaseleh")
        Dim col44 As New DataColumn("Hazinejam")
        Dim col9 As New DataColumn("Hazineaza")
        Dim col45 As New DataColumn("Hazineaksar")
        Dim col42 As New DataColumn("Digar")
        Dim col53 As New DataColumn("Manteqekhorooji")
        Dim col56 As New DataColumn("Kol")
        Dim col77 As New DataColumn("Hodoodebargname")
        Dim col59 As New DataColumn("Barcod")
        Dim col40 As New DataColumn("Ameliat")
        Dim col78 As New DataColumn("Hodoodeghayer")
        Dim col81 As New DataColumn("Maliat_arzeshefezodeh")
        Dim col54 As New DataColumn("Mablaghkol")
        Dim col75 As New DataColumn("nooemaliat")
        Dim col69 As New DataColumn("Shenasehdaem")
        Dim col60 As New DataColumn("tarikhtakhvigh1")
        Dim col61 As New DataColumn("tarikhtakhvigh2")
        Dim col70 As New DataColumn("Systemtolid")
        Dim col71 As New DataColumn("Sharhbarnameh")
        Dim col72 As New DataColumn("Sodoornotice")
        Dim col73 As New DataColumn("Notice")
        Dim col79 As New DataColumn("Name")
        Dim col11 As New DataColumn("BarnamehID")
        Dim col80 As New DataColumn("movadianResult")
        Dim col76 As New DataColumn("Hodoodekol")
        Dim col64 As New DataColumn("Tedadedidaar")
        Dim col62 As New DataColumn("tarikhtakhvigh3")
        Dim col63 As New DataColumn("TarikhSodoor")
        Dim col66 As New DataColumn("TarikhKhoroj")

        ' Columns appear in the table in this Add order, not in the order they were declared
        ' above. Adding a name twice throws, which is why Pross clears the columns first.
        dt.Columns.Add(col1)
        dt.Columns.Add(col7)
        dt.Columns.Add(col3)
        dt.Columns.Add(col4)
        dt.Columns.Add(col2)
        dt.Columns.Add(col13)
        dt.Columns.Add(col33)
        dt.Columns.Add(col68)
        dt.Columns.Add(col8)
        dt.Columns.Add(col28)
        dt.Columns.Add(col5)
        dt.Columns.Add(col21)
        dt.Columns.Add(col30)
        dt.Columns.Add(col19)
        dt.Columns.Add(col24)
        dt.Columns.Add(col51)
        dt.Columns.Add(col22)
        dt.Columns.Add(col12)
        dt.Columns.Add(col16)
        dt.Columns.Add(col20)
        dt.Columns.Add(col17)
        dt.Columns.Add(col18)
        dt.Columns.Add(col23)
        dt.Columns.Add(col25)
        dt.Columns.Add(col49)
        dt.Columns.Add(col50)
        dt.Columns.Add(col52)
        dt.Columns.Add(col6)
        dt.Columns.Add(col26)
        dt.Columns.Add(col27)
        dt.Columns.Add(col29)
        dt.Columns.Add(col31)
        dt.Columns.Add(col32)
        dt.Columns.Add(col36)
        dt.Columns.Add(col37)
        dt.Columns.Add(col38)
        dt.Columns.Add(col39)
        dt.Columns.Add(col34)
        dt.Columns.Add(col35)
        dt.Columns.Add(col43)
        dt.Columns.Add(col46)
        dt.Columns.Add(col47)
        dt.Columns.Add(col41)
        dt.Columns.Add(col48)
        dt.Columns.Add(col57)
        dt.Columns.Add(col58)
        dt.Columns.Add(col44)
        dt.Columns.Add(col9)
        dt.Columns.Add(col45)
        dt.Columns.Add(col42)
        dt.Columns.Add(col53)
        dt.Columns.Add(col56)
        dt.Columns.Add(col77)
        dt.Columns.Add(col59)
        dt.Columns.Add(col40)
        dt.Columns.Add(col78)
        dt.Columns.Add(col81)
        dt.Columns.Add(col54)
        dt.Columns.Add(col75)
        dt.Columns.Add(col69)
        dt.Columns.Add(col60)
        dt.Columns.Add(col61)
        dt.Columns.Add(col70)
        dt.Columns.Add(col71)
        dt.Columns.Add(col72)
        dt.Columns.Add(col73)
        dt.Columns.Add(col79)
        dt.Columns.Add(col11)
        dt.Columns.Add(col80)
        dt.Columns.Add(col76)
        dt.Columns.Add(col64)
        dt.Columns.Add(col62)
        dt.Columns.Add(col63)
        dt.Columns.Add(col66)
        Dim myCompanyInf = tarikh.CompanyInf.Select(Function(s) s).FirstOrDefault
        ' Read once per search; only the seller column below uses it.
        Dim _ConfigApp = tarikh.ConfigApp.FirstOrDefault()
        Dim indexCount = 0
        For Each item In t.ToList
            ' A result is kept when EbtalSazman is set, or when it has a non-empty
            ' CodeRahgiriBarnameh and a movadianResult holding neither the "[006]" message nor
            ' "خطا-". Because VB's And and Or evaluate both sides, every operand is computed even
            ' when the outcome is already known.
            If Not item.EbtalSazman And (IsNothing(item.CodeRahgiriBarnameh) Or item.CodeRahgiriBarnameh = "" Or item.movadianResult.Contains("[006]گواهینامه معتبر مالیاتی موجود است.") Or item.movadianResult.Contains("خطا-")) Then
            Else
                Dim dr As DataRow = dt.NewRow()
                indexCount += 1
                ' c1 is a 1-based running count of kept rows, so 3 kept results get "1", "2", "3".
                ' Fillcolumn finds each row by this value.
                dr("c1") = indexCount.ToString
                dr("EshadSazman") = If(IsNothing(item.ShomareBarname), Nothing, item.ShomareBarname)

                ' tarikhsodoor is read as characters 1–4 year, 6–7 month and 9–10 day, so
                ' separators sit at positions 5 and 8. That Persian date becomes a DateTime. A
                ' shorter or non-numeric string throws, and the catch leaves Tarikh empty.
                Try
                    Dim tr As String = item.tarikhsodoor

                    Dim r As New Arash.PersianDate(CInt(Mid(tr, 1, 4)), CInt(Mid(tr, 6, 2)), CInt(Mid(tr, 9, 2)))

                    Dim d As DateTime = r.ToDateTime

                    dr("Tarikh") = d

                Catch ex As Exception
                    dr("Tarikh") = Nothing
                End Try

                dr("Saat") = item.Saat
                dr("Avalie") = 1
                dr("Ershad4") = 1
                Try
                    ' Each row gets a fresh Guid, so this column differs on every search, even for
                    ' the same record.
                    dr("Codeeqtessadi") = Guid.NewGuid
                Catch ex As Exception
                End Try
                dr("Maliat") = Nothing

                Try
                    ' Earlier revocation outcome from the procedure, shown in the grid.
                    dr("Tedadedidaar") = item.movadianResultEbtal
                Catch ex As Exception
                End Try


                Try
                    ' The stored send result. Fillcolumn splits this text on "-" and uses the part
                    ' after the first hyphen as the tax serial to look up.
                    dr("tarikhtakhvigh3") = item.movadianResult
                Catch ex As Exception
                End Try

                Try
                    ' Raw issue-date string. Fillcolumn reuses it both for the invoice ids and for
                    ' the revocation's InvoiceDate.
                    dr("TarikhSodoor") = item.tarikhsodoor
                Catch ex As Exception
                End Try
                Try
                    dr("TarikhKhoroj") = item.ebtaltime
                Catch ex As Exception
                End Try
                Try
                    ' The waybill number is the invoice serial that Fillcolumn builds the
                    ' revocation's uniqueId and InvoiceNumber from.
                    dr("SerialInvoice") = item.ShomareBarname
                Catch ex As Exception
                End Try

                ' Buyer columns depend on kharidarSooratHesab. "حسابی" or empty takes the driver's
                ' name with the fixed code "1111111111". For receiver or sender, a 10-character
                ' national code gives type 1 with first and last name. Any other length gives type
                ' 2, with the joined name in Shenasemustaar and the code in Codeposty; an
                ' 11-character code, for example, takes that branch. Any other value leaves all
                ' these columns unset. An exception such as a Nothing code stops the branch
                ' part-way, and the empty catch keeps the row.
                Try
                    If item.kharidarSooratHesab = "حسابی" Or item.kharidarSooratHesab = "" Then
                        dr("Kodezistekharidar") = "شخصی"
                        dr("Shenasemustaar") = Nothing
                        dr("Namekharidar") = item.NameDriver1
                        dr("Familerahgiri") = item.FamilyDriver1
                        dr("Codeposty") = Nothing
                        dr("Codemelikharidar") = "1111111111"
                    ElseIf item.kharidarSooratHesab = "گیرنده فاکتور" Then
                        If item.CodeMelliGirande.Length = 10 Then
                            dr("Kodezistekharidar") = 1
                            dr("Shenasemustaar") = Nothing
                            dr("Namekharidar") = item.GirandeName
                            dr("Familerahgiri") = item.GirandeFamily
                            dr("Codeposty") = Nothing
                            dr("Codemelikharidar") = item.CodePostiGirande
                        Else
                            dr("Kodezistekharidar") = 2
                            dr("Shenasemustaar") = item.GirandeName & " " & item.GirandeFamily
                            dr("Namekharidar") = Nothing
                            dr("Familerahgiri") = Nothing
                            dr("Codeposty") = item.CodeMelliGirande
                            dr("Codemelikharidar") = Nothing
                        End If

                    ElseIf item.kharidarSooratHesab = "فرستنده فاکتور" Then
                        If item.Sendercodemelli.Length = 10 Then
                            dr("Kodezistekharidar") = 1
                            dr("Shenasemustaar") = Nothing
                            dr("Namekharidar") = item.nameSender
                            dr("Familerahgiri") = item.FamilySender
                            dr("Codeposty") = Nothing
                            dr("Codemelikharidar") = item.SenderCodePosti
                        Else
                            dr("Kodezistekharidar") = 2
                            dr("Shenasemustaar") = item.nameSender & " " & item.FamilySender
                            dr("Namekharidar") = Nothing
                            dr("Familerahgiri") = Nothing
                            dr("Codeposty") = item.Sendercodemelli
                            dr("Codemelikharidar") = Nothing
                        End If

                    End If
                Catch ex As Exception
                End Try

                Try
                Catch ex As Exception
                End Try
                Try
                Catch ex As Exception
                End Try
                ' Same three-way choice of party as above, here filling only the national code
                ' column. An unmatched kind leaves it empty.
                Try
                    If item.kharidarSooratHesab = "حسابی" Or item.kharidarSooratHesab = "" Then
                        dr("Sahabkalabardar_Codemelirahgiri") = item.codemelliDriver1
                    ElseIf item.kharidarSooratHesab = "گیرنده فاکتور" Then
                        dr("Sahabkalabardar_Codemelirahgiri") = item.CodeMelliGirande
                    ElseIf item.kharidarSooratHesab = "فرستنده فاکتور" Then
                        dr("Sahabkalabardar_Codemelirahgiri") = item.Sendercodemelli
                    End If
                Catch ex As Exception
                End Try
                dr("Motorsiklt") = Nothing
                Try
                Catch ex As Exception
                    dr("Codemelikharidar") = Nothing
                End Try
                dr("Mahalemabda") = Nothing
                dr("Mahaliraqsima") = Nothing
                dr("Namerahgiri") = Nothing
                dr("Codemelirahgiri") = Nothing
                dr("Sahebkalabardar_Namerahgiri") = Nothing
                dr("Sahebkalabardar_Familyerahgiri") = Nothing
                dr("Manteqezoroodi") = Nothing
                dr("MaliatKomision") = item.MaliatKomision
                Try

                    ' Seller name is decrypted from ConfigApp.keysanCooperationCode. Any failure,
                    ' including a missing ConfigApp row, leaves it Nothing rather than dropping
                    ' the row.
                    dr("Nameforoshande") = CodingWindows.Decrypt(_ConfigApp.keysanCooperationCode, True)
                Catch ex As Exception
                    dr("Nameforoshande") = Nothing
                End Try

                dr("Codemeliforoshande") = Nothing
                dr("Familyforoshande") = Nothing
                dr("Nameketabeforosh") = item.BanameTozih
                dr("Manteqeolshomul") = 1
                dr("mablaghaschantashkhis") = 2
                dr("SafahatHesab") = "اصلی"
                dr("Avarez") = 1
                dr("eydegamaliat") = 1627
                dr("bargedalat") = 364
                dr("Komision") = item.Komision
                dr("Komisionpercent") = 0
                ' Jojo carries the commission percent only when commission tax is non-zero, so a
                ' zero tax row shows 0 even when a percent is on record.
                If item.MaliatKomision = 0 Then
                    dr("Jojo") = 0
                Else
                    dr("Jojo") = item.komisionPercent
                End If
                dr("Bimehkasri") = item.MaliatKomision
                dr("Bimehkol") = 0
                dr("Kartayara") = 0
                dr("Radif") = Nothing
                dr("Noealamel") = Nothing
                dr("Noevaseleh") = Nothing
                dr("Hazinejam") = 0
                dr("Hazineaza") = Nothing
                dr("Hazineaksar") = 0
                dr("Digar") = 0
                dr("Manteqekhorooji") = 0
                dr("Kol") = 0
                dr("Hodoodebargname") = 0
                dr("Barcod") = Nothing
                dr("Ameliat") = 0
                dr("Hodoodeghayer") = 0
                dr("Maliat_arzeshefezodeh") = Nothing
                ' Total is commission plus its tax, e.g. 1000 + 90 gives 1090.
                dr("Mablaghkol") = item.Komision + item.MaliatKomision
                dr("nooemaliat") = 8
                dr("Shenasehdaem") = Nothing
                dr("tarikhtakhvigh1") = Nothing
                dr("tarikhtakhvigh2") = Nothing
                dr("Systemtolid") = Nothing
                dr("Sharhbarnameh") = Nothing
                dr("Sodoornotice") = Nothing
                dr("Notice") = Nothing
                ' BarnamehID is the key Fillcolumn uses to load the Barnameh entity whose
                ' movadianResultEbtal it updates.
                dr("Name") = item.EbtalSazman
                dr("BarnamehID") = item.barnamehID
                ' Starts empty so that Fillcolumn can append this run's outcome messages to it.
                dr("movadianResult") = Nothing

                Try
                    ' Keeps the buyer kind so it stays visible in the grid.
                    dr("Hodoodekol") = item.kharidarSooratHesab
                Catch ex As Exception
                    dr("Hodoodekol") = ""
                End Try
                dt.Rows.Add(dr)
            End If
        Next
        Return dt
    End Function
#Region "BtnRefresh"
    ''' <summary>
    ''' Rejects a range longer than 31 days by SelectedDate difference. Otherwise it resets t and
    ''' dt, rebuilds the table and binds its default view to the grid. Both SelectedDate values must
    ''' be set, or the subtraction yields Nothing and reading Days throws into the caller's catch.
    ''' </summary>
    Protected Sub Pross()

        Dim ts As TimeSpan = txtTarikhTa.SelectedDate - txtTarikhAz.SelectedDate

        If ts.Days > 31 Then
            PersianMessageBox_Mhclass.Show("بازه زمانی جستجو از 31 روز بیشتر است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub

        Else

            t = Nothing
            dt.Clear()

            dt.Columns.Clear()

            ' An empty number box is sent to the procedure as "*". A filled one is sent as typed.
            Dim A As String = "*"
            Dim B As String = "*"
            If txtazshomare.Text = "" Then

            Else
                A = txtazshomare.Text
            End If

            If txttashomare.Text = "" Then

            Else
                B = txttashomare.Text

            End If

            Dim datasearch As DataTable = setcolumn(txtTarikhAz.Text, txtSaatAz.Text, txtTarikhTa.Text, txtSaatTa.Text, A, B)
            datagrid.ItemsSource = dt.DefaultView

            ' The count comes from the grid after binding, so it equals the number of rows
            ' setcolumn kept.
            lbl1.Content = "تعداد: " + datagrid.Items.Count.ToString

        End If

    End Sub
#End Region

#Region "Rectangel."

    ''' <summary>
    ''' DragMove moves the window while the left button is held. It throws when the primary button
    ''' is not down, and the empty catch absorbs that. The next two drag handlers work the same way.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Closes the window; any exception during closing is ignored.
    ''' </summary>
    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.Close()
        Catch ex As Exception
        End Try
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
#End Region

    Private Sub btnAbort_Click(sender As Object, e As RoutedEventArgs)


    End Sub
#Region "BtnShow"
    ''' <summary>
    ''' The one-second sleep runs on a pool thread. The continuation is scheduled on the UI
    ''' synchronization context, so Pross can touch controls and the busy image and cursor are
    ''' always reset, even after an error.
    ''' </summary>
    Private Sub BtnShow1_Click(sender As Object, e As RoutedEventArgs)
        Me.IMGlOADING.Visibility = Visibility.Visible

        Mouse.OverrideCursor = Cursors.Wait
        Task.Factory.StartNew(Sub() Thread.Sleep(1000)).ContinueWith(Sub()
                                                                         Try
                                                                             Pross()
                                                                         Catch ex As Exception
                                                                             PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                                                         End Try
                                                                         Me.IMGlOADING.Visibility = Visibility.Hidden
                                                                         Mouse.OverrideCursor = Nothing
                                                                     End Sub, TaskScheduler.FromCurrentSynchronizationContext)

    End Sub
#End Region

    ''' <summary>
    ''' Refuses to send when the grid is empty. Otherwise it runs Pross1 after a one-second delay on
    ''' the UI thread, like BtnShow1_Click, and restores the busy image and cursor on both success
    ''' and failure.
    ''' </summary>
    Private Sub BtnSend1_Click(sender As Object, e As RoutedEventArgs)
        If datagrid.Items.Count = 0 Then
            PersianMessageBox_Mhclass.Show("داده ای  برای ارسال وجود ندارد.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub

        Else
            Me.IMGlOADING.Visibility = Visibility.Visible
            Mouse.OverrideCursor = Cursors.Wait
            Task.Factory.StartNew(Sub() Thread.Sleep(1000)).ContinueWith(Sub()
                                                                             Try
                                                                                 Pross1()
                                                                             Catch ex As Exception
                                                                                 Me.IMGlOADING.Visibility = Visibility.Hidden
                                                                                 Mouse.OverrideCursor = Nothing
                                                                                 PersianMessageBox_Mhclass.Show(ex.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                                                             End Try
                                                                             Me.IMGlOADING.Visibility = Visibility.Hidden
                                                                             Mouse.OverrideCursor = Nothing
                                                                         End Sub, TaskScheduler.FromCurrentSynchronizationContext)
        End If
    End Sub
#Region "BtnSend"
    ''' <summary>
    ''' Passes dt with an empty nove, so Fillcolumn appends failures to the rows and shows its
    ''' closing summary.
    ''' </summary>
    Protected Sub Pross1()

        Dim invoiceResultT = Fillcolumn(dt, "", "", "")
        Me.IMGlOADING.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
    End Sub
#End Region
    ''' <summary>
    ''' Revokes the invoice behind each row of dt. nove = "ThreadProc" switches service failures to
    ''' a popup and skips the summary. Any other value appends them to the row's movadianResult. The
    ''' local t declared below hides the shared field t and counts returned invoices, while cr
    ''' counts errors. Every Keysan call is awaited with .Result, which blocks the calling UI thread
    ''' until the service answers.
    ''' </summary>
    Function Fillcolumn(dt As DataTable, nove As String, nove2 As String, invoiceResultT As String) As String

        Dim myCompanyInf = tarikh.CompanyInf.Select(Function(s) s).FirstOrDefault
        Dim _ConfigApp = tarikh.ConfigApp.FirstOrDefault()
        ' Keysan keeps its base address and credentials in shared members, so they must be set
        ' before Login. The credentials are decrypted from CompanyInf.
        Keysan.Baseurl = _ConfigApp.keysanServiceAddress
        Keysan.userName = CodingWindows.Decrypt(myCompanyInf.idmovadian, True)
        Keysan.password = CodingWindows.Decrypt(myCompanyInf.passmovadian, True)
        Dim cr As Integer = 0

        Dim t As Integer = 0
        Dim authModel As Keysan.AuthenticationModel = Keysan.Login().Result
        Dim lstInvoice As New List(Of Keysan.InvoiceRevok)
        Dim myCompanyIn = tarikh.CompanyInf.FirstOrDefault
        ' With no token from the first login, no row is processed; the summary still appears with
        ' both counters at 0.
        If authModel IsNot Nothing AndAlso Not String.IsNullOrEmpty(authModel.Token) Then
            Dim oneInvoice As New Keysan.InvoiceRevok()
            Dim datenowB As New PersianDateTime(Now)
            For Each drr As DataRow In dt.Rows
                ' For a stored result "خطا-" followed by a serial, b(1) is that serial. A value
                ' with no hyphen has no b(1), and the exception reaches the button's catch.
                Dim b As System.Array = drr("tarikhtakhvigh3").ToString().Split("-")
                ' c1 is unique, so this finds drr itself. Results are written through gg.
                Dim gg As DataRow = dt.AsEnumerable.SingleOrDefault(Function(row) row.Field(Of String)("c1") = drr("c1"))
                Dim dla As Long = gg("BarnamehID")
                Dim item As Barnameh = tarikh.Barnameh.Where(Function(s) s.ID = dla).FirstOrDefault()
                ' Credentials are set again and a fresh login is made for each row, so every row's
                ' inquiry uses a new token.
                Keysan.Baseurl = _ConfigApp.keysanServiceAddress
                Keysan.userName = CodingWindows.Decrypt(myCompanyInf.idmovadian, True)
                Keysan.password = CodingWindows.Decrypt(myCompanyInf.passmovadian, True)
                Dim keysan2 As Keysan.AuthenticationModel = Keysan.Login().Result
                ' Looks up the invoice by the tax serial. A Nothing result is reported at the Else
                ' below as a service failure.
                Dim invoiceSt = Keysan.EstelamInvoice(keysan2.Token, b(1).ToString).Result
                If Not invoiceSt Is Nothing Then
                    Dim movadianB As New Movadian()

                    For Each invoiceItem In invoiceSt


                        ' Only an invoice with status 14, or with the stored-in-system title, is
                        ' revoked. Every other status is recorded as an error or a return.
                        If invoiceItem.Status = 14 Or invoiceItem.StatusTitle = "اطلاعات شما در سامانه مودیان ذخیره شده است." Then


                            ' Another login right before the revocation, so the Ebtal call carries
                            ' its own token.
                            Dim keysan11 As Keysan.AuthenticationModel = Keysan.Login().Result
                            Dim lstInvoice1 As New List(Of Keysan.InvoiceRevok)
                            If keysan11 IsNot Nothing AndAlso Not String.IsNullOrEmpty(keysan11.Token) Then
                                Dim oneInvoice1 As New Keysan.InvoiceRevok()
                                Dim datenowB1 As New PersianDateTime(Now)
                                ' The ids Movadian sent the invoice under (MovadianFaktor.Shenase).
                                Dim ids = Shenase(drr("SerialInvoice").ToString, drr("Saat").ToString, drr("TarikhSodoor"), drr("Kartayara"), myCompanyIn)
                                oneInvoice1.uniqueId = ids(0)
                                oneInvoice1.InvoiceNumber = ids(1)
                                ' The issue date is split by the same character positions as in
                                ' setcolumn, converted by PrintChap.MiladiToShamsi and sent with a
                                ' fixed "00:00" time.
                                Dim datePenDing As String = drr("TarikhSodoor")
                                Dim hourPending As String = "00:00"
                                Dim todayMiladi As String = PrintChap.MiladiToShamsi(Mid(datePenDing, 1, 4), Mid(datePenDing, 6, 2), Mid(datePenDing, 9, 2))
                                oneInvoice1.InvoiceDate = todayMiladi & " " & hourPending
                                oneInvoice1.invoiceType = 2
                                oneInvoice1.invoicePattern = 1
                                oneInvoice1.invoiceSubject = 3
                                ' The revocation points at the original invoice through its tax
                                ' serial from the inquiry.
                                oneInvoice1.ReferenceTaxSerialNumber = invoiceItem.TaxSerialNumber
                                oneInvoice1.Description = "IR"
                                lstInvoice1.Add(oneInvoice1)


                                ' Sends a list holding this one revocation, with a fixed reason
                                ' text.
                                Dim cv As List(Of Keysan.InvoiceRevokResult) = Keysan.Ebtal(keysan11.Token, lstInvoice1, "بابت اشتباه ثبتی در اطلاعات فاکتور ابطال می شود").Result
                                If cv Is Nothing Then
                                    If nove = "ThreadProc" Then
                                        PersianMessageBox_Mhclass.Show("سرویس مودیان  اختلال دارد . !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.None)
                                    Else
                                        gg("movadianResult") += "خطا در  دریافت داده از مودیان."
                                    End If
                                Else

                                    ' Only the first result is read. One without a uniqueId adds to
                                    ' cr once. Otherwise status 3 adds to t and stores "خطا-" plus
                                    ' the tax serial, and any other status adds to cr and stores
                                    ' "خطا" plus the description.
                                    For Each M In cv.Take(1)
                                        If IsNothing(M.uniqueId) Then
                                            item.movadianResultEbtal = "خطا"
                                            cr += 1
                                            Dim tarikhm As String = "عدم امکان"
                                            gg("movadianResult") += tarikhm
                                        ElseIf M.status = 3 Then
                                            t += 1

                                            gg("movadianResult") += "خطا-"

                                            gg("movadianResult") += M.taxSerialNumber.ToString()
                                            item.movadianResultEbtal = "خطا-" & M.taxSerialNumber.ToString

                                        Else
                                            cr += 1
                                            Dim mysampa = M.description
                                            gg("movadianResult") += mysampa
                                            item.movadianResultEbtal = "خطا" & M.description
                                        End If
                                        ' Persists movadianResultEbtal for the Barnameh entity
                                        ' loaded above.
                                        tarikh.SaveChanges()
                                        cv.Clear()
                                    Next
                                End If
                            End If
                        Else
                            ' This exact title counts toward t and stores "خطا-" plus the title.
                            ' Any other title counts toward cr and stores "خطا" plus the title.
                            If invoiceItem.StatusTitle.ToString() = "بدون ارسال شده است ." Then
                                item.movadianResultEbtal = "خطا-" & invoiceItem.StatusTitle.ToString()
                                t += 1
                                Dim mysampa = item.movadianResultEbtal
                                gg("movadianResult") += mysampa
                            Else
                                item.movadianResultEbtal = "خطا" & invoiceItem.StatusTitle.ToString()
                                cr += 1
                                Dim mysampa = item.movadianResultEbtal
                                gg("movadianResult") += mysampa

                            End If
                            ' A failed save is ignored, so the grid can show a result that was
                            ' never stored.
                            Try
                                tarikh.SaveChanges()
                            Catch ex As Exception
                            End Try
                        End If
                        ' One popup per returned invoice. Sh, started with 3, presses Enter after
                        ' three seconds to close it. If the user closes it first, Interrupt wakes
                        ' Sh's sleep and it returns without sending a key.
                        Try
                            Dim showsMassege = New System.Threading.Thread(AddressOf Sh)
                            showsMassege.Start(3)
                            MsgBox("سریال فاکتور " + drr("SerialInvoice") + " ابطال شد." + vbCrLf + vbCrLf + gg("movadianResult"), MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading)
                            showsMassege.Interrupt()
                        Catch ex As Exception
                        End Try
                    Next
                Else
                    ' A Nothing inquiry result counts toward neither counter; it only adds the
                    ' service-error text or shows the popup.
                    If nove = "ThreadProc" Then
                        PersianMessageBox_Mhclass.Show("سرویس مودیان  اختلال دارد . !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                    Else
                        gg("movadianResult") += "خطا در  دریافت داده از مودیان."
                    End If
                End If
            Next
        End If
        datagrid.Focus()
        If nove = "ThreadProc" Then
        Else


            ' Total is the grid row count, t is the returned count and cr the error count. Rows
            ' whose inquiry failed appear only in the total.
            Dim mm As String = ""
            mm = mm + "تعداد کل: " & datagrid.Items.Count.ToString & vbCrLf
            mm = mm + "تعدا برگشت خورده: " & t.ToString & vbCrLf
            mm = mm + "تعدادفاکتور باخطا: " & cr.ToString & vbCrLf

            PersianMessageBox_Mhclass.Show(mm.ToString(), "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.None)
            Dim ff = datagrid.Focus()
        End If
    End Function
    ''' <summary>
    ''' Sh waits m seconds. For a nonzero m it then sends an Enter key-down and key-up. With 0, or
    ''' when interrupted during the wait, it only returns.
    ''' </summary>
    Private Sub Sh(ByVal m As Object)
        Try
            Thread.Sleep(CInt(m) * 1000)
        Catch ex As ThreadInterruptedException
            Return
        End Try
        If CInt(m) <> 0 Then
            keybd_event(VK_RETURN, 0, KEYEVENTF_KEYDOWN, 0)
            keybd_event(VK_RETURN, 0, KEYEVENTF_KEYUP, 0)
        End If
    End Sub
End Class
