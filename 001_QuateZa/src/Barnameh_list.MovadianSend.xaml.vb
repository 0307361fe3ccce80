' Reads an integer id from the selected grid row, shows a loading image and wait cursor, then
' starts a background task whose continuation runs on the UI thread.
Imports QuateZa.Barnameh.class_iran
Imports NobatClient
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Windows.Threading
Imports System.IO.Compression
Imports MhClassLib.jsonPars
Imports MhClassLib
Imports System.Windows.Media.Animation

Partial Public Class Barnameh_list
    Inherits System.Windows.Window
    Implements System.Windows.Markup.IComponentConnector


    Private Sub movadianSend_Click(sender As Object, e As RoutedEventArgs)
        Dim item = datagrid.SelectedItem
        ' CInt throws if the first selected cell's text is not numeric.
        Dim id = CInt(TryCast(datagrid.SelectedCells(0).Column.GetCellContent(item), TextBlock).Text)
        IMGlOADING.Visibility = Visibility.Visible
        Mouse.OverrideCursor = Cursors.Wait
        ' FromCurrentSynchronizationContext schedules the continuation on the UI thread.
        Dim sendTask = Task.Factory.StartNew(Sub()

                                             End Sub).ContinueWith(Sub()

                                                                   End Sub, TaskScheduler.FromCurrentSynchronizationContext)

    End Sub


End Class
