' Adds two data-fetching actions to the PooyeshList window. EstelamSazman fills sender and
' receiver name, family and address on the record behind the selected datagrid row by querying
' Sazman. UpdateShomareHavale walks every row of t, requests a number for each row from an HTTP
' service read from configuration, and stores numeric replies. Both read and write through db with
' SaveChanges, then refresh the list through search or BtnFilter_Click. A structure of Shared
' fields holds goods values at process level.
Imports MhclassLib
Imports MhclassLib.PersianMessageBox_Mhclass
Imports System.ServiceModel
Imports Stimulsoft.Report
Imports System.Data.Entity
Imports System.Net
Imports System.Net.Http
Imports System.Threading
Imports Microsoft.Win32
Imports System.IO
Imports MD.PersianDateTime
Imports System.Windows
Imports System.Windows.Input
Imports System.Data.Entity.SqlServer
Imports System.Linq.Expressions
Imports System.Windows.Controls.DataGrid
Imports System.Windows.Controls
Imports System.Data.Objects

Partial Public Class PooyeshList
    Inherits Window

    ''' <summary>
    ''' Because this is an Async Sub, callers cannot await it. Failures after the record loads land
    ''' in the outer Catch, which resets busyIndicator and shows the error box.
    ''' </summary>
    Private Async Sub EstelamSazman()
        Try
            Dim item As Sp_BarnameListKol_Pooyesh_Result = CType(datagrid.SelectedItem, Sp_BarnameListKol_Pooyesh_Result)
            Dim barnameInfo As Sp_BarnameListKol_Single_Result
            ' A failure loading the record returns silently before busyIndicator is turned on, so
            ' there is nothing to reset.
            Try
                barnameInfo = db.Sp_BarnameListKol_Single(CStr(item.barnamehID), CStr(item.KalaID), CStr(item.GirandeID)).FirstOrDefault()
            Catch ex As Exception
                Exit Sub
            End Try
            busyIndicator.IsBusy = True
            ' Sender and receiver are queried one after the other, each by national code and
            ' postal code. Item1 to Item3 are taken as name, family and address, and Item4 is used
            ' as error text.
            Dim senderInfo As Tuple(Of String, String, String, String) = Await Sazman.EstelamReceiveSend(barnameInfo.Sendercodemelli, barnameInfo.SenderCodePosti)
            Dim senderName As String = senderInfo.Item1.ToString()
            Dim senderFamily As String = senderInfo.Item2.ToString()
            Dim senderAddress As String = senderInfo.Item3.ToString()
            Dim girandeInfo As Tuple(Of String, String, String, String) = Await Sazman.EstelamReceiveSend(barnameInfo.CodeMelliGirande, barnameInfo.CodePostiGirande)
            Dim girandeName As String = girandeInfo.Item1.ToString()
            Dim girandeFamily As String = girandeInfo.Item2.ToString()
            Dim girandeAddress As String = girandeInfo.Item3.ToString()
            ' Because & binds tighter than <>, this tests the joined texts, so non-empty text from
            ' either lookup aborts before any row is written. For example, if only the receiver
            ' returns text, the exception carries just that text.
            If senderInfo.Item4 & girandeInfo.Item4 <> "" Then Throw New Exception(senderInfo.Item4 & girandeInfo.Item4)
            Dim barnamehRow As Barnameh = (From x In db.Barnameh Where x.ID = barnameInfo.barnamehID).FirstOrDefault()
            barnamehRow.SazmanNameSend = senderName
            barnamehRow.SazmanFamilySend = senderFamily
            barnamehRow.SazmanAddressSend = senderAddress
            ' Sender fields are committed here, before the receiver row is loaded, so a failure on
            ' the receiver side leaves them saved.
            db.SaveChanges()
            Dim girandeId = barnameInfo.GirandeID
            Dim girande As Barnameh_Girande = (From x In db.Barnameh_Girande Where x.ID = girandeId Select x).FirstOrDefault()
            girande.SazmanName = girandeName
            girande.SazmanFamily = girandeFamily
            girande.SazmanAddress = girandeAddress
            db.SaveChanges()
            t = Nothing
            search()
            busyIndicator.IsBusy = False
        Catch ex As Exception
            busyIndicator.IsBusy = False
            PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs synchronously on the calling thread. Per-row failures are swallowed, while a failure
    ''' outside the loop ends the handler with the error box.
    ''' </summary>
    Private Sub UpdateShomareHavale(sender As Object, e As RoutedEventArgs)
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim reader As StreamReader
        Dim config As ConfigApp
        Dim address As String
        Dim count As Integer
        Try
            response = Nothing
            config = db.ConfigApp.FirstOrDefault()
            ' The base address is stored encrypted in the first ConfigApp row, and each request
            ' URL is that address followed by the row's RadifBarbariKala.
            address = CodingWindows.Decrypt(config.PooyeshMalekServiceAddress.ToString(), True)
            count = 0
            For Each item As Sp_BarnameListKol_Pooyesh_Result In t
                ' Each row has its own Try, so a failed request or save skips that row without
                ' counting it or pausing, and the loop continues.
                Try
                    ' Rows that already have ShomareHavalePooyesh are not queried.
                    If item.ShomareHavalePooyesh = "" Or IsNothing(item.ShomareHavalePooyesh) Then
                        Dim s As String = item.RadifBarbariKala
                        request = CType(WebRequest.Create(address & "" & s.ToString()), HttpWebRequest)
                        response = CType(request.GetResponse(), HttpWebResponse)
                        reader = New StreamReader(response.GetResponseStream())
                        Dim v As String = reader.ReadToEnd().ToString()
                        ' Only a numeric reply is stored, on the Barnameh_Kala row matching
                        ' KalaID. Each row is saved on its own, so earlier rows stay stored if a
                        ' later one fails.
                        If IsNumeric(v.ToString()) Then
                            Dim kala As Barnameh_Kala
                            kala = (From x In db.Barnameh_Kala Where x.ID = item.KalaID).FirstOrDefault()
                            kala.ShomareHavalePooyesh = v.ToString()
                            db.SaveChanges()
                            count += 1
                        End If
                    End If
                    ' The pause applies to every row that does not throw, queried or not, so 20
                    ' rows hold the window for at least 10 seconds.
                    Thread.Sleep(500)
                Catch ex As Exception
                End Try
            Next
            IMGlOADING1.Visibility = Visibility.Hidden
            Mouse.OverrideCursor = Nothing
            ' Shows how many rows received a number, then BtnFilter_Click reloads the list using
            ' the same sender and arguments.
            PersianMessageBox_Mhclass.Show("" & count.ToString() & "", "", MsgMhButton.OK, MsgMhIcon.Information)
            BtnFilter_Click(sender, e)
        Catch ex As Exception
            ' Reached when setup fails, for example when there is no ConfigApp row or t is
            ' Nothing.
            IMGlOADING1.Visibility = Visibility.Hidden
            Mouse.OverrideCursor = Nothing
            Dim result As MessageBoxResult = PersianMessageBox_Mhclass.Show("", "", MsgMhButton.OK, MsgMhIcon.Error)
            Exit Sub
        End Try
        ' Also runs after the success path, resetting the loading image and cursor again.
        IMGlOADING1.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
    End Sub

    ''' <summary>
    ''' Every member is Shared, so all uses of sendValuesKala see one process-wide set of values.
    ''' Strings start as Nothing, Nahai as False, and MeghdareTabieiLitr and ContainerCount as 0.
    ''' </summary>
    Public Structure sendValuesKala
        Public Shared ID As String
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
        Public Shared MeghdareTabieiLitr As Integer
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
        Public Shared hscode As String
        Public Shared ContainerCount As Integer
        Public Shared GrossWeight As String
        Public Shared ContainerType As String
        Public Shared ContainerID As String
    End Structure

End Class
