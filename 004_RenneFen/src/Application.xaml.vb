' Last-chance handler for exceptions that escape the WPF dispatcher. It builds a message from the
' exception text and stack trace and logs it when a logger exists. It then shows the message in a
' box, except for one specific Undo-context message, which only goes to the console. Every
' exception reaching it is marked handled, so the application keeps running.
Imports System.Windows
Imports System.Windows.Threading

Public Class Application

    ''' <summary>
    ''' A new AssemblyInfo is built on each read, so it reflects the executing assembly's metadata.
    ''' </summary>
    Friend ReadOnly Property Info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        <DebuggerHidden()>
        Get
            Return New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly())
        End Get
    End Property

    Private Sub Application_DispatcherUnhandledException(ByVal sender As Object, ByVal e As DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        ' The whole handler sits in a Try with an empty Catch, so a failure while logging or
        ' showing the box is dropped rather than raised again from inside the handler.
        Try
            Dim errMsg As String = "A Nurse's Aide Application error has occurred: " & ProjStuf.CRLF
            errMsg = errMsg & e.Exception.Message & ProjStuf.CRLF & ProjStuf.CRLF
            errMsg &= e.Exception.StackTrace
            If ProjStuf.Logit IsNot Nothing Then
                ProjStuf.Logit.LogMulti(errMsg)
            End If

            ' This exact message is only written to the console, with no dialog, but it is still
            ' logged above and marked handled below.
            If e.Exception.Message.StartsWith("The Undo operation encountered a context that is different from what was applied in the corresponding Set operation") Then
                Console.WriteLine("Application.DispatcherUnhandledException: " & e.Exception.Message)
            Else
                MessageBox.Show(errMsg, "Nurse's Aide Program Error", MessageBoxButton.OK, MessageBoxImage.Hand, MessageBoxResult.OK)
            End If
            ' Marking the exception handled stops WPF from ending the process after this handler
            ' returns.
            e.Handled = True
        Catch ex As Exception
        End Try
    End Sub

End Class
