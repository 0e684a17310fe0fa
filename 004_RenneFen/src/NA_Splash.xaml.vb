Option Explicit On
Option Infer Off

Imports System.IO
Imports System.ServiceProcess
Imports System.Windows
Imports System.Windows.Shell

''' <summary>
''' Startup window. It settles the trace flag, shows the version, works out the program and data
''' folders, starts the log, runs NA_Start, adds the jump-list task and then closes itself.
''' </summary>
Public Class NA_Splash

    Private Sub NA_Splash_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Dim progCmdLine As String = ""
        Dim versionStr As String

        Try
            'NOTE: Any Messagebox in a splash window when shifted using Win+Up/Down Arrow key
            '      Windows moves the Messagebox to the last primary screen and the splash window
            '      blocks the Messagebox from being seen. This is probably a bug, fixed in Version 4.8
            '      but target build for NAV4 is Version 4.7.2 and will not be changed now. So, to be
            '      safe Show the window now, before doing anything else that may cause a MesssageBox to be displayed.

            If My.Computer.Keyboard.ShiftKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown Then
                Dim response As MessageBoxResult

                response = MessageBox.Show("Starting Nurse's Aide application" & CRLF & "Start trace?",
                                           "Nurse's Aide Start Up", MessageBoxButton.YesNoCancel, MessageBoxImage.Question, MessageBoxResult.Yes)

                If response = MessageBoxResult.Cancel Then
                    ShutDown()
                    Exit Sub                ' Cancel starts nothing (no database, no login)
                ElseIf response = MessageBoxResult.Yes Then
                    ' Appending /LOG makes uiTrace true below. The jump-list task built later also
                    ' carries it.
                    progCmdLine = Command.Trim()
                    progCmdLine &= " /LOG"
                Else
                    progCmdLine = Command.Trim()
                End If
            Else
                progCmdLine = Command.Trim()
            End If

            ' Any command line that contains either flag turns tracing on, whether it came from
            ' the shell, the jump list or the Yes answer above.
            uiTrace = progCmdLine.ToUpper.Contains(cCmdLineFlgLOG) Or progCmdLine.ToUpper.Contains(cCmdLineFlgTRACE)

            versionStr = "Version: " & ShowVersionNo(System.Windows.Application.ResourceAssembly.GetName.Version.ToString(3))
            VersionText.Content = versionStr

            Show()
            Do_Events()     'Force the splash window to display

            '###########################################################################################################################################
            'NOTE: Application path for installed application will be the path name/folder where the program is initially installed unless it is 
            '      moved. Data path may be different from the program path. But during testing path used for ue may be under a different structure
            '      (typically under a Visual Studio project folder). So, in this case, we need to be sure the path structure is setup as it would be
            '      for the installed program.
            'NOTE: The program path must be under the \bin, \Debug, or \Release folder (one (1) level down from ..\bin, ..\Debug, or ..\Release) 
            '      relative to the data path (i.e. \ND_4Aj), so the calculation of the data path from the program path will work correctly. (All three
            '      folders are normally excluded from source code control, so the program path should be a cycle thru the code structure as it will
            '      finally be installed. Normally ..Debug is used in testing.
            '###########################################################################################################################################
            uiAppPath_pgm = Directory.GetCurrentDirectory() & "\"       'Since testing has program structured to cycle thru code structure
            ' Every occurrence anywhere in the path is removed, so C:\Proj\NAV4\bin\Debug\ becomes
            ' C:\Proj\NAV4\. The Replace calls are case-sensitive.
            uiAppPath_pgm = uiAppPath_pgm.Replace("\bin", "").Replace("\Debug", "").Replace("\Release", "")  'Be sure not needed folders are stripped-off

            ' The data folder is derived from the stripped program path, so that path must already
            ' be in its installed shape.
            uiAppPath_data = DorvaLor.Share_Rpts.GetDataDir(uiAppPath_pgm)
            If uiTrace Then
                Dim msgTxt = New FloatMsg()
                msgTxt.DisplayText = "Program path: " & uiAppPath_pgm & CRLF & CRLF & "Data path: " & uiAppPath_data & CRLF & CRLF & versionStr
                msgTxt.DisplayTime = 20
                msgTxt.Show()
            End If
            '###########################################################################################################################################

            'Dont write data to ini file unless trace is ON
            Logit = New NAV4_DBAcc.Log2Ini()                                    'Start tracing
            Logit.FileName = uiAppPath_data & "NAV4_Log.ini"                    'Set the tracing output file
            ' The file size is managed before the first LogNext, so this run's startup entry is
            ' written after any trimming.
            Call NAV4_DBAcc.SharedFns.ManageFileSize(Logit.FileName)

            ' Section is set before the first LogNext so the entry goes to NavLog.
            Logit.Section = NavLog
            Logit.LogNext("NA_Splash:NA_Splash_Loaded-Nurse's Aide application " & versionStr.ToLower())

            If Not NA_Start() Then      'Start NA using NA_Start() function
                ' The trace email is sent only on a failed start while tracing is on.
                If uiTrace Then Call send_Trace_Email()
                ShutDown()
            End If

            ' The task gets the current command line plus " /log". If /LOG is already there it is
            ' doubled, which still matches the Contains test.
            createJumpListItems(progCmdLine)
            Close()
        Catch ex As Exception        'This is the last-ditch exception handler
            'NOTE: This exception handler may never be called. This is because there may be no open database
            '      for errors to be written to, and there is no gui interface connected to any database
            '      to signal the operator. The error could possibly be written to the program's trace
            '      file, but there is no guarantee it will be visible. The operator will possibly see
            '      a window briefly flash as the program abends or simply see the program immediately close.
            'Attempt to handle the error
            versionStr = "Error in starting up Nurse's Aide application."
            ' versionStr is reused here to hold the error text shown to the operator below.
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.rethrwerr,
                                          235311, versionStr, ex, "No remedy is available.",
                                          "NA_Splash.Loaded")             'Handle/log the error

            If rethrow Then
                ' A bare Throw keeps the original stack trace.
                Throw                       'Throw to the next handler
            End If

            MessageBox.Show(versionStr, "Fatal Error in Start Up", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
            ShutDown()
        End Try
    End Sub

    Private Sub createJumpListItems(ByVal cmdLine As String)
        'Create Jump list task item 

        ' Creating an instance of JumpTask (represents a Jump List task entry). Add all properties/values to the Jump Task
        ' I.e. the full application path, the path of the working folder if there are shortcuts to files within the program
        ' The Tile text, and a tile description (that is displayed when you hover over the item in the jumplist).
        Dim JumpTask1 As New JumpTask()

        'Create Jump List
        MyJumpList = New JumpList()                         'Create Jump List
        JumpList.SetJumpList(Application.Current, MyJumpList)   'Add the Jumplist to the current application window

        ' The exe path uses the current directory as it is, not the stripped uiAppPath_pgm. Only
        ' the working directory uses the stripped path.
        JumpTask1.ApplicationPath = Directory.GetCurrentDirectory() & "\RenneFen.exe"
        JumpTask1.WorkingDirectory = uiAppPath_pgm
        JumpTask1.Title = "Open with Trace"
        JumpTask1.Description = "Opens the Nurse's Aide program with tracing/logging enabled"

        'Add arguments to JumpTask (optional)
        JumpTask1.Arguments = cmdLine & " /log"
        ' Add the JumpTasks to the JumpList and then apply it
        MyJumpList.JumpItems.Add(JumpTask1)
        ' Apply hands the list to the Windows shell. It replaces any list set earlier for this
        ' application.
        MyJumpList.Apply()
    End Sub

End Class
