Imports System.IO
Imports System.Xml.Serialization
Imports MhclassLib

''' <summary>
''' Fields and helpers the pieces of Barnameh_list share, and the handler of datagrid.MouseDoubleClick for the modes MainWindow opens the list in (Tag).
''' </summary>
Partial Public Class Barnameh_list

    ''' <summary>
    ''' Run on Loaded. The SQL is the hidden string PooyeshList runs at the same point.
    ''' </summary>
    Private ReadOnly SaveLog_UserActions As String = Core.DataLayer.Encoder.VConvert.DecryptString("zh6d+/wUVQ==*")
    ''' <summary>
    ''' First caption of btnChangeSazman: the one PooyeshList's toggle gives it while the persons are shown.
    ''' </summary>
    Private ReadOnly ChangeSazman As String = "سازمان پس گیرنده دریافت کننده"
    Dim pathxml As String = ""

    ''' <summary>
    ''' Runs on a pool thread. RunFilter reads the filter controls, so it runs on the window's thread.
    ''' </summary>
    Private Sub LoadFilterData()
        Dispatcher.Invoke(Sub() RunFilter())
    End Sub

    Private Sub FilterDataLoaded(task As Task)
        IMGlOADING.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
        If task.IsFaulted Then PersianMessageBox_Mhclass.Show(task.Exception.GetBaseException.Message, "", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
    End Sub

    ''' <summary>
    ''' Writes the bills of the range to an XML file beside the program; SetpathxmlMessage shows its path.
    ''' </summary>
    Private Sub CreateXmlMehvar(list As List(Of Barnameh))
        Dim path As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mehvar_" & Date.Now.ToString("yyyyMMddHHmmss") & ".xml")
        Using writer As New StreamWriter(path)
            Dim serializer As New XmlSerializer(GetType(List(Of Barnameh)))
            serializer.Serialize(writer, list)
        End Using
        pathxml = path
    End Sub

    Private Sub RemoveZero()
        Dim az As String = "", ta As String = ""
        Dispatcher.Invoke(Sub()
                              az = txtTarikhAz.Text
                              ta = txtTarikhTa.Text
                          End Sub)
        Dim result As Integer = New QuateZaEntities().Sp_RemoveZero(az, ta)
    End Sub

    Private Sub SetpathxmlMessage()
        IMGlOADING.Visibility = Visibility.Hidden
        IMGlOADING1.Visibility = Visibility.Hidden
        Mouse.OverrideCursor = Nothing
        If pathxml <> "" Then
            PersianMessageBox_Mhclass.Show(pathxml, "فایل ذخیره شد", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Information)
            pathxml = ""
        End If
    End Sub

    ''' <summary>
    ''' Does for the double-clicked bill what the MainWindow button that opened the list is for.
    ''' The plain list ("0") and the list reopened after a copy ("insert") have no double-click action.
    ''' </summary>
    Private Sub datagrid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles datagrid.MouseDoubleClick
        If ItemsControl.ContainerFromElement(datagrid, TryCast(e.OriginalSource, DependencyObject)) Is Nothing Then Exit Sub
        Dim row = TryCast(datagrid.SelectedItem, Sp_BarnameListKol_Result)
        If row Is Nothing Then Exit Sub
        Dim id As Long = row.barnamehID
        Try
            Select Case CStr(Me.Tag)
                Case "1" ' issue a bill with the transfer's settings: a copy of this one
                    copysub(id)
                Case "3" ' final weight: the goods line edit
                    ViewKalaChilds_Click(sender, e)
                Case "8" ' accounting sheet
                    Dim hesabdari As New Barnameh_hesabdari With {.Tag = id}
                    hesabdari.ShowDialog()
                    t = Nothing
                    BtnFilter_Click(sender, e)
                Case "9"
                    PrintChap.modirfani(id)
                Case "10" ' component control: the bill's goods lines
                    lblSubject_Copy.Content = "کنترل اجزا"
                    lblBarnameh.Content = "شماره بارنامه : " & row.ShomareBarname & " - سریال بارنامه : " & row.SerialBarname
                    GridkalaSelect.Visibility = Visibility.Visible
                    GridGirandeSelect.Visibility = Visibility.Hidden
                    _parentID = id
                    GridkalaSelect.ItemsSource = db.Barnameh_Kala.Where(Function(x) x.ParentID = id).ToList
                    SelectKala.Visibility = Visibility.Visible
                Case "11"
                    PrintChap.soorathesabDriver(id)
                Case "12"
                    PrintChap.havaleBargiri(id)
                Case "13"
                    PrintChap.BARNAMEHRASMIPRINT(id)
                Case "14"
                    Dim chapkind As String = db.CompanyInf.Select(Function(c) c.chapkind).FirstOrDefault
                    PrintChap.barnamehSystemi(id, "", chapkind, False, False)
                    PrintChap.barnamehSystemi(id, "o", chapkind, False, False)
                Case "15"
                    PrintChap.ZobPrint(id)
                Case "16"
                    PrintChap.FooladPrint(id)
            End Select
        Catch ex As Exception
            PersianMessageBox_Mhclass.Show(ex.Message, "خطا", PersianMessageBox_Mhclass.MsgMhButton.OK, PersianMessageBox_Mhclass.MsgMhIcon.Error)
        End Try
    End Sub

End Class
