' Two click handlers switch the window between a Kala and a Nafti report setup: each sets the
' fifteen controls K21 through K35 and the labels lbl1 to lbl3 to one visibility, then passes the
' matching EnumReport value to LoadC. A control added to one list must also go in the other, or it
' keeps whatever state the previous click left.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading
Imports QuateZa.Class_All


Partial Public Class SettingPrint_form
    Inherits Window

    ''' <summary>
    ''' Hidden, unlike Collapsed, keeps each control's layout space, so the rest of the form does
    ''' not shift when switching.
    ''' </summary>
    Private Sub Kala_Click(sender As Object, e As RoutedEventArgs)
        K21.Visibility = Visibility.Hidden
        K22.Visibility = Visibility.Hidden
        K23.Visibility = Visibility.Hidden
        K24.Visibility = Visibility.Hidden
        K25.Visibility = Visibility.Hidden
        K26.Visibility = Visibility.Hidden
        K27.Visibility = Visibility.Hidden
        K28.Visibility = Visibility.Hidden
        K29.Visibility = Visibility.Hidden
        K30.Visibility = Visibility.Hidden
        K31.Visibility = Visibility.Hidden
        K32.Visibility = Visibility.Hidden
        K33.Visibility = Visibility.Hidden
        K34.Visibility = Visibility.Hidden
        K35.Visibility = Visibility.Hidden
        lbl1.Visibility = Visibility.Hidden
        lbl2.Visibility = Visibility.Hidden
        lbl3.Visibility = Visibility.Hidden
        ' Visibility changes come first, so LoadC runs with these controls already hidden.
        LoadC(EnumReport.Factor_Kala)
    End Sub
    ''' <summary>
    ''' Shows exactly the eighteen controls that Kala_Click hides.
    ''' </summary>
    Private Sub Nafti_Click(sender As Object, e As RoutedEventArgs)
        K21.Visibility = Visibility.Visible
        K22.Visibility = Visibility.Visible
        K23.Visibility = Visibility.Visible
        K24.Visibility = Visibility.Visible
        K25.Visibility = Visibility.Visible
        K26.Visibility = Visibility.Visible
        K27.Visibility = Visibility.Visible
        K28.Visibility = Visibility.Visible
        K29.Visibility = Visibility.Visible
        K30.Visibility = Visibility.Visible
        K31.Visibility = Visibility.Visible
        K32.Visibility = Visibility.Visible
        K33.Visibility = Visibility.Visible
        K34.Visibility = Visibility.Visible
        K35.Visibility = Visibility.Visible
        lbl1.Visibility = Visibility.Visible
        lbl2.Visibility = Visibility.Visible
        lbl3.Visibility = Visibility.Visible
        LoadC(EnumReport.Factor_Nafti)
    End Sub

End Class
