Imports System.Data.Entity
Imports System.Net.Http
Imports System.Windows
Imports System.Windows.Media
Imports MhclassLib
Imports Newtonsoft.Json
Imports PersianDate.Standard

Partial Public Class Barnameh_form
    Inherits System.Windows.Window

    ''' <summary>
    ''' Appended after the sender organisation Tag in Add_hazine_thira, so any "*" separators inside
    ''' it are split the same way as the Tag's.
    ''' </summary>
    Dim code_yekta_kol_mbda As String
    Dim L_code As String
    ''' <summary>
    ''' Set only by btnThiraDarkhasti_Click. It is True only when the totals disagree and the user
    ''' answers Yes, and False in every other case.
    ''' </summary>
    Dim checkvviewfaktore_kolKhadamatDialog As Boolean

#Region "tab1"


    ''' <summary>
    ''' Deletes only the selected row and rebuilds no totals afterwards. With nothing selected, row
    ''' is Nothing, Delete throws, and the error message appears instead.
    ''' </summary>
    Private Sub btnRemoveKalaKhorde_Click(sender As Object, e As RoutedEventArgs)
        Try
            Dim row = CType(GridkalaKhorde.SelectedItem, DataRowView)

            row.Delete()
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show("مشکلی رخ داده است لطفا به مسئول فنی اطلاع دهید", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try

    End Sub




    Private Async Function btnsanadmalekiat_Click(sender As Object, e As RoutedEventArgs) As Task

    End Function


    Private Sub Ch_KolKerayeBaKomision_Click(sender As Object, e As RoutedEventArgs)
        calc_kol_keraye_ba_komision()
    End Sub
    ''' <summary>
    ''' When the box is checked, it shows the raw commission plus the grand total, so 5000 and
    ''' 100000 give 105000. When unchecked, the box is cleared.
    ''' </summary>
    Private Sub calc_kol_keraye_ba_komision()
        If Ch_KolKerayeBaKomision.IsChecked = True Then
            ' A box that holds no number yet leaves the total as it is.
            Dim komisiom, jamKol As Decimal
            ' Or, not OrElse, is used, so both parses always run. If either one fails, the method
            ' exits before the box is written.
            If Not Decimal.TryParse(txtMeghdarKomisiomKham.Text, komisiom) Or Not Decimal.TryParse(txtJamKol.Text, jamKol) Then Exit Sub
            txtKolKerayeBaKomision.Text = komisiom + Decimal.Parse(0) + jamKol
        Else
            txtKolKerayeBaKomision.Text = ""


        End If
    End Sub

    ''' <summary>
    ''' Writes the same fixed code into both single-use code boxes, replacing whatever they held.
    ''' </summary>
    Private Sub btnflean1111_Click(sender As Object, e As RoutedEventArgs)
        txtCodeYekBarMasrafDriver.Text = "1604"
        txtCodeYekBarMasrafNavgan.Text = "1604"
    End Sub

    Private Async Sub btnchooseelambar_Click(sender As Object, e As RoutedEventArgs)

    End Sub
    ''' <summary>
    ''' Joins the sender organisation Tag and L_code, splits the result on "*", and drops empty
    ''' pieces and duplicates. The pieces are then written back with nothing between them. For
    ''' example, "a*b*" plus "a" becomes "a*b*a", which splits to a, b, a and ends as "ab".
    ''' </summary>
    Private Sub Add_hazine_thira()
        txtemails.Text = ""
        'main hazine
        txtemails.Text = "" + txtFamilySazmanSend.Tag + "" + L_code + ""
        Dim Str As String = txtemails.Text
        Dim spered() As String
        Dim ls As New List(Of String)
        spered = Str.Split("*")
        For Each s In spered
            If s <> "" Then ls.Add(s)
        Next


        Dim dt = ls.AsEnumerable()

        Dim ls2 = (From lol In dt Where lol <> "").ToList()

        ' Only exact, case-sensitive duplicates are removed.
        ls = ls.Distinct().ToList
        Dim new_sring As String = ""
        For Each sd In ls
            new_sring = new_sring & sd & ""
        Next

        txtemails.Text = new_sring
    End Sub

    ''' <summary>
    ''' statusbtnF5 is set before the shared handler runs, so it already holds "rahgiri" during that
    ''' call.
    ''' </summary>
    Private Sub btnrahgiri_sazman_Click(sender As Object, e As RoutedEventArgs)
        statusbtnF5 = "rahgiri"
        btnDaryaftRahgiri_Click(sender, e)
    End Sub
#End Region


    ''' <summary>
    ''' Rebuilds the grand total from the form's boxes and compares it with txtJamKol. True means a
    ''' mismatch was shown to the user, whose answer goes into checkvviewfaktore_kolKhadamatDialog.
    ''' False means no prompt was shown.
    ''' </summary>
    Private Function btnThiraDarkhasti_Click() As Boolean
        Dim ss As Double
        ' These two additions sit outside any Try, so an empty or non-numeric base fare or
        ' supplementary insurance throws out of the function.
        ss = ss + txtKerayePaye.Text 'کرایه پایه
        ss = ss + txtBimeTakmili.Text 'بیمه کمکی
        ' Each optional cost counts only when its box is checked. Its own Try means a non-numeric
        ' amount is skipped rather than stopping the sum.
        Try
            If Ch_AsarHaghSazmanKolKeraye.IsChecked = True Then
                ss = ss + txtHaghSazman.Text 'حق سازمان
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarBimeKolKeraye.IsChecked = True Then
                ss = ss + txtMablaghBime.Text 'بیمه ی کل کرایه
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarArzeshafzoodeKolKeraye.IsChecked = True Then
                ss = ss + txtArzeshafzoodeBime.Text 'ارزش افزوده ی بیمه
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarBargiriKolKeraye.IsChecked = True Then
                ss = ss + txtHazineBargiri.Text ' برگیری ****************
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try
        Try
            If Ch_AsarBaskoolKolKeraye.IsChecked = True Then
                ss = ss + txtHazineBaskool.Text ' باسکول 
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try

        Try
            If Ch_AsarAnbardariKolKeraye.IsChecked = True Then
                ss = ss + txtHazineAnbarDari.Text ' انبارداری ################
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try

        Try
            If Ch_AsarHazineCodeRahgiriKolKeraye.IsChecked = True Then
                ss = ss + txtHazineCodeRahgiri.Text ' کد رهگیری ############################################
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try

        Try
            If Ch_AsarKhadamatPaye.IsChecked = True Then
                ss = ss + txtHazineKhadamatPaye.Text 'خدمات پایه
            Else
                ss = ss + 0
            End If
        Catch ex As Exception

        End Try
        ' The commission, its tax and the pre-fare are unguarded too, so a blank value in any of
        ' them throws.
        ss = ss + txtMeghdarKomisiomKham.Text ' مبلغ کمسیون خام 
        ss = ss + txtMaliatKomisiomKham.Text ' مالیات کمسیون خام 
        If Ch_PishKeraye.IsChecked = True Then

            ss = ss - txtPishKeraye.Text ' کسر پیش رایه
        End If
        ' The comparison is on text with the commas stripped. For example, base 100000,
        ' supplementary insurance 0, commission 5000 and tax 450, with no box checked, give
        ' 105450, which matches "105,450". A checked commission-total box skips the check
        ' entirely.
        If Not Ch_KolKerayeBaKomision.IsChecked And txtJamKol.Text.Replace(",", "").ToString <> ss.ToString Then
            Dim msg = PersianMessageBox_Mhclass.Show("جمع کل محاسبه شده با براورد های شما هم خوانی ندارد آیا اطلاعات درست است؟", "", PersianMessageBox_Mhclass.MsgMhButton.YesNo, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
            If msg = MessageBoxResult.Yes Then
                checkvviewfaktore_kolKhadamatDialog = True
            Else
                checkvviewfaktore_kolKhadamatDialog = False
            End If
            Return True
        Else
            checkvviewfaktore_kolKhadamatDialog = False
            Return False
        End If
    End Function
    ''' <summary>
    ''' Fills the receiver fields from the record whose CodeMS equals code_melli_girande, marking
    ''' empty stored values orange. Only a 10-character ID fills anything, and an 11-character ID
    ''' only shows a warning.
    ''' </summary>
    Private Sub btnDarjGirandeBarnameh_Click(sender As Object, e As RoutedEventArgs)
        If code_melli_girande <> "" AndAlso code_melli_girande.Length = 10 Then
            Dim dbo = dbEntities.ReceiverSend.FirstOrDefault(Function(x) x.CodeMS = code_melli_girande)
            Try
                ' Each field has its own Try, so when no record matches, dbo is Nothing and every
                ' field keeps its text and colour.
                If dbo.DateOfBirth = "" Then
                    txttarikhshakhstahvilgirande.Background = Brushes.Orange
                Else
                    txttarikhshakhstahvilgirande.Background = Brushes.White
                End If
                txttarikhshakhstahvilgirande.Text = dbo.DateOfBirth.ToString

            Catch ex As Exception

            End Try

            Try
                If dbo.CodeMS = "" Then
                    txtcodemellishakhstahvilgirande.Background = Brushes.Orange
                Else
                    txtcodemellishakhstahvilgirande.Background = Brushes.White
                End If
                txtcodemellishakhstahvilgirande.Text = dbo.CodeMS
            Catch ex As Exception

            End Try
            Try
                If dbo.Hamrah = "" Then
                    txtmobileshakhstahvilgirande.Background = Brushes.Orange
                Else
                    txtmobileshakhstahvilgirande.Background = Brushes.White
                End If
                txtmobileshakhstahvilgirande.Text = dbo.Hamrah
            Catch ex As Exception

            End Try
        End If

        If code_melli_girande <> "" AndAlso code_melli_girande.Length = 11 Then
            ' The answer to this message is not used, and the method simply ends.
            Dim sd = PersianMessageBox_Mhclass.Show("این کد متعلق به یک فرد حقیقی است و نمیتواند طرف قرار داد باشد" & vbCrLf & "لطفا مشخصات را از کسانی که به عنوان راننده تعریف شده اند انتخاب کنید", "توجه", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Opens the online lookup dialog modally with the code preloaded. The Tag depends only on
    ''' length: 10 gives "sherkat" and 11 gives "fardi". An empty code or any other length shows an
    ''' error instead, and the dialog result is never read.
    ''' </summary>
    Private Sub EstelamCode(code As String)
        If code = "" Then
            PersianMessageBox_Mhclass.Show("لطفا کد ملی را وارد کنید" & vbCrLf & "در صوت معتبر برای بررسی مسدود بودن", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        Else
            Dim test As New EstelamCodeOnline
            test.txt.Text = code
            Select Case Len(code)

                Case 10
                    test.Tag = "sherkat"
                    Dim result = test.ShowDialog()
                Case 11
                    test.Tag = "fardi"
                    Dim result = test.ShowDialog()

                Case Else
                    Dim msg = PersianMessageBox_Mhclass.Show("لطفا کد ملی را صحیح وارد کنید" & vbCrLf & "در صوت معتبر برای بررسی مسدود بودن", "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
            End Select

        End If

    End Sub


End Class
