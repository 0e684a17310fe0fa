' Reports exceptions left unhandled on the UI thread: one known Undo-context error goes only to
' the console, any other appears in an error box with its message and stack trace, and both are
' marked handled.
Imports System
Imports System.Windows
Public Class Application

    ' Add exception handling:
    Private Sub Application_DispatcherUnhandledException(ByVal sender As System.Object, ByVal e As System.Windows.Threading.DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        Try
            Dim crlf As String = Convert.ToChar(13) + Convert.ToChar(10)
            Dim errMsg As String = "A Nurse's Aide Float Message error has occurred: " + crlf
            errMsg += e.Exception.Message + crlf + crlf
            errMsg += e.Exception.StackTrace

            If e.Exception.Message.StartsWith("The Undo operation encountered a context that is different from what was applied in the corresponding Set operation") Then
                Console.WriteLine("Application.DispatcherUnhandledException: " + e.Exception.Message)
            Else
                System.Windows.MessageBox.Show(errMsg, "Nurse's Aide Program Error", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
            End If

            ' Keeps the application running; if anything above throws, the empty Catch swallows it
            ' and Handled stays False.
            e.Handled = True

        Catch ex As Exception
        End Try

    End Sub

End Class
