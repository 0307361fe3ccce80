' Backs up the application's SQL Server database to one or two folders the user picks, from a
' borderless WPF window that runs in one of two modes chosen when it loads. With no Tag the mode
' is ShowLogin: a hard-disk folder is required, and success or closing ends the whole application.
' Any Tag gives ShowEjrai, where success only closes this window. The run button shows a loading
' overlay, then pross builds a timestamped file name from the first ConfigApp and CompanyInf rows
' and sends one BACKUP DATABASE command per folder through the window's Entity Framework context.
Imports System.Data.Entity
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Windows.Threading
Imports MhclassLib

Public Class Backup
    ''' <summary>
    ''' Mode text set once in Login_Loaded, either ShowLogin or ShowEjrai; btnClose_Click, btn_Click
    ''' and pross branch on its exact value.
    ''' </summary>
    Dim Show As String
    ''' <summary>
    ''' Lives as long as the window; pross reads both config tables and runs every backup command
    ''' through it.
    ''' </summary>
    Dim DB As New QuateZaEntities
    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)

        Try
            ' DragMove throws when the primary mouse button is not down, for example on a right
            ' click; the empty Catch ignores that.
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        ' In ShowLogin mode, closing is treated as leaving the program, so it asks first and shuts
        ' down only on Yes.
        If Show = "ShowEjrai" Then
            Me.Close()
        ElseIf Show = "ShowLogin" Then

            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("خروج از برنامه ؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            If result = MessageBoxResult.Yes Then Application.Current.Shutdown()
        End If
    End Sub

    Private Sub Login_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If IsNothing(Tag) Then
            Show = "ShowLogin"
        Else
            Show = "ShowEjrai"
            ShowInTaskbar = True
        End If
        ' Setting True and calling Dispatch at once paints the label red straight away instead of
        ' after the first 400 ms tick.
        _Rs = True
        Dispatch()
        Dim DispatcherTimer As New DispatcherTimer
        AddHandler DispatcherTimer.Tick, AddressOf Dispatch
        DispatcherTimer.Interval = New TimeSpan(0, 0, 0, 0, 400)
        DispatcherTimer.Start()

    End Sub
    ''' <summary>
    ''' Blink state: True means the next Dispatch paints red and flips it to False.
    ''' </summary>
    Private _Rs As Boolean
    Private Sub Dispatch()
        If _Rs = True Then
            lblcolor.Foreground = New SolidColorBrush(Colors.Red)
            _Rs = False

        Else
            lblcolor.Foreground = New SolidColorBrush(Colors.Blue)
            _Rs = True
        End If
    End Sub
    Private Sub Enter_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            ' Enter in a text box runs the same path as the button, passing the key event as its
            ' RoutedEventArgs.
            btn_Click(sender, e)
        End If
    End Sub
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        ' Identical text in both boxes, including both empty, is refused before any work starts.
        If txtflash.Text = txthard.Text Then
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("لطفا مقادیر بکاپ گیری را به صورت جداگانه وارد کنید.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
        Else
            If Show = "ShowLogin" Then
                ' Only ShowLogin demands a hard-disk folder; in ShowEjrai an empty one reaches
                ' pross, where CreateDirectory("") throws and the error text comes back.
                If String.Equals(txthard.Text, "") Then
                    PersianMessageBox_Mhclass.Show("لطفا فولدر دلخواه برای بکاپ را وارد کنید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                    Return
                End If
            End If
            loading.Visibility = Windows.Visibility.Visible
            Windows.Input.Mouse.OverrideCursor = Cursors.Wait

            ' The short pause on a pool thread gives the dispatcher time to draw the overlay and
            ' wait cursor before pross blocks the UI thread.
            Task.Factory.StartNew(Sub()

                                      System.Threading.Thread.Sleep(100)

                                  End Sub) _
                  .ContinueWith(Sub(ca)

                                    ' The continuation is scheduled on the window's
                                    ' synchronization context, so pross and the control updates
                                    ' run on the UI thread. Any exception pross throws becomes the
                                    ' same error text.
                                    Dim temp As String
                                    Try
                                        temp = pross()
                                    Catch ex As Exception
                                        temp = "عملیات با خطا مواجه شده است."
                                    End Try
                                    ' Success ends the program in ShowLogin and only closes the
                                    ' window otherwise; any other result is shown as an error and
                                    ' the overlay and cursor are reset.
                                    If temp = "success" And Show = "ShowLogin" Then
                                        Application.Current.Shutdown()
                                    ElseIf temp = "success" Then
                                        Windows.Input.Mouse.OverrideCursor = Nothing
                                        Me.Close()

                                    Else

                                        Dim rs = PersianMessageBox_Mhclass.Show(temp.ToString, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
                                        loading.Visibility = Windows.Visibility.Hidden
                                        Windows.Input.Mouse.OverrideCursor = Nothing
                                    End If
                                End Sub, TaskScheduler.FromCurrentSynchronizationContext)


        End If
    End Sub
    Public Function pross() As String
        Dim dt As New MD.PersianDateTime.PersianDateTime(Now())
        ' Both tables must hold a row. These lines run before the Try, so a failure here goes to
        ' the caller, which shows the same error text.
        Dim ConfigApp = DB.ConfigApp.Select(Function(x) x).FirstOrDefault
        Dim CompanyInf = DB.CompanyInf.Select(Function(x) x).FirstOrDefault
        ' SazmanCode is padded to seven digits, then cut to seven: 42 gives 0000042, 123456789
        ' gives 1234567. "hh" is a 12-hour clock, so 14:05:09 becomes 02_05_09. The leading
        ' backslash is there because the name is appended directly to a folder path.
        Dim Namefile = "\backup_" & CompanyInf.SazmanCode.ToString.PadLeft(7, "0").Substring(0, 7).ToString + "_" & dt.ToShortDateInt & "_" & Date.Now.ToString("hh_mm_ss") & "_" & ConfigApp.thisDBversion.ToString & ".bak"


        Dim dbName = DB.Database.Connection.Database


        Try

            Dim Backestr = txthard.Text
            ' Switches to SIMPLE recovery, writes a compressed full backup with INIT, which
            ' overwrites any backup sets already in the file, then sets FULL recovery again.
            ' String.Format fills {0} with the database name, and the target path is sent as
            ' @BackupPath.
            Dim query = "Alter DATABASE [" & dbName & "] SET RECOVERY simple WITH NO_WAIT  BACKUP DATABASE [{0}] " _
          & " TO DISK = @BackupPath WITH NOFORMAT,  INIT, NAME = N'ContosoBackup', SKIP, REWIND, NOUNLOAD, COMPRESSION,  STATS = 1" _
           & " ALTER DATABASE [{0}] SET RECOVERY FULL WITH NO_WAIT"
            ' Only the hard-disk folder is created here; the flash folder is used as given.
            If Not System.IO.Directory.Exists(Backestr) Then
                Select Case 0
                    Case 0
                        Dim com As DirectoryInfo = Directory.CreateDirectory(Backestr)
                    Case Else
                        Exit Select
                End Select
            End If
            ' The value is in seconds and applies to the following commands on this context.
            DB.Database.CommandTimeout = 120
            ' SQL Server refuses BACKUP and ALTER DATABASE inside a user transaction, so Entity
            ' Framework must not wrap the command in one.
            Dim [Single] = DB.Database.ExecuteSqlCommand(TransactionalBehavior.DoNotEnsureTransaction, String.Format(query, dbName), New SqlParameter("@BackupPath", Backestr & Namefile))
            ' The flash copy reuses Namefile, so both folders get a file with the same name.
            If Show = "ShowLogin" And Not String.Equals(txtflash.Text, "") Then
                Dim BackestrFlash = txtflash.Text
                Dim queryFlash = "Alter DATABASE [" & dbName & "] SET RECOVERY simple WITH NO_WAIT  BACKUP DATABASE [{0}] " _
          & " TO DISK = @BackupPath WITH NOFORMAT,  INIT, NAME = N'ContosoBackup', SKIP, REWIND, NOUNLOAD, COMPRESSION,  STATS = 1" _
           & " ALTER DATABASE [{0}] SET RECOVERY FULL WITH NO_WAIT"
                Dim SingleFlash = DB.Database.ExecuteSqlCommand(TransactionalBehavior.DoNotEnsureTransaction, String.Format(queryFlash, dbName), New SqlParameter("@BackupPath", BackestrFlash & Namefile))
            End If
            ' The caller treats only the exact text "success" as done.
            If Show = "ShowLogin" And Not String.Equals(txthard.Text, "") Then
                Return "success"
            End If
            If Show = "ShowEjrai" Then
                Return "success"
            End If

        Catch ex As Exception
            Return "عملیات با خطا مواجه شده است."
        End Try

        Try

            ' Reached only when neither Return above fired, that is in ShowLogin mode with an
            ' empty hard-disk path.
            If Show <> "ShowEjrai" And Not String.Equals(txtflash.Text, "") Then
                Dim BackestrFlash = txtflash.Text
                Dim queryFlash = "Alter DATABASE [" & dbName & "] SET RECOVERY simple WITH NO_WAIT  BACKUP DATABASE [{0}] " _
               & " TO DISK = @BackupPath WITH NOFORMAT,  INIT, NAME = N'ContosoBackup', SKIP, REWIND, NOUNLOAD, COMPRESSION,  STATS = 1" _
                & " ALTER DATABASE [{0}] SET RECOVERY FULL WITH NO_WAIT"

                Dim SingleFlash = DB.Database.ExecuteSqlCommand(TransactionalBehavior.DoNotEnsureTransaction, String.Format(queryFlash, dbName), New SqlParameter("@BackupPath", BackestrFlash & Namefile))
                If Show = "ShowEjrai" Then
                    Return "success"
                End If
            End If

        Catch ex As Exception
            Return "عملیات با خطا مواجه شده است."
        End Try
        ' Closes or shuts down here and then returns Nothing, not "success".
        If Show = "ShowEjrai" Then
            Me.Close()
        ElseIf Show = "ShowLogin" Then
            Application.Current.Shutdown()
        End If
    End Function
    Private Sub browshard_Click(sender As Object, e As RoutedEventArgs)

        ' With IsFolderPicker set, FileName holds the chosen folder path, which becomes the target
        ' for the hard-disk backup.
        Dim CommonOpenFileDialog = New CommonOpenFileDialog() With {
           .Title = "فولدر نصب BackUP را انتخاب کنید"
       }

        CommonOpenFileDialog.IsFolderPicker = True
        CommonOpenFileDialog.AllowNonFileSystemItems = False
        CommonOpenFileDialog.Multiselect = False
        CommonOpenFileDialog.ShowPlacesList = True
        CommonOpenFileDialog.EnsureFileExists = True
        CommonOpenFileDialog.EnsurePathExists = True
        Dim InitialDirpath = "C:\"
        CommonOpenFileDialog.DefaultDirectory = InitialDirpath
        CommonOpenFileDialog.InitialDirectory = InitialDirpath
        ' Cancelling leaves the text box unchanged.
        If CommonOpenFileDialog.ShowDialog = CommonFileDialogResult.Ok Then
            Dim path_Db = CommonOpenFileDialog.FileName
            txthard.Text = path_Db
        End If
    End Sub


    Private Sub browsflash_Click(sender As Object, e As RoutedEventArgs)

        ' Same picker as browshard_Click, but it fills the flash-drive box.
        Dim CommonOpenFileDialog = New CommonOpenFileDialog() With {
           .Title = "فولدر نصب BackUP برای حافظه فلش را انتخاب کنید"
       }

        CommonOpenFileDialog.IsFolderPicker = True
        CommonOpenFileDialog.AllowNonFileSystemItems = False
        CommonOpenFileDialog.Multiselect = False
        CommonOpenFileDialog.ShowPlacesList = True
        CommonOpenFileDialog.EnsureFileExists = True
        CommonOpenFileDialog.EnsurePathExists = True
        Dim InitialDirpath = "C:\"
        CommonOpenFileDialog.DefaultDirectory = InitialDirpath
        CommonOpenFileDialog.InitialDirectory = InitialDirpath
        If CommonOpenFileDialog.ShowDialog = CommonFileDialogResult.Ok Then
            Dim path_Db = CommonOpenFileDialog.FileName
            txtflash.Text = path_Db
        End If
    End Sub

    Private Sub Backup_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' PreviewKeyDown tunnels from the window before focused controls see the key, so Left
        ' Ctrl+Left Alt+X quits from anywhere, in either mode and without asking.
        If e.Key = Key.X And Keyboard.IsKeyDown(Key.LeftAlt) And Keyboard.IsKeyDown(Key.LeftCtrl) Then
            Application.Current.Shutdown()
        End If
    End Sub
End Class
