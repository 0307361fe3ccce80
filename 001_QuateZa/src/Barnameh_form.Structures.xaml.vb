' Holds part of a WPF window class: four structures whose members are all Shared, so they act as
' process-wide holders for recipient, sender, goods and retail-shipment values that other code in
' the class can write and read, plus one button handler. The handler reads a tracking code from a
' text box, awaits Sazman.otpSMS with it, and reports the outcome of the returned pair in a
' PersianMessageBox_Mhclass dialog. A busy indicator covers the await, and Sazman.Abort is called
' after either outcome.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Windows
Imports QuateZa.Barnameh_form.idrefahs
Imports System.Data.Entity
Imports MhclassLib
Imports QuateZa.Barnameh_form.SendCodeTaeid
Imports Newtonsoft.Json

Partial Public Class Barnameh_form
    Inherits Window

#Region "Struct"
    ''' <summary>
    ''' Every member is Shared, so there is one copy for the whole program rather than one per
    ''' instance; a value written here stays until something overwrites it, and readers see whatever
    ''' was written last.
    ''' </summary>
    Public Structure sendValuesGirande
        Public Shared ID As String
        Public Shared Name As String
        Public Shared Family As String
        Public Shared City As String
        Public Shared CodeCity As String
        Public Shared CityFari As String
        Public Shared Address As String
        Public Shared CodePosti As String
        Public Shared CodeMelli As String
        Public Shared Tel As String
        Public Shared Mobile As String
        Public Shared CodeAnbar As String
        Public Shared SazmanName As String
        Public Shared SazmanFamily As String
        Public Shared SazmanAddress As String
        Public Shared email As String
    End Structure
    ''' <summary>
    ''' Same Shared layout as the recipient structure but without ID and email, so code copying
    ''' between the two has to skip those two fields.
    ''' </summary>
    Public Structure sendValuesSender
        Public Shared Name As String
        Public Shared Family As String
        Public Shared City As String
        Public Shared CodeCity As String
        Public Shared CityFari As String
        Public Shared Address As String
        Public Shared CodePosti As String
        Public Shared CodeMelli As String
        Public Shared Tel As String
        Public Shared Mobile As String
        Public Shared CodeAnbar As String
        Public Shared SazmanName As String
        Public Shared SazmanFamily As String
        Public Shared SazmanAddress As String
    End Structure
    ''' <summary>
    ''' Most fields are strings, so numbers such as weights and values stay as unparsed text; only
    ''' IDKALA and ContainerCount (Integer, default 0) and Nahai (Boolean, default False) are typed.
    ''' </summary>
    Public Structure sendValuesKala
        Public Shared IDKALA As Integer
        Public Shared KalaAsli As String
        Public Shared CodeKala As String
        Public Shared KalaFari As String
        Public Shared vazn As String
        Public Shared Nahai As Boolean
        Public Shared NameBasteBandi As String
        Public Shared CodeBasteBandi As String
        Public Shared TedadBaste As String
        Public Shared ArzeshKala As String
        Public Shared Mablaghbime As String
        Public Shared RadifBarbari As String
        Public Shared RadifSefareshKarkhane As String
        Public Shared IranCode As String
        Public Shared Tozihat As String
        Public Shared MeghdareTabieiLitr As String

        Public Shared VaznMakhsoos As String
        Public Shared ShomareHavaleKarkhane As String
        Public Shared RadifSefaresh As String
        Public Shared ShomareBaskool As String
        Public Shared TarikhBaskool As String
        Public Shared Vazn2 As String
        Public Shared namesefaresh As String
        Public Shared shakhssefaresh As String
        Public Shared ShomareFoolad As String
        Public Shared SahebOnlineName As String
        Public Shared ShomareDastoorPooyesh As String
        Public Shared ShomareHavalePooyesh As String
        Public Shared ContainerNumber As String
        Public Shared hscode As String
        Public Shared ContainerCount As Integer
        Public Shared GrossWeight As String
        Public Shared ContainerType As String
        Public Shared ContainerID As String

    End Structure
    ''' <summary>
    ''' Holds sender and recipient data as flat fields next to the goods data, rather than reusing
    ''' sendValuesSender and sendValuesGirande, so these values are kept separately from those two
    ''' structures.
    ''' </summary>
    Public Structure sendValuesKalaKhorde
        Public Shared CodeSazman As String
        Public Shared NameKala As String
        Public Shared CodeLojestic As String
        Public Shared Vazn As String
        Public Shared TedadBaste As String
        Public Shared ArzeshKala As String
        Public Shared NameSender As String
        Public Shared FamilySender As String
        Public Shared CodeMelliSender As String
        Public Shared CityMabdaSender As String
        Public Shared CodePostiSender As String
        Public Shared AddressSender As String
        Public Shared CodeSazmaniCityMabdaSender As String
        Public Shared NameGirande As String
        Public Shared FamilyGirande As String
        Public Shared CodeMelliGirande As String
        Public Shared CityGirandeMaghsad As String
        Public Shared CodePostiGirande As String
        Public Shared AddressGirande As String
        Public Shared CodeSazmaniCityMaghsadGirande As String
    End Structure
#End Region


    ''' <summary>
    ''' Async Sub lets the UI thread stay responsive during the await; in WPF the code after the
    ''' await resumes on the UI thread, so the controls can be touched again directly.
    ''' </summary>
    Private Async Sub Button_Click_7(sender As Object, e As RoutedEventArgs)
        ' Only an exact empty string stops here; text made only of spaces passes on to the
        ' request.
        If txtCodeRahgiriHavale.Text = "" Then
            Dim e99 = PersianMessageBox_Mhclass.Show(CStr(ChrW(1603) & ChrW(1583) & " " & ChrW(1585) & ChrW(1575) & ChrW(1607) & ChrW(1711) & ChrW(1740) & ChrW(1585) & ChrW(1740) & ChrW(1740) & " " & ChrW(1606) & ChrW(1575) & ChrW(1605) & ChrW(1593) & ChrW(1578) & ChrW(1576) & ChrW(1585) & ChrW(1740) & " " & ChrW(1605) & ChrW(1608) & ChrW(1580) & ChrW(1608) & ChrW(1583) & " " & ChrW(1606) & ChrW(1740) & ChrW(1587) & ChrW(1578)))
            Exit Sub
        End If
        ' The indicator and loading text are set before the await so they show for as long as the
        ' call runs.
        busyIndicator.IsBusy = True
        txtloading.Text = ChrW(1583) & ChrW(1585) & " " & ChrW(1581) & ChrW(1575) & ChrW(1604) & " " & ChrW(1575) & ChrW(1585) & ChrW(1587) & ChrW(1575) & ChrW(1604) & " " & ChrW(1583) & ChrW(1585) & " " & ChrW(1587) & ChrW(1575) & ChrW(1586) & ChrW(1605) & ChrW(1575) & ChrW(1606)

        ' The second argument is passed as the fixed value 1; the result is used as a pair, where
        ' Item1 is shown on success and Item2 carries an error text.
        Dim kprgh = Await Sazman.otpSMS(txtCodeRahgiriHavale.Text, 1)


        ' The indicator is cleared as soon as the awaited call returns, before either result
        ' branch runs.
        busyIndicator.IsBusy = False
        ' A non-empty Item2 is treated as failure; because VB compares Nothing equal to "", an
        ' Item2 of Nothing also takes the success branch.
        If kprgh.Item2 <> "" Then
            Dim e99 = PersianMessageBox_Mhclass.Show(ChrW(1582) & ChrW(1591) & ChrW(1575) & " " & ChrW(1583) & ChrW(1585) & " " & ChrW(1575) & ChrW(1585) & ChrW(1587) & ChrW(1575) & ChrW(1604) & " " & ChrW(1587) & ChrW(1575) & ChrW(1586) & ChrW(1605) & ChrW(1575) & ChrW(1606) & " " & kprgh.Item2.ToString, , , PersianMessageBox_Mhclass.MsgMhIcon.Warning)
            ' Abort is called after a failed result too, so both outcomes end the Sazman exchange
            ' the same way.
            Sazman.Abort()
            busyIndicator.IsBusy = False
            txtloading.Text = ChrW(1583) & ChrW(1585) & ChrW(1581) & ChrW(1575) & ChrW(1604) & " " & ChrW(1575) & ChrW(1585) & ChrW(1587) & ChrW(1575) & ChrW(1604)
        Else
            ' On success Item1 is appended to the message after a period and a space, with a check
            ' icon instead of the warning icon used on failure.
            Dim e99 = PersianMessageBox_Mhclass.Show(ChrW(1705) & ChrW(1583) & " " & ChrW(1576) & ChrW(1585) & ChrW(1575) & ChrW(1740) & " " & ChrW(1585) & ChrW(1575) & ChrW(1607) & ChrW(1711) & ChrW(1740) & ChrW(1585) & ChrW(1740) & ChrW(1740) & " " & ChrW(1607) & ChrW(1575) & ChrW(1608) & ChrW(1577) & ChrW(1607) & " " & ChrW(1575) & ChrW(1585) & ChrW(1587) & ChrW(1575) & ChrW(1604) & " " & ChrW(1588) & ChrW(1583) & ChrW(1607) & "." & " " & kprgh.Item1.ToString, , , PersianMessageBox_Mhclass.MsgMhIcon.Check)

            Sazman.Abort()
            busyIndicator.IsBusy = False
            txtloading.Text = ChrW(1583) & ChrW(1585) & ChrW(1581) & ChrW(1575) & ChrW(1604) & " " & ChrW(1575) & ChrW(1585) & ChrW(1587) & ChrW(1575) & ChrW(1604)
        End If

    End Sub


End Class
