' Loads a local HTML page into a WebView2 and, once a second, clicks an element inside it and
' copies the script's result into a text box. The shared Points field is written only when the
' window is dismissed: OK stores the text box content and Close stores an empty string. The timer
' starts on Loaded and is stopped on every way out.
Imports System.Threading.Tasks
Imports System.Web
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Threading
Imports Microsoft.Web.WebView2.Core
Public Class showmap
    Dim timer1 As New DispatcherTimer()
    Public Shared Points As String

    Private Sub showmap_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' The page is read from the application's base directory, so the HTML file must be
        ' deployed beside the executable.
        Dim url As String = AppDomain.CurrentDomain.BaseDirectory & "nadiostan.html"
        webView.Source = New Uri(url)

        ' The returned task is discarded; any failure is swallowed inside scr.
        AddHandler timer1.Tick, Sub(sender2, e2)
                                    Dim task1 As Task = scr()
                                End Sub
        timer1.Interval = New TimeSpan(0, 0, 0, 0, 1000)
        timer1.Start()

    End Sub
    Private Sub showmap_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        timer1.Stop()
    End Sub
    Private Async Function scr() As Task

        Try
            Dim script As String = "document.getElementById('csbtn').click();"
            ' This local hides the shared Points, so polling never changes the shared value.
            ' ExecuteScriptAsync returns a JSON-encoded string.
            Dim Points As String = Await webView.CoreWebView2.ExecuteScriptAsync(script)

            If Points <> "" Then
                ' "\n" here is the literal backslash-n of JSON escaping; the quotes added by JSON
                ' encoding are also removed.
                txtShowPointContent.Text = Points.ToString.Replace("\n", "").Replace("""", "").ToString

            End If
        Catch ex As Exception

        End Try


    End Function
    Private Sub ButtonGo_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub webView_NavigationStarting(sender As Object, e As CoreWebView2NavigationStartingEventArgs)

    End Sub
    Private Sub webView_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs)


    End Sub

    Private Sub webView_SourceChanged(sender As Object, e As CoreWebView2SourceChangedEventArgs)
    End Sub
    Private Sub webView_ContentLoading(sender As Object, e As CoreWebView2ContentLoadingEventArgs)

    End Sub

    Private Sub webView_SourceUpdated(sender As Object, e As DataTransferEventArgs)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As RoutedEventArgs)
        txtShowPointContent.Text = ""
        Points = ""

        timer1.Stop()
        Me.Close()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        Points = txtShowPointContent.Text.ToString
        timer1.Stop()
        Me.Close()

    End Sub
End Class
