' Edits a single stored row of checkbox defaults through Entity Framework. On load, the first row
' is copied into the checkboxes. The Click handler writes the checkboxes back to that row, or
' inserts a new row when none can be updated, then shows a confirmation and closes the window.
Imports System.Drawing.Printing
Imports System.Web
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Interop
Imports QuateZa.EnumClass
Imports Stimulsoft.Base
Imports Stimulsoft.Report
Imports System.Windows.Controls.Primitives
Imports MhclassLib
Partial Public Class PishfarzCopyBarnameh_form
    ''' <summary>
    ''' One context lives as long as the form, so the row queried in btn_Click is tracked and
    ''' SaveChanges persists the edits to it.
    ''' </summary>
    Dim quatezacontext As New QuateZaEntities
    Private Sub btn_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' With an empty table FirstOrDefault returns Nothing and the next assignment throws,
            ' so the Catch branch adds a fresh row instead.
            Dim _Pishfarz1 = quatezacontext.PishfarzCopyBarnameh.Select(Function(u) u).FirstOrDefault
            _Pishfarz1.Driver1 = Driver1.IsChecked
            _Pishfarz1.Driver2 = Driver2.IsChecked
            _Pishfarz1.Sender = Ch_Sender.IsChecked
            _Pishfarz1.Receiver = Receiver.IsChecked
            ' The two commission flags are kept opposite, and only komisionBarnamehGhabli decides
            ' them; the KomisionPishfarzha checkbox is never read here.
            If komisionBarnamehGhabli.IsChecked Then
                _Pishfarz1.komisionBarnamehGhabli = True
                _Pishfarz1.KomisionPishfarzha = False
            Else
                _Pishfarz1.komisionBarnamehGhabli = False
                _Pishfarz1.KomisionPishfarzha = True
            End If
            Dim s = quatezacontext.SaveChanges
            Dim msg As String = PersianMessageBox_Mhclass.Show("اطلاعات ثبت شد !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.None)
            ' The window closes only when the returned string matches vbOK.
            If msg = vbOK Then
                Me.Close()
            End If
        Catch ex As Exception

            Dim Pishfarz1 As New PishfarzCopyBarnameh
            Pishfarz1.Driver1 = Driver1.IsChecked
            Pishfarz1.Driver2 = Driver2.IsChecked
            Pishfarz1.Sender = Ch_Sender.IsChecked
            Pishfarz1.Receiver = Receiver.IsChecked
            ' These mirror the Try branch, so any change to the saved fields must be made in both
            ' places.
            If komisionBarnamehGhabli.IsChecked Then
                Pishfarz1.komisionBarnamehGhabli = True
                Pishfarz1.KomisionPishfarzha = False
            Else
                Pishfarz1.komisionBarnamehGhabli = False
                Pishfarz1.KomisionPishfarzha = True
            End If
            quatezacontext.PishfarzCopyBarnameh.Add(Pishfarz1)
            Dim s = quatezacontext.SaveChanges

            Dim msg As String = PersianMessageBox_Mhclass.Show("اطلاعات ثبت شد !", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.None)
            If msg = vbOK Then
                Me.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' PreviewKeyDown on the window sees Escape before any focused child control handles it.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub PishfarzBarnameh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim _Pishfarz1 = quatezacontext.PishfarzCopyBarnameh.Select(Function(u) u).FirstOrDefault
        ' The handler is set after the query, so it covers only reads of a possibly missing row,
        ' not failures of the query itself.
        On Error Resume Next
        Driver1.IsChecked = _Pishfarz1.Driver1
        Driver2.IsChecked = _Pishfarz1.Driver2
        Ch_Sender.IsChecked = _Pishfarz1.Sender
        Receiver.IsChecked = _Pishfarz1.Receiver
        ' A False flag checks KomisionPishfarzha, so exactly one of the pair ends up checked.
        If _Pishfarz1.komisionBarnamehGhabli Then
            komisionBarnamehGhabli.IsChecked = True
            KomisionPishfarzha.IsChecked = False
        Else
            komisionBarnamehGhabli.IsChecked = False
            KomisionPishfarzha.IsChecked = True
        End If


    End Sub

    ''' <summary>
    ''' DragMove throws when the left button is not held, so the exception is ignored.
    ''' </summary>
    Private Sub Rectangle_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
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

    ''' <summary>
    ''' This closes without saving, as Escape and the image do.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
End Class
