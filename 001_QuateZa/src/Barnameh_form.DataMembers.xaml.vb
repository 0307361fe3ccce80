' Holds the state of a window form and the routine that turns the currently loaded record into a
' fresh copy, plus the checkbox handlers that recompute totals and a helper that splits serial
' text. Copy first blanks identifiers and dates, then asks for confirmation when copystatus is
' set. Next it clears each field group that the first PishfarzCopyBarnameh row marks False, and
' may rerun driver and vehicle lookups. It finishes by recalculating fare values. The Shared
' fields live on the class, so every open instance of this window reads and writes the same
' values.
Imports System.Data.Common
Imports System.Data.Entity

Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Net.WebRequestMethods
Imports System.Web
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports QuateZa.modulesod
Imports MD.PersianDateTime
Imports nPKTB
Imports WpfPersianControls.CustomControls
Imports File = System.IO.File
Imports Path = System.IO.Path
Imports clrM = System.Runtime.InteropServices

Partial Class Barnameh_form
    Inherits System.Windows.Window

#Region "DataMember"
    ''' <summary>
    ''' One entity context for the window; Copy reads the copy defaults, the general defaults and
    ''' the company info through it.
    ''' </summary>
    Private dbEntities As New QuateZaEntities()
    Dim dt_Barnameh = New DataTable
    Dim dt_Sharayet = New DataTable
    Dim dt_Safar = New DataTable
    ''' <summary>
    ''' Shared across all instances of the window, so a value set by one instance is still there
    ''' when another opens.
    ''' </summary>
    Public Shared driver1 As String = ""
    Public Shared driver2 As String = ""
    Public Shared navgan As String = ""
    Public Shared ferestandehName As String = ""
    Public Shared ferestandehid As String = ""
    Public Shared ferestandehFamily As String = ""
    Public Shared ferestandehCodeMelli As String = ""
    Public Shared isElamBar As String = ""
    Public Shared isElamBar_arzesh As String = ""
    Public Shared isElamBar_aweight As String = ""
    Public Shared vaziatElambar As Boolean = False
    Public idbarnameh As String = ""
    Private copyCodeRahgiri As String = ""
    Private c3bcfda60ec16645195b8950b3b410c9e As String
    ''' <summary>
    ''' Declared as String but initialised from False; Copy tests it directly in an If, which
    ''' converts the stored text back to a Boolean.
    ''' </summary>
    Public copystatus As String = False
    Public Code200 As String = False
    Public Shared statusbtnF5 As String = ""
    Public Shared txtinput_driver1_codemelli_update As Boolean = False
    Public Shared txtinput_driver2_codemelli_update As Boolean = False
    Public Shared txtinput_navgan_hooshmand_update As Boolean = False
    Public AdminUpdate As String = False

    Public ReturnKhataSazman As String = ""
    Private c09cd438cc64e1d420fca2c16203ed3c9 As Boolean = False
    Private noveKeshande As String = ""
    Private c91f44a6f06922941699dff5a074689e8 As String = ""

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reuses whatever is already on the form as the starting point for a new record; the id
    ''' argument is not read here.
    ''' </summary>
    Sub Copy(id As Integer)
        Title = ("Cpy")
        c91f44a6f06922941699dff5a074689e8 = ""
        txtCodeRahgiriBarnameh.Text = ""
        txtCodeRahgiriHavale.Text = ""
        txtCodeRahgiriBime.Text = ""
        ' The issue date is written as a Persian calendar date, and the time is written separately
        ' as 24-hour HH:mm.
        txtTarikhSodoor.Text = New Arash.PersianDate((DateAndTime.Now)).ToString()
        txtsaat.Text = DateTime.Now.ToString("HH:mm")
        SooratHesabAutomatic()

        IdBarnamehAutomatic()
        txtKootajNumber.Text = ""
        txtShenaseAnbarNaft.Text = ""
        txtCodeRahgiriBarnamehAsli.Text = ""
        txtMablaghDaryaftiDriver.Text = ""
        txtMablaghBedehiDriver.Text = ""
        Ch_BarAtashZa.IsChecked = False
        Ch_isreturned.IsChecked = False
        Ch_KerayePasAzResid.IsChecked = False
        Ch_BarTerafiki.IsChecked = False
        ' Unlike the other flags, this one is set to checked on every copy.
        ch_kerayeInMaghsad.IsChecked = True
        txtelambar_sh.Text = ""
        Try
            ' The tag holds a saved date-time. The previous value comes back only if that moment
            ' is on today's Persian date and fewer than 60 minutes have passed. Any parse failure
            ' is swallowed, and the field stays empty.
            If Not IsNothing(Ch_EbtalSazman.Tag) And Ch_EbtalSazman.Tag <> "" Then
                Dim date2 = New PersianDateTime(DateAndTime.Now)
                Dim tagDate = Convert.ToDateTime(Ch_EbtalSazman.Tag)
                Dim date1 = New PersianDateTime(tagDate).Date
                Dim time1 = tagDate.TimeOfDay
                Dim time2 = DateTime.Now.TimeOfDay
                If Convert.ToInt32(date1.Date.ToShortDateInt) = Convert.ToInt32(date2.Date.ToShortDateInt) Then
                    ' TotalMinutes is rounded to an Integer. For example, a tag time of 10:15 and
                    ' a current time of 10:50 give 35, which is in 0..59, so the value is
                    ' restored. At 11:20 the result is 65 and the field stays blank; a tag time
                    ' later than now gives a negative value and is also rejected.
                    Dim valor As Integer = (time2 - time1).TotalMinutes
                    Dim result As Boolean = Enumerable.Range(0, 60).Contains(valor)
                    If result Then
                        txtelambar_sh.Text = txtelambar_sh.Tag
                    End If
                End If
            End If
        Catch ex As Exception

        End Try


        ' When copying, the user confirms the amounts carried over. Answering No, or any exception
        ' in the outer block, clears the selected route (btnSelectWay.Tag and txtlocations).
        Try
            If copystatus Then
                Dim message = ("اعلام می نمایم همکار محترم از آنجا که شما بارنامه جدید را بر اساس بارنامه ثابت شماره    ...  ")
                Try

                    ' If building the detailed text throws, for example because a Tag is Nothing,
                    ' the shorter fallback message assigned above is shown instead.
                    message = "اعلام می نمایم همکار محترم از آنجا که شما بارنامه جدید را بر اساس بارنامه " +
               "ثابت شماره " & vbCrLf & txtCitySend.Text & "  ...  " & vbCrLf & txtCitySend.Tag.ToString() & vbCrLf &
                 " با  رهگیری  " & copyCodeRahgiri.ToString() & "  ...  " & vbCrLf &
                 c3bcfda60ec16645195b8950b3b410c9e.ToString() & vbCrLf & "ایجاد کرده اید تمامی مبالغ به صورت اتومان وارد شده اند"
                Catch ex As Exception

                End Try


                Dim a = MhclassLib.PersianMessageBox_Mhclass.Show(message, ("توجه"), MhclassLib.PersianMessageBox_Mhclass.MsgMhButton.YesNo, MhclassLib.PersianMessageBox_Mhclass.MsgMhIcon.Information)
                If a = System.Windows.MessageBoxResult.No Then
                    Me.btnSelectWay.Tag = ("")
                    txtlocations.Text = ""
                End If
            End If
        Catch ex As Exception
            btnSelectWay.Tag = ("")
            txtlocations.Text = ""

        End Try

        txtTarikhSafarStart.Text = ""
        txtTarikhTahvil.Text = ""
        ' Both trip times start at the issue time just written to txtsaat, while both trip dates
        ' are cleared.
        txtSaatSafarStart.Text = (txtsaat.Text)
        txtSaatSafarEnd.Text = (txtsaat.Text)
        ' Reads the first row of the copy defaults. Each flag that is False clears its whole group
        ' of fields, and a True flag keeps the values copied from the source record.
        Dim model = dbEntities.PishfarzCopyBarnameh.Select(Function(s) s).FirstOrDefault
        If model.Driver1 = False Then
            btnAddDriver1.Tag = ""
            txtNameDriver1.Text = ""
            txtFamilyDriver1.Text = ""
            txtHooshmandDriver1.Text = ""
            txtShGavahinameDriver1.Text = ""
            txtCityGavahinameDriver1.Text = ""
            txtCityGavahinameDriver1.Tag = ""

            txtNameCityDriver1.Text = ""
            txtNameCityDriver1.Tag = ""
            txtTelSabetDriver1.Text = ""
            txtMobileDriver1.Text = ""
            txtCodeMelliDriver1.Text = ""

            txtdrivershaba1.Text = ""
            txtdriverbank1.Text = ""
        End If
        If model.Driver2 = False Then
            btnAddDriver2.Tag = ""
            txtNameDriver2.Text = ""
            txtFamilyDriver2.Text = ""
            txtHooshmandDriver2.Text = ""
            txtShGavahinameDriver2.Text = ""
            txtCityGavahinameDriver2.Text = ""
            txtCityGavahinameDriver2.Tag = ""
            txtNameCityDriver2.Text = ""
            txtNameCityDriver2.Tag = ""
            txtTelSabetDriver2.Text = ""
            txtMobileDriver2.Text = ""
            txtCodeMelliDriver2.Text = ""
            txtdrivershaba2.Text = ""
            txtdriverbank2.Text = ""
        End If
        If model.Sender = False Then
            btnAddSend.Tag = ""
            txtNameSend.Text = ""
            txtFamilySend.Text = ""
            txtFamilySend.ToolTip = ""
            txtTelSend.Text = ""
            txtMobileSend.Text = ""
            txtCitySend.Text = ""
            txtCitySendCode.Text = ""
            txtCitySend.Tag = ""
            txtAddressSend.Text = ""
            txtAddressSend.ToolTip = ""
            txtCodeMelliSend.Text = ""
            txtCodePostiSend.Text = ""
            txtCodeAnbarSend.Text = ""
            txtNameSazmanSend.Text = ""
            txtFamilySazmanSend.Text = ""
            txtFamilySazmanSend.Tag = ""
            txtAdressSazmanSend.Text = ""
        End If
        If model.Receiver = False Then
            btnAddNavgan.Tag = ""
            txtHooshmandVasile.Text = ""
            txtNameVasileKarkhane.Text = ""
            txtNameBargir.Text = ""
            txtNameBargir.Tag = ""
            lblcodesazmanibargir.Content = ""
            txtNameBargir.ToolTip = ""
            txtPelakVasile.Text = ""
            txtSerialVaslie.Text = ""
            txtCityPelakVasile.Text = ""
            txtCityPelakVasile.Tag = ""
            txtSerialBargir.Text = ""
            txtPelakBargir.Text = ""
            txtBimeSales.Text = ""
            txtBimeSales.ToolTip = ""
            txtBimeSales.Tag = ""
            txtTarikhBimeNameh.Text = ""
            txtYadaHooshmand.Text = ""
            txtYadakPelak.Text = ""
            txtYadakSerial.Text = ""
            txtYadakMahalShomaregozari.Text = ""
            txtYadakMahalShomaregozari.Tag = ""
            txtCityPelakBargir.Text = ""
            txtCityPelakBargir.Tag = ""

        End If
        ' Restores the commission percentage from the value stashed in its Tag.
        If model.KomisionPishfarzha Then
            txtDarsadKomisiomKham.Text = txtDarsadKomisiomKham.Tag
        End If
        Dim za = dbEntities.Pishfarz.FirstOrDefault

        Dim info = dbEntities.CompanyInf.Select(Function(s) s).FirstOrDefault
        ' Runs only when the online-process option is on and the company email is non-empty. It
        ' then repeats the search and the day inquiry for each driver or vehicle code that
        ' survived the clearing above, calling the click handlers with Nothing arguments.
        If za.Ch_FarayandOnline And info.Email <> ("") Then
            If txtHooshmandDriver1.Text <> "" Then
                btnSearchDriver1_Click(Nothing, Nothing)
                btnEstelam_Driver1_Day_Click(Nothing, Nothing)

            End If
            If txtHooshmandDriver2.Text <> "" Then
                btnSearchDriver2_Click(Nothing, Nothing)
                btnEstelam_Driver2_Day_Click(Nothing, Nothing)

            End If

            If (txtHooshmandVasile.Text <> "") Then
                btnSearchNavgan_Click(Nothing, Nothing)
                btnEstelam_navgan_Day_Click(Nothing, Nothing)
            End If
        End If

        ' The record number is either left blank for manual entry or regenerated.
        ' IdBarnamehAutomatic therefore runs a second time when automatic numbering is enabled.
        If Not za.Ch_AfzayeshAutomaticShomareBarnameh Then
            txtShomareBarnameh.Text = ""
        Else
            IdBarnamehAutomatic()
        End If
        ' Recomputes the fare-dependent fields by reusing the lost-focus handler, so the totals
        ' reflect the fields that survived the copy.
        txtKerayePaye_LostFocus(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' This toggle only reruns Kerayepaye and skips jam(), unlike the toggles below.
    ''' </summary>
    Private Sub Ch_AsarHaghSazmanKolKeraye_Click(sender As Object, e As RoutedEventArgs)
        Kerayepaye()
    End Sub

    Private Sub Ch_AsarBimeKolKeraye_Click(sender As Object, e As RoutedEventArgs)
        jam()
    End Sub

    ''' <summary>
    ''' Like the code-tracking-fee toggle, this one also reruns Kerayepaye after
    ''' jam(). The other toggles only call jam().
    ''' </summary>
    Private Sub Ch_AsarArzeshafzoodeKolKeraye_Click(sender As Object, e As RoutedEventArgs)
        jam()
        Kerayepaye()
    End Sub

    Private Sub Ch_AsarBargiriKolKeraye_Click(sender As Object, e As RoutedEventArgs)
        jam()
    End Sub

    Private Sub Ch_AsarBaskoolKolKeraye_Click(sender As Object, e As RoutedEventArgs)
        jam()
    End Sub

    Private Sub Ch_AsarAnbardariKolKeraye_Click(sender As Object, e As RoutedEventArgs)
        jam()
    End Sub

    Private Sub Ch_AsarHazineCodeRahgiriKolKeraye_Click(sender As Object, e As RoutedEventArgs)
        jam()
        Kerayepaye()
    End Sub

    Private Sub Ch_PishKeraye_Click(sender As Object, e As RoutedEventArgs)
        jam()
    End Sub
    ''' <summary>
    ''' Splits at the first dash. Characters before it go to Item1 and all later non-dash characters
    ''' go to Item2, so "12-345" gives ("12","345") and "1-2-3" gives ("1","23"). Text without a
    ''' dash gives (text, ""), and an empty string or Nothing gives ("","") because Len returns 0.
    ''' </summary>
    Public Function SplitSerial(serial As String) As Tuple(Of String, String)
        Dim result1 As String = ""
        Dim result2 As String = ""
        Dim s1 As Boolean = False
        For i = 0 To Len(serial) - 1
            If serial(i) <> "-" Then
                If s1 = False Then
                    result1 = result1 & serial(i)
                Else
                    result2 = result2 & serial(i)
                End If
            Else
                ' Once set, the flag never resets, so every later dash is simply dropped rather
                ' than starting a third part.
                s1 = True
            End If
        Next
        Return Tuple.Create(Of String, String)(result1, result2)
    End Function
End Class
