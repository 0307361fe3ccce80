Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Remainders of the factory transfers: for each transfer line, its weight less what the bills have
''' loaded against it (HavaleMandeh.Hesab), without cancelled transfers and cancelled bills.
''' </summary>
Public Class MandegiriHavale
    ''' <summary>
    ''' One context serves the window for its lifetime, so every filter run queries through the same
    ''' tracked entities.
    ''' </summary>
    Dim db As New QuateZaEntities

    Private Sub MandegiriHavale_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            ' DragMove throws when the left button is not down; the empty catch ignores that.
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Me.DragMove()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub MandegiriHavale_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' On load both boxes are empty, and Contains("") matches any text, so at first every
        ' transfer is listed.
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        Dim sefaresh As String = txtShomareSefaresh.Text
        Dim havale As String = txtShomareHavale.Text
        ' Both filters are substring matches, and a transfer must satisfy both.
        Dim havaleha = db.HavaleKarkhane.Where(Function(h) h.ShomareSefaresh.Contains(sefaresh) And h.ShomareHavale.Contains(havale)).ToList
        Dim ids = havaleha.Select(Function(h) h.ID).ToList
        Dim shomareha = havaleha.Select(Function(h) h.ShomareHavale).ToList
        Dim kalaha = db.HavaleKarkhane_Kala.Where(Function(k) ids.Contains(k.ParentID)).ToList
        ' Bill lines are tied to transfers by transfer number, not by ID, and bills are then
        ' fetched through each line's ParentID.
        Dim barnamehKala = db.Barnameh_Kala.Where(Function(b) shomareha.Contains(b.ShomareHavaleKarkhane)).ToList
        Dim parentIds = barnamehKala.Select(Function(b) b.ParentID).ToList
        Dim barnameha = db.Barnameh.Where(Function(b) parentIds.Contains(b.ID)).ToList
        datagrid.ItemsSource = HavaleMandeh.Hesab(havaleha, kalaha, barnamehKala, barnameha)
        ' Items.Count is read after ItemsSource is set, so it counts what Hesab returned.
        lbl1.Content = "تعداد: " + datagrid.Items.Count.ToString
    End Sub
End Class
