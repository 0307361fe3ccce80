Imports MhclassLib

''' <summary>
''' Opened by PooyeshList (Ctrl+Q) for a finally registered bill without a tracking code: Tag holds the
''' bill's ID, and the window saves the tracking code typed for it in Barnameh.CodeRahgiriBarnameh.
''' </summary>
Public Class Barnameh_EditCode
    Inherits Window

    ''' <summary>
    ''' One context serves both Loaded and the save, so the row read for display is the same tracked
    ''' entity that btnSave_Click changes.
    ''' </summary>
    Dim db As New QuateZaEntities
    Dim lblBarnameh As New Label
    Dim txtCodeRahgiri As New TextBox With {.Margin = New Thickness(4)}
    Dim btnSave As New Button With {.Content = "ذخیره", .Margin = New Thickness(4), .Width = 80}

    ''' <summary>
    ''' Lays out the label, text box and save button top to bottom, right to left.
    ''' </summary>
    Public Sub New()
        Title = "کد رهگیری بارنامه"
        SizeToContent = SizeToContent.WidthAndHeight
        MinWidth = 320
        FlowDirection = FlowDirection.RightToLeft
        WindowStartupLocation = WindowStartupLocation.CenterScreen
        Dim panel As New StackPanel With {.Margin = New Thickness(8)}
        panel.Children.Add(lblBarnameh)
        panel.Children.Add(txtCodeRahgiri)
        panel.Children.Add(btnSave)
        Content = panel
        AddHandler btnSave.Click, AddressOf btnSave_Click
    End Sub

    ''' <summary>
    ''' Tag must already hold the bill's ID when the window shows; CLng converts it, and the box is
    ''' prefilled with any existing code.
    ''' </summary>
    Private Sub Barnameh_EditCode_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim id As Long = CLng(Tag)
        Dim bar = db.Barnameh.Where(Function(b) b.ID = id).FirstOrDefault
        lblBarnameh.Content = "شماره بارنامه : " & bar.ShomareBarnameh & " - سریال بارنامه : " & bar.SerialBarnameh
        txtCodeRahgiri.Text = bar.CodeRahgiriBarnameh
        txtCodeRahgiri.Focus()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs)
        ' Blank or whitespace input leaves the window open and writes nothing.
        If txtCodeRahgiri.Text.Trim = "" Then Exit Sub
        Dim id As Long = CLng(Tag)
        ' The trimmed text replaces any earlier code before SaveChanges commits it.
        db.Barnameh.Where(Function(b) b.ID = id).FirstOrDefault.CodeRahgiriBarnameh = txtCodeRahgiri.Text.Trim
        db.SaveChanges()
        PersianMessageBox_Mhclass.Show("کد رهگیری ذخیره شد", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
        Close()
    End Sub

    ''' <summary>
    ''' Escape closes without saving.
    ''' </summary>
    Private Sub Barnameh_EditCode_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub
End Class
