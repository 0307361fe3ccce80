Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports MhclassLib

''' <summary>
''' The bills' goods lines that carry a factory (Zob) transfer number, in a range of issue dates,
''' with the Zob transfer print of the selected bill (PrintChap.ZobPrint).
''' </summary>
Public Class HavaleZob
    Dim db As New QuateZaEntities

    Private Sub HavaleZob_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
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

    Private Sub HavaleZob_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim PersianDateNow As New Arash.PersianDate(Now)
        txtTarikhAz.Text = PersianDateNow.AddDays(-30).ToString()
        txtTarikhTa.Text = PersianDateNow.ToString()
        BtnFilter_Click(sender, e)
    End Sub

    Private Sub BtnFilter_Click(sender As Object, e As RoutedEventArgs)
        Dim az As String = txtTarikhAz.Text
        Dim ta As String = txtTarikhTa.Text
        Dim havale As String = txtShomareHavale.Text
        datagrid.ItemsSource = (From k In db.Barnameh_Kala
                                From b In db.Barnameh
                                Where k.ParentID = b.ID And k.ShomareHavaleKarkhane <> "" And k.ShomareHavaleKarkhane.Contains(havale) And
                                    b.TarikhSodoor >= az And b.TarikhSodoor <= ta
                                Order By b.ID Descending
                                Select New With {b.ID, b.ShomareBarnameh, b.TarikhSodoor, k.ShomareHavaleKarkhane, k.RadifSefaresh,
                                    k.KalaFari, k.Vazn, b.NameDriver1, b.FamilyDriver1, b.PelakVasile}).ToList
        lbl1.Content = "تعداد: " + datagrid.Items.Count.ToString
    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As RoutedEventArgs)
        Dim item = datagrid.SelectedItem
        If item Is Nothing Then
            PersianMessageBox_Mhclass.Show("هیچ ردیفی جهت چاپ انتخاب نشده است.", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            Exit Sub
        End If
        PrintChap.ZobPrint(CStr(item.ID))
    End Sub
End Class
