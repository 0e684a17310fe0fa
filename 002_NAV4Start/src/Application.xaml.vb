' Marks every exception that reaches the dispatcher unhandled as handled, so the application keeps
' running instead of closing.
Imports System.Windows.Threading

Partial Public Class Application
    Private Sub Application_DispatcherUnhandledException(sender As Object, e As System.Windows.Threading.DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        Try
            e.Handled = True
        Catch

        End Try
    End Sub
End Class
