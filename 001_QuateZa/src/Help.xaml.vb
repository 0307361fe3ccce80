' Lists the .htm help pages in a folder named htm, resolved against the current working directory,
' and opens a double-clicked page in its associated program. Loading builds a DataTable with each
' file's name, a fixed type caption and its size in kilobytes, sorted by name descending. Escape,
' the image and the button close the window, and the rectangles and the label drag it.
Imports System.IO
Imports System.Windows.Media.Animation
Imports System.Runtime.InteropServices

Public Class Help
    Private Db As QuateZaEntities = New QuateZaEntities
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Wired to the window's PreviewKeyDown, so Escape closes the window whichever child has focus;
    ''' the handler below is wired the same way.
    ''' </summary>
    Private Sub VasileName_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' DragMove throws unless the left mouse button is down, so the exception is swallowed to keep
    ''' the window open.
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

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub Help_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            ' Any failure here, such as a missing htm folder, is swallowed and leaves the grid
            ' empty.
            Dim directoryInfo As New DirectoryInfo("htm")
            Dim fileList As FileInfo() = directoryInfo.GetFiles("*.htm")
            Dim dt As New DataTable("Folder List")
            Dim fileName As New DataColumn("Name")
            Dim fileType As New DataColumn("Type")
            Dim fileString As New DataColumn("Size")
            dt.Columns.Add(fileName)
            dt.Columns.Add(fileType)
            dt.Columns.Add(fileString)
            Dim driveRow As DataRow
            For Each file As FileInfo In fileList
                driveRow = dt.NewRow()
                driveRow("Name") = file.Name
                driveRow("Type") = "فایل راهنما"
                ' VB's / divides as Double and Convert.ToInt32 rounds to the nearest integer,
                ' halves to even: 3000 bytes gives 2.93, shown as 3; 2560 bytes gives 2.5, shown
                ' as 2.
                driveRow("Size") = Math.Round(Convert.ToInt32(file.Length / 1024)).ToString()
                dt.Rows.Add(driveRow)
            Next
            Dim dw As DataView = dt.DefaultView
            dw.Sort = "Name DESC"
            DataGrid_Copy.ItemsSource = dw
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DataGrid_Copy_MouseDoubleClick_1(sender As Object, e As MouseButtonEventArgs) Handles DataGrid_Copy.MouseDoubleClick
        Dim selectedRowIndex As Object = DataGrid_Copy.SelectedItem
        If Me.DataGrid_Copy.SelectedCells.Count = 0 Then Exit Sub
        ' Takes the text of the first selected cell in the selected row and passes htm//<text> to
        ' Process.Start, so a page opens only when that cell holds a file name.
        Dim value As String = TryCast(Me.DataGrid_Copy.SelectedCells(0).Column.GetCellContent(selectedRowIndex), TextBlock).Text
        Dim frmshow As Process = Process.Start("htm//" & value.ToString())
    End Sub
End Class
