' Window that closes on Escape and, once loaded, replays the Kala click handler when that option
' starts out checked.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class SettingPrint_form
    Inherits System.Windows.Window

    Private db As New QuateZaEntities

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub SettingPrint_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' IsChecked is nullable, and a Nothing value counts as unchecked here, so Kala_Click runs
        ' only for an explicit True.
        If Kala.IsChecked Then Kala_Click(sender, e)
    End Sub

End Class
