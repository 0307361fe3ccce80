' Handles the main window's startup and several dialog actions that read the database or remote
' services. On load, a background SIM-credit check can raise a warning, and the subscription end
' date is compared with today's Persian date to show a countdown banner. The other routines each
' fetch data, hide their loading indicator, reset the cursor and open a modal window. Most of them
' pass the window its data through Tag. They share the conObj connection, opening it only when
' closed and closing it afterwards, and they share the _QuateZaEntities context.
Imports System.Data.Entity
Imports System.Drawing
Imports System.IO.Compression
Imports System.ServiceModel
Imports System.Text
Imports System.Web
Imports System.Windows
Imports System.Windows.Controls
Imports System.Drawing.Printing
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Runtime.Serialization.Json
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports System.Data.Entity.ModelConfiguration.Conventions
Imports Microsoft.WindowsAPICodePack.Shell
Imports MhclassLib.PersianMessageBox_Mhclass
Imports Newtonsoft.Json

Partial Public Class MainWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' One context for the window's lifetime, used by both SetBarname2Pooyesh and ShowSmsBalance.
    ''' </summary>
    Dim _QuateZaEntities As New QuateZaEntities
    ''' <summary>
    ''' Trimmed and quote-escaped into the support query in ShowSupport.
    ''' </summary>
    Dim _code As String
    ''' <summary>
    ''' Declared as Object, so the subtraction in ValidatDateAppDate is resolved at run time from
    ''' whatever RefreshStatus copied in.
    ''' </summary>
    Dim ValidateAppDate As Object


    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ValidatDateAppDate()
    End Sub

    ''' <summary>
    ''' Must run on the UI thread, because the continuation's scheduler is captured from the current
    ''' synchronization context.
    ''' </summary>
    Private Sub ValidatDateAppDate()
        Try
            CheckForAlertDateActiveAsync()
            ' Must come before the subtraction below, which reads ValidateAppDate.
            RefreshStatus()
            Dim smsAlert As Boolean = False
            ' If the credit check throws, smsAlert keeps its False value, so the continuation
            ' still runs but shows no warning.
            Dim alertTask = Task.Run(Async Function()
                                         smsAlert = Await CheckSimCreditForSendSokhtForOneSystem_active()
                                     End Function).ContinueWith(Function(t)
                                                                    ' The continuation runs on the UI thread through the
                                                                    ' captured scheduler, so the message box is raised
                                                                    ' on the dispatcher.
                                                                    If smsAlert Then
                                                                        Dim MyMessageBox = MhclassLib.PersianMessageBox_Mhclass.Show(ValidatKhadamat.GetString(213675), ValidatKhadamat.GetString(47959), MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Warning)
                                                                    End If
                                                                    Return Nothing
                                                                End Function, TaskScheduler.FromCurrentSynchronizationContext())
        Catch ex As Exception

        End Try
        Dim dt_PersianDateTime As New MD.PersianDateTime.PersianDateTime(Now)
        ' Both values are yyyyMMdd integers. For example, 14030520 minus 14030517 gives 3.
        Dim remain As Long = ValidateAppDate - dt_PersianDateTime.ToShortDateInt
        ' Only 1 to 4 shows the banner. A result of 0, a negative value or one of 5 or more leaves
        ' it hidden.
        If remain < 5 And remain > 0 Then
            validateday.Visibility = Visibility.Visible
            validateday.Text = "تا اتمام اشتراک نرم افزار" + remain.ToString + "روز زمان باقی مانده است"
            ' Called once here so the brush changes immediately instead of waiting for the first
            ' tick.
            ChangeBrushValidateDate()
            ' The timer calls ChangeBrushValidateDate every 100 ms. No reference to it is kept here.
            Dim timer2 As New System.Windows.Threading.DispatcherTimer
            AddHandler timer2.Tick, AddressOf ChangeBrushValidateDate
            timer2.Interval = New TimeSpan(0, 0, 0, 0, 100)
            timer2.Start()
        End If
    End Sub

    ''' <summary>
    ''' The subscription's end date that ReciveDBOnline read from the server (yyyyMMdd, Nothing when
    ''' the server was not reached).
    ''' </summary>
    Private Sub RefreshStatus()
        ValidateAppDate = activedate
    End Sub

    Private Sub ShowAboutApp()
        Try
            IMGlOADING_Plase.Visibility = Visibility.Hidden
            System.Windows.Input.Mouse.OverrideCursor = Nothing
            Dim versionApp As String = ""
            Dim expireTime As String = ""
            Dim adminMobile As String = ""
            Dim adminPhone As String = ""
            Dim adminPhone2 As String = ""
            Try
                Dim sqlstr As String = ValidatKhadamat.GetString(168285)
                ' Opens the shared connection only when it is closed, so a connection another
                ' routine left open is reused.
                If conObj.State = ConnectionState.Closed Then conObj.Open()
                Dim com As New SqlClient.SqlCommand(sqlstr, conObj)
                Dim dr As SqlClient.SqlDataReader
                dr = com.ExecuteReader
                dr.Read()
                ' Columns are read in order. If one read throws, it and the columns after it keep
                ' "", and earlier ones keep their values.
                Try
                    versionApp = dr.Item(ValidatKhadamat.GetString(168324))
                    expireTime = dr.Item(ValidatKhadamat.GetString(168341))
                    adminMobile = dr.Item(ValidatKhadamat.GetString(168368))
                    adminPhone = dr.Item(ValidatKhadamat.GetString(168393))
                    adminPhone2 = dr.Item(ValidatKhadamat.GetString(168418))
                Catch ex As Exception

                End Try
                conObj.Close()
            Catch ex As Exception

            End Try

            Dim AboutApp As New bank()

            ' Nine fields joined with the same separator: the four label contents, then version,
            ' expiry, mobile and the two phone numbers. If the query failed, the last five are
            ' empty but the dialog still opens.
            AboutApp.Tag = lblHazineSemahe.Content + _
                           ValidatKhadamat.GetString(5623) + lblBedehkari.Content + _
                           ValidatKhadamat.GetString(5623) + lblBestankari.Content + _
                           ValidatKhadamat.GetString(5623) + lblGhabelPardakht.Content + _
                           ValidatKhadamat.GetString(5623) + versionApp + _
                           ValidatKhadamat.GetString(5623) + expireTime + _
                           ValidatKhadamat.GetString(5623) + adminMobile + _
                           ValidatKhadamat.GetString(5623) + adminPhone + ValidatKhadamat.GetString(5623) + adminPhone2
            AboutApp.ShowDialog()

        Catch ex As Exception
            Dim MyMessageBox = MhclassLib.PersianMessageBox_Mhclass.Show(ValidatKhadamat.GetString(168449), "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            IMGlOADING_Plase.Visibility = Visibility.Hidden
            System.Windows.Input.Mouse.OverrideCursor = Nothing
        End Try

    End Sub

    Private Sub ShowSupport()
        Try
            Dim table = ReciveSupport()
            Dim supportWindow As New Support
            supportWindow.Tag = table
            ' Hidden before ShowDialog, which blocks until the support window closes.
            imgLoadingSupport.Visibility = Visibility.Hidden
            System.Windows.Input.Mouse.OverrideCursor = Nothing
            Try
                Dim num As String = ""
                ' Doubling single quotes keeps _code inside the SQL string literal.
                Dim sqlstr As String = ValidatKhadamat.GetString(160081) + Trim(_code).Replace("'", "''") + ValidatKhadamat.GetString(6784)

                If conObj.State = ConnectionState.Closed Then conObj.Open()
                Dim com As New SqlClient.SqlCommand(sqlstr, conObj)
                Dim dr As SqlClient.SqlDataReader
                dr = com.ExecuteReader
                dr.Read()
                Try
                    num = dr.Item(ValidatKhadamat.GetString(160168))
                Catch ex As Exception

                End Try
                ' If the read above failed, num is "" and the page is still rendered with an empty
                ' value.
                web.NavigateToString(ValidatKhadamat.GetString(163122) + num.ToString + ValidatKhadamat.GetString(163352))
                conObj.Close()
            Catch ex As Exception

            End Try
            ' Opens even when the query block failed, because that failure is swallowed.
            supportWindow.ShowDialog()

        Catch ex As Exception
            Dim MyMessageBox = MhclassLib.PersianMessageBox_Mhclass.Show(ValidatKhadamat.GetString(168895), "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            imgLoadingSupport.Visibility = Visibility.Hidden
            System.Windows.Input.Mouse.OverrideCursor = Nothing
        End Try

    End Sub

    Private Sub SetBarname2Pooyesh()
        ' Runs the stored procedure through the entity context. The returned value is not used.
        Dim i = _QuateZaEntities.Sp_SetBarname2pooyesh
        IMGlOADING_Plase.Visibility = Visibility.Hidden
        System.Windows.Input.Mouse.OverrideCursor = Nothing
        MhclassLib.PersianMessageBox_Mhclass.Show(ValidatKhadamat.GetString(169351), "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Asterisk)

    End Sub

    Private Sub ShowSmsBalance()
        Try
            ' Only the first CompanyInf row is used. With no rows, c is Nothing and the next line
            ' throws into the Catch.
            Dim c = _QuateZaEntities.CompanyInf.Select(Function(s) s).FirstOrDefault
            Dim sresponse = Csms.get_balance(c.SazmanCode.ToString)
            ' The default text stays when the service reports failure. On success it is replaced
            ' by the response's fq value.
            Dim b = ValidatKhadamat.GetString(39537)
            If sresponse.success Then
                b = sresponse.fq
            End If
            Dim B4F As New sms
            B4F.Tag = b
            imgLoadingsms.Visibility = Visibility.Hidden
            System.Windows.Input.Mouse.OverrideCursor = Nothing
            B4F.ShowDialog()
        Catch ex As Exception
            Dim MyMessageBox = MhclassLib.PersianMessageBox_Mhclass.Show(ValidatKhadamat.GetString(169402), "", MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.Ok, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Error)
            imgLoadingsms.Visibility = Visibility.Hidden
            System.Windows.Input.Mouse.OverrideCursor = Nothing
        End Try

    End Sub


End Class
