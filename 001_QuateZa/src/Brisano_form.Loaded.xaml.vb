' Lets the user pick report columns and a sort key through numbered checkboxes and radio buttons,
' save or reload those ticks as a text file, and run a stored procedure filtered by date and time
' whose rows fill the grid. Control names link the three paths: saving writes the names of ticked
' controls, loading looks controls up by those names, and the grid step walks the same names to
' learn which result properties to read from each box's Tag. The query runs on a pool thread, and
' the table is built in a continuation back on the UI thread.
Imports System.IO
Imports JntNum2Text
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Drawing
Imports Microsoft.Win32
Imports System.Data.Entity
Imports System.Windows.Input
Imports System.Threading.Tasks
Imports System.Windows.Controls
Imports NobatClient.Nobat
Imports System.Windows.Controls.Primitives
Imports Arash
Imports Stimulsoft.Base.Localization
Imports QuateZa.PersonnelCollection
Partial Public Class Brisano_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Entity context shared by the window; the grid step calls it from a pool thread.
    ''' </summary>
    Dim db As New QuateZaEntities
    ''' <summary>
    ''' Backs the grid; it is rebuilt on each successful query, so its columns follow the ticks of
    ''' that run.
    ''' </summary>
    Dim dd_data5 As New DataTable("DictionaryEngine")
    Dim objnum As New Num2Text

    Dim tarikh As String = ""
    Dim ID As Long = 0
    Dim newshomare As Long = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' PreviewKeyDown on the window runs before focused child controls see the key, so Escape
        ' closes the window from anywhere in it.
        If e.Key = Key.Escape Then
            Me.Close()
        End If


    End Sub
    Private Sub Brisano_form_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        Dim pdt As New Arash.PersianDate(Now)

        txtTarikhAz.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long
        txtTarikhTa.SelectedDateFormat = Microsoft.Windows.Controls.DatePickerFormat.Long


        ' The window opens on the last 60 days, and the times 00:00 to 23:59 cover the whole of
        ' both end days.
        txtTarikhAz.Text = pdt.AddDays(-60).ToString
        txtTarikhTa.Text = pdt.ToString
        txtSaatAz.Text = "00:00"
        txtSaatTa.Text = "23:59"

    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim SaveFileDialog1 As New SaveFileDialog()


            SaveFileDialog1.DefaultExt = ".hmi" ' Required file extension 
            SaveFileDialog1.Filter = "فایل حمل نقل (.hmi)|*.hmi" ' Optional file extensions
            ' The relative folder resolves against the current working directory and is created so
            ' the dialog can open in it.
            If System.IO.Directory.Exists("Hmlnaghl") = False Then
                Dim di As DirectoryInfo = Directory.CreateDirectory("Hmlnaghl")
            End If

            SaveFileDialog1.InitialDirectory = "Hmlnaghl"
            SaveFileDialog1.Title = "ذخیره تنظیمات"


            Dim result = SaveFileDialog1.ShowDialog()

            If result = True Then
                Try
                    Dim objWriter As StreamWriter
                    Dim fs As FileStream = Nothing
                    ' CreateText replaces an existing file, so the file lists only the names of
                    ' the latest save.
                    objWriter = File.CreateText(SaveFileDialog1.FileName)
                    ' One control name per line, the Q radio buttons first, then each checkbox
                    ' prefix up to its fixed count; with Q3, O2 and M10 ticked, the file holds
                    ' those three lines in that order.
                    For i = 1 To 15
                        Dim rb As Windows.Controls.RadioButton = Me.FindName("Q" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("Q" & i)
                        End If


                    Next
                    For i = 1 To 30
                        Dim rb As Windows.Controls.CheckBox = Me.FindName("O" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("O" & i)
                        End If
                    Next
                    For i = 1 To 21
                        Dim rb As Windows.Controls.CheckBox = Me.FindName("D" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("D" & i)
                        End If
                    Next
                    For i = 1 To 19
                        Dim rb As Windows.Controls.CheckBox = Me.FindName("V" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("V" & i)
                        End If
                    Next
                    For i = 1 To 10
                        Dim rb As Windows.Controls.CheckBox = Me.FindName("F" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("F" & i)
                        End If
                    Next
                    For i = 1 To 10
                        Dim rb As Windows.Controls.CheckBox = Me.FindName("G" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("G" & i)
                        End If
                    Next
                    For i = 1 To 23
                        Dim rb As Windows.Controls.CheckBox = Me.FindName("K" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("K" & i)
                        End If
                    Next
                    For i = 1 To 36
                        Dim rb As Windows.Controls.CheckBox = Me.FindName("M" & i)
                        If rb.IsChecked = True Then
                            objWriter.WriteLine("M" & i)
                        End If
                    Next


                    objWriter.Close()
                    PersianMessageBox_Mhclass.Show("ذخیره با موفقیت انجام شد", "پیغام", MsgMhButton.IconOk, MsgMhIcon.Information)


                Catch ex As Exception
                    ' This inner handler covers writing the file, and the outer one covers setting
                    ' up and showing the dialog.
                    PersianMessageBox_Mhclass.Show("خطا  " & vbCrLf & "ذخیره موفقیت آمیز نبود ", "خطا", MsgMhButton.IconOk, MsgMhIcon.Error)


                End Try
            End If


        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message.ToString, "خطا", MsgMhButton.IconOk, MsgMhIcon.Error)
        End Try
    End Sub

    Private Sub btnload_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim dige As New OpenFileDialog()


            dige.DefaultExt = ".hmi" ' Required file extension 
            dige.Filter = "فایل حمل نقل (.hmi)|*.hmi" ' Optional file extensions
            If System.IO.Directory.Exists("Hmlnaghl") = False Then
                Dim di As DirectoryInfo = Directory.CreateDirectory("Hmlnaghl")
            End If

            dige.InitialDirectory = "Hmlnaghl"
            dige.Title = "ذخیره تنظیمات"


            Dim result = dige.ShowDialog()

            If result = True Then

                Using reader As New StreamReader(dige.FileName)
                    Dim line As String = reader.ReadLine()
                    ' VB compares a string with Nothing as if it were an empty string, so reading
                    ' stops at the end of the file or at the first blank line.
                    While line <> Nothing

                        ' The call is late bound, so each line must name a control that has
                        ' IsChecked; any other name raises an error that ends the load, and the
                        ' lines before it stay applied. Loading only ticks boxes: boxes already
                        ' ticked stay ticked, while ticking a Q radio button unticks the others in
                        ' its group.
                        Dim rb = Me.FindName(line)
                        rb.IsChecked = True
                        line = reader.ReadLine()
                    End While


                End Using
                ' Success is reported on the title label rather than in a message box.
                lblTitle.Content = "پشتیبان ریزی اطلاعات بر روی مسیر :" & dige.FileName.ToString & " با موفقیت انجام شد "
            End If


        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("خطا   " & ex.Message.ToString, "پیغام", MsgMhButton.IconOk, MsgMhIcon.Error)
        End Try
    End Sub

    Private Sub btnGrid_Click(sender As Object, e As RoutedEventArgs)
        ' SelectedDate is nullable; if either picker is empty, the comparison gives Nothing, which
        ' If treats as False, so the query still runs.
        If (txtTarikhAz.SelectedDate > txtTarikhTa.SelectedDate) Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("تاریخ شروع بزرگتر از تاریخ پایان", "", MsgMhButton.IconOk, MsgMhIcon.Error)
        Else
            ' ItemsSource is released first because WPF does not allow Items.Clear while an
            ' ItemsSource is set.
            datagrid.ItemsSource = Nothing
            datagrid.Items.Clear()
            Me.IMGlOADING.Visibility = System.Windows.Visibility.Visible
            Mouse.OverrideCursor = Cursors.Wait

            ' The procedure runs on a pool thread with the filter read here; the continuation runs on
            ' the UI thread through the current synchronization context, so it can update the grid
            ' and controls there.
            Dim az = txtTarikhAz.Text, saatAz = txtSaatAz.Text, ta = txtTarikhTa.Text, saatTa = txtSaatTa.Text, sh1 = txtSh1.Text, sh2 = txtSh2.Text
            Dim rows As List(Of Sp_digitalPrint_Result) = Nothing
            Dim taskgrit = Task.Factory.StartNew(Sub()
                                                     ' Only the date, time and two text filters carry
                                                     ' values, and every other argument is an empty
                                                     ' string. ToList materializes the rows on the pool
                                                     ' thread, so the continuation does no database work.
                                                     rows = db.Sp_digitalPrint("", az, saatAz, ta, saatTa, sh1, sh2, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "").ToList
                                                 End Sub).ContinueWith(Sub(t)
                                                                           If t.IsFaulted Then
                                                                               PersianMessageBox_Mhclass.Show(t.Exception.GetBaseException.Message, "", MsgMhButton.IconOk, MsgMhIcon.Error)
                                                                           Else
                                                                               ' Each ticked box adds the result column named in its Tag, under its caption.
                                                                               dd_data5 = New DataTable("DictionaryEngine")
                                                                               Dim boxes As New List(Of Windows.Controls.CheckBox)
                                                                               ' Each prefix is walked upward until a number has no
                                                                               ' control, unlike the fixed counts used when saving.
                                                                               ' Columns follow prefix order and then number order,
                                                                               ' and the captions of ticked boxes must differ
                                                                               ' because a DataTable does not accept two columns
                                                                               ' with the same name.
                                                                               For Each prefix In {"O", "D", "V", "F", "G", "K", "M"}
                                                                                   Dim i = 1
                                                                                   Do While FindName(prefix & i) IsNot Nothing
                                                                                       Dim box As Windows.Controls.CheckBox = FindName(prefix & i)
                                                                                       If box.IsChecked = True Then
                                                                                           boxes.Add(box)
                                                                                           dd_data5.Columns.Add(CStr(box.Content))
                                                                                       End If
                                                                                       i += 1
                                                                                   Loop
                                                                               Next
                                                                               ' The lowest-numbered ticked Q button wins, and its
                                                                               ' Tag must name a property of the result type; with
                                                                               ' none ticked, rows keep the order the procedure
                                                                               ' returned.
                                                                               Dim order = (From i In Enumerable.Range(1, 15) Let q As Windows.Controls.RadioButton = FindName("Q" & i) Where q.IsChecked = True Select CStr(q.Tag)).FirstOrDefault
                                                                               If order IsNot Nothing Then rows = rows.OrderBy(Function(r) GetType(Sp_digitalPrint_Result).GetProperty(order).GetValue(r)).ToList
                                                                               For Each r In rows
                                                                                   ' Values follow the order of the boxes list, so they
                                                                                   ' line up with the columns; with O2 and D1 ticked,
                                                                                   ' each row is the value of the property named by
                                                                                   ' O2's Tag and then the value named by D1's Tag,
                                                                                   ' with Nothing stored as DBNull.
                                                                                   dd_data5.Rows.Add(boxes.Select(Function(b) If(GetType(Sp_digitalPrint_Result).GetProperty(CStr(b.Tag)).GetValue(r), DBNull.Value)).ToArray)
                                                                               Next
                                                                               datagrid.ItemsSource = dd_data5.DefaultView
                                                                           End If
                                                                           ' These lines run on both the faulted and the
                                                                           ' successful branch, so the loading image and the
                                                                           ' wait cursor are reset either way.
                                                                           Me.IMGlOADING.Visibility = System.Windows.Visibility.Hidden
                                                                           Mouse.OverrideCursor = Nothing
                                                                       End Sub, TaskScheduler.FromCurrentSynchronizationContext())
        End If
    End Sub
End Class
