Imports System.Windows
Imports System.Windows.Threading

Class Application

    ' System.Windows.Application events (such as Startup, Exit, and DispatcherUnhandledException)
    ' can be handled in this file.

    Private Sub Application_DispatcherUnhandledException(sender As Object, e As DispatcherUnhandledExceptionEventArgs)
        MessageBox.Show("مشکلی در اجرای برنامه وجود دارد" + e.Exception.Message, "خطای برنامه نویسی", MessageBoxButton.OK, MessageBoxImage.Error)
        e.Handled = True
    End Sub
End Class
