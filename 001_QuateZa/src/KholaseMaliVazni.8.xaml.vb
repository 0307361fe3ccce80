' Runs pross behind a busy indicator: a background task shows the loading image and wait cursor on
' the UI thread, runs pross through the Dispatcher, waits for it, then resets both, and a
' UI-context continuation resets them again.
Imports System.Data.Entity
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Xceed.Wpf.Toolkit
Imports Stimulsoft.Report
Imports Stimulsoft.Base
Imports System.Threading.Tasks

Partial Public Class KholaseMaliVazni
    Inherits Window

#Region "Variable"
#End Region

    ''' <summary>
    ''' Shows the loading image and wait cursor while pross runs through the Dispatcher, then restores
    ''' both.
    ''' </summary>
    Private Sub Rectangle_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        Dim a As New Task(Sub()

                              Dispatcher.Invoke(Sub()
                                                    Mouse.OverrideCursor = Cursors.Wait
                                                    IMGlOADING.Visibility = Visibility.Visible
                                                End Sub)

                              Dim b = New Task(
    Function()
        ' Pross itself executes on the UI thread, so the window stays unresponsive until it
        ' returns.
        Dispatcher.Invoke(Sub() pross())
    End Function)
                              b.Start()
                              ' Blocks only the background thread, so the image is hidden only
                              ' after pross finishes.
                              Task.WaitAll(b)
                              Dispatcher.Invoke(Sub() IMGlOADING.Visibility = Visibility.Collapsed)
                              Dispatcher.Invoke(Sub() Mouse.OverrideCursor = Nothing)


                          End Sub)

        ' Runs on the UI context captured here and leaves the image Hidden, not Collapsed.
        a.ContinueWith(Sub()
                           IMGlOADING.Visibility = Visibility.Hidden
                           Mouse.OverrideCursor = Nothing


                       End Sub, TaskScheduler.FromCurrentSynchronizationContext())
        a.Start()




    End Sub
End Class
