' A WPF window that, when loaded, reads a five-string tuple from its Tag and parses the first item
' as JSON. It then shows either an error text or two values in text boxes plus a label built from
' JSON fields and the other tuple items. Escape, the image and the button close the window, and
' mouse-down on the rectangles or label drags it. The Tag must be set before the window loads.
Imports System.Windows
Imports System.Windows.Input
Imports Newtonsoft.Json.Linq

Class Tonkillometr

    Dim db As New QuateZaEntities

    Private Sub Barnameh_EditCode_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then

            Me.Close()

        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws when the left button is not down, so the empty catch makes other
            ' clicks do nothing.
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Image_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Me.Close()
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

    Private Sub Barnameh_EditCode_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' A Nothing Tag casts cleanly and is handled below; a Tag of any other type throws here.
        Dim tumpleVal As Tuple(Of String, String, String, String, String) = Me.Tag

        If IsNothing(Me.Tag) Then
            lbl.Content = "به دلیل نقص در اطلاعات ورودی درحال حاضر قادر به محاسبه تاریخچه نمی باشیم."
        Else

            ' Declared without a type, so the key lookups below are late-bound on the parsed
            ' JObject.
            Dim valueData
            Try
                ' Malformed or non-object JSON throws; the window then shows only the error text.
                valueData = JObject.Parse(tumpleVal.Item1)
            Catch ex As Exception
                lbl.Content = "به دلیل نقص در اطلاعات ورودی درحال حاضر قادر به محاسبه تاریخچه نمی باشیم."
                Return
            End Try

            ' A missing key gives "", which fails the "tmam" test and shows the Description
            ' instead.
            Dim status As String = If(valueData("noErrow") Is Nothing, "", valueData("noErrow").ToString)

            If status <> "tmam" Then

                lbl.Content = If(valueData("Description") Is Nothing, "", valueData("Description").ToString)

            Else

                ' Each missing key leaves its text box empty rather than failing.
                txtbar1_rent.Text = If(valueData("bar1_rent") Is Nothing, "", valueData("bar1_rent").ToString)
                txtrmto_rent.Text = If(valueData("rmto_rent") Is Nothing, "", valueData("rmto_rent").ToString)

                ' The label is appended in a fixed order: tuple Item2 and Item3, JSON rmto_bar1,
                ' tuple Item4 and Item5, then JSON bar2_rmto.
                lbl.Content = "کیلومتر صفر رنت  " & tumpleVal.Item2
                lbl.Content += " سال " & tumpleVal.Item3

                lbl.Content += " رنت نوبت اول " & If(valueData("rmto_bar1") Is Nothing, "", valueData("rmto_bar1").ToString)

                lbl.Content += " رفت نوبت اول " & tumpleVal.Item4

                lbl.Content += " رفت نوبت دوم " & tumpleVal.Item5

                lbl.Content += " رنت نوبت دوم " & If(valueData("bar2_rmto") Is Nothing, "", valueData("bar2_rmto").ToString)

            End If

        End If

    End Sub

    Private Sub lbl_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lbl.MouseDown
        Try
            Me.DragMove()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_Click_1(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

End Class
