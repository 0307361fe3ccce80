''' <summary>
''' Support view of a bill, opened by Barnameh_list.sabtnahai_Click after its security code: Tag holds
''' the bill's fields joined with "!" in the order of Names, and the window lists them.
''' </summary>
Public Class SupportListBarnameh
    Inherits Window

    Private Shared ReadOnly Names As String() = {"شماره بارنامه", "تاریخ صدور", "ساعت", "ابطال سیستم", "ابطال سازمان", "توضیح ابطال", "زمان ابطال", "شماره اعلام بار", "کد رهگیری حواله", "کد رهگیری بارنامه", "شناسه", "خریدار صورتحساب", "نتیجه مودیان", "نتیجه ابطال مودیان", "سریال بارنامه"}

    Public Sub New()
        Title = "پشتیبانی بارنامه"
        Width = 520
        Height = 480
        FlowDirection = FlowDirection.RightToLeft
        WindowStartupLocation = WindowStartupLocation.CenterScreen
    End Sub

    Private Sub SupportListBarnameh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim values As String() = CStr(Tag).Split("!"c)
        Content = New DataGrid With {.IsReadOnly = True, .ItemsSource = Names.Select(Function(name, i) New With {.Field = name, .Value = If(i < values.Length, values(i), "")}).ToList}
    End Sub

    Private Sub SupportListBarnameh_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Me.Close()
    End Sub
End Class
