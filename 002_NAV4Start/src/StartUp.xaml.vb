' Downloads newer program files from an FTP host, then starts the main program. When the window
' loads, it reads the command line and an .ini file and picks the host. The FTP branch gives the
' file list to a BackgroundWorker, whose Doit routine downloads into a staging directory and sends
' coded progress numbers to the progress form. Any failure or a cancel clears lclLocalPath. When
' the window closes, a non-empty lclLocalPath means the staged files are moved into the program
' directory and any flagged installers are run. The main program is launched in every case. Option
' Compare Text makes string =, <> and Select Case comparisons ignore case.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows

Public Class StartUp

    ' This is the worker thread BackgroundWorker object; the drives
    '   this puppy
    '********************************************************
    Dim progFrm As FTP_Trans = Nothing
    ''' <summary>
    ''' Declared WithEvents so that FTP2Local can swap in a new instance and event wiring follows
    ''' the assignment.
    ''' </summary>
    Private WithEvents trans As New clsFTP ' FTP transfer class object
    ''' <summary>
    ''' Runs Doit off the UI thread. The ProgressChanged and RunWorkerCompleted handlers run back on
    ''' the window's thread, which is why only they touch progFrm.
    ''' </summary>
    Private WithEvents bgWorker As New BackgroundWorker
    '********************************************************

    Private lclLocalPath As String = "" ' Directory to which A)pplication software code is downloaded/created into; and B) info up/downloaded
    ''' <summary>
    ''' Remote FTP directory, always ending in "/", so that file names can be appended to it
    ''' directly in Doit.
    ''' </summary>
    Private lclRemotePath As String = ""
    ''' <summary>
    ''' Command line passed on unchanged to the main program at close, plus " /Log" when the .ini
    ''' turns tracing on.
    ''' </summary>
    Private cmdLine As String = ""
    ''' <summary>
    ''' Holds either the raw FileList.txt lines or directory names during parsing, then only the
    ''' names that need downloading. The progress handler indexes into it.
    ''' </summary>
    Private fils2Trans() As String ' Array of file names to be transfered

    ''' <summary>
    ''' Both worker flags must be set before use, because ReportProgress and CancelAsync throw on a
    ''' worker that does not allow them.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        bgWorker.WorkerReportsProgress = True
        bgWorker.WorkerSupportsCancellation = True

        ' Gives the array a non-Nothing value, so Count and Length work in the progress handler
        ' before Doit fills it.
        fils2Trans = "".Split(" ")

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Doit gets the worker so that it can report progress and poll for
    ''' cancellation.
    ''' </summary>
    Private Sub bgWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorker.DoWork
        Doit(CType(sender, BackgroundWorker))
    End Sub

    Private Sub bgWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
        ' Values below 2000 set the progress bar (1000 + percentage),
        '   2000 + index shows the file being downloaded,
        '   3000 + number shows "Transferring file x of y",
        '   4000 and above shows the progress form.
        '=========================================================

        Dim fpath As String = ""
        Dim filenm As String = ""

        ' Example: ReportProgress(1060) gives idx 60 and a bar at 60%, and 3003 gives idx 3 and
        ' "Transferring file 3 of n". For codes of 4000 and above idx is ignored.
        Dim ipv As Integer = e.ProgressPercentage
        Dim idx As Integer = (ipv Mod 1000)

        ' Statics keep the last value across events, so the bar is only rewritten when the
        ' percentage actually changes.
        Static lastBar2 As Integer = -1
        Static lastBar3 As Integer = -1

        Select Case ipv

            Case Is < 1000

                If lastBar2 <> idx Then
                    lastBar2 = idx
                End If

            ' Doit sends 1000 + the percentage of files started, so the last file gives 1100 and
            ' idx 100.
            Case Is < 2000

                If lastBar3 <> idx Then
                    lastBar3 = idx
                    progFrm.files_Value = idx
                End If

            ' idx here is zero-based (Doit sends 2000 + pnum), so it is checked against 0..Count-1
            ' before indexing.
            Case Is < 3000

                If idx >= 0 AndAlso idx < fils2Trans.Count Then
                    SharedFns.Split_PthFn(fils2Trans(idx), fpath, filenm)
                    progFrm.file1_Text = "Downloading: " + filenm
                End If

            ' idx here is one-based (Doit sends 3001 + pnum), hence the range 1..Count.
            Case Is < 4000

                If idx > 0 AndAlso idx <= fils2Trans.Count Then
                    progFrm.files_Text = "Transferring file " + CStr(idx) + " of " + CStr(fils2Trans.Length)
                End If

            Case Else

                ' Doit sends 4001 before every file, so the hidden progress form appears with the
                ' first transfer.
                progFrm.Show()

        End Select

    End Sub

    Private Sub bgWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted

        ' A cancelled or failed run leaves the bar where it stopped. Only a clean finish forces it
        ' to 100.
        If e.Cancelled = False AndAlso e.Error Is Nothing Then

            progFrm.files_Value = 100.0

        End If

        ' Closing the window triggers StartUp_Closed, which decides from lclLocalPath whether to
        ' install the downloaded files.
        Me.Close()

    End Sub

    Private Sub StartUp_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        ' progFrm exists only after FTP2Local has run, so it can still be Nothing here.
        If Not progFrm Is Nothing Then progFrm.Close()

        If lclLocalPath.Trim.Length > 0 Then ' Did the /REPLACE command run OK?

            ' Transfer new files to correct location
            UpdFromNet.Put2LogFile("StartUp.StartUp_Closed: Calling program to move files into installation directory")
            ' Moves the staged files from lclLocalPath into NA_Dir, which CheckAndStart sets to
            ' the program directory.
            UpdFromNet.Get_Updates(lclLocalPath, UpdFromNet.NA_Dir)

            ' Run any .Install.### files that were newer than the previous version
            For num4pgm = 0 To UpdFromNet.RunPgms.Count - 1

                ' The trailing space makes sure Split with a limit of 2 always returns two parts.
                ' "Setup.exe /q" gives "Setup.exe" and "/q ", while "Tool.exe" gives "Tool.exe"
                ' and an empty argument string.
                Dim pgmArgs = (UpdFromNet.RunPgms(num4pgm) + " ").Split(New Char() {" "c}, 2) ' "!prog args" in FileList.txt
                If IO.File.Exists(UpdFromNet.AppPath_pgm + pgmArgs(0)) Then

                    ' Programs are looked up only in the program directory. Entries whose file is
                    ' missing there are skipped silently.
                    Process.Start(UpdFromNet.AppPath_pgm + pgmArgs(0), pgmArgs(1).Trim)
                    SafeNativeMethods.Do_Events()

                End If

            Next num4pgm

        End If

        ' Runs on every close, including the early exits in CheckAndStart and failed downloads, so
        ' the main program is launched unless Process.Start throws.
        Try
            UpdFromNet.Put2LogFile("StartUp.StartUp_Closed: Shell to Nurse's Aide application: " + UpdFromNet.AppPath_pgm + "RenneFen.exe " + cmdLine)
            ' cmdLine carries the original arguments, plus " /Log" when TraceCode in the .ini
            ' enabled tracing.
            Process.Start(UpdFromNet.AppPath_pgm + "RenneFen.exe ", cmdLine)
        Catch ex As Exception
            UpdFromNet.Put2LogFile("StartUp.StartUp_Closed: Error(2) - " + ex.Message)
        End Try

    End Sub

    Private Sub StartUp_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        CheckAndStart()
    End Sub

    Private Sub StartUp_StateChanged(sender As Object, e As EventArgs) Handles Me.StateChanged
        Dim ndx = GenTools.Get_Form_Index("FTP_Trans")
        ' Brings the progress form back into view whenever this window changes state, such as
        ' after a restore from minimized.
        If ndx > -1 Then Application.Current.Windows(ndx).Visibility = Visibility.Visible
        ' A restored window with a negative Top is off screen, so it is moved to a fixed visible
        ' spot.
        If WindowState = WindowState.Normal AndAlso Top < 0.0 Then
            Top = 300.0
            Left = 300.0
        End If
    End Sub

    Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Cancel.Click
        ' During a download the worker stops after the file in hand and closes the window itself,
        '   with nothing moved into the installation directory.
        If bgWorker.IsBusy Then
            ' Only requests the stop. Doit checks CancellationPending before each file, then
            ' RunWorkerCompleted closes the window.
            bgWorker.CancelAsync()
            Return
        End If
        Me.Close()
    End Sub

    Private Sub cmd_Update_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Update.Click

        Try

            ' Disabled at once and never re-enabled, so the replace sequence can run at most once
            ' per window.
            cmd_Update.IsEnabled = False

            ' lclLocalPath is the staging directory, so without it there is nothing to copy from.
            If lclLocalPath.Trim.Length = 0 Then
                UpdFromNet.Put2LogFile("cmd_Update_Click: No Source directory provided.)")
            Else

                ' Destination comes from LocalCodeDirectory in the .ini. Copying a directory onto
                ' itself is refused by the next test.
                UpdFromNet.NA_Dir = GetLocalPath()

                If lclLocalPath.ToUpper = UpdFromNet.NA_Dir.ToUpper Then
                    txt_Msg.Text = "cmd_Update_Click: Source and Destination directories are the same (" + lclLocalPath + ")"
                ElseIf UpdFromNet.NA_Dir.Trim.Length = 0 Then
                    txt_Msg.Text = "cmd_Update_Click: Destination directory not specified"
                Else

                    UpdFromNet.Put2LogFile("cmd_Update_Click: Start moving files from '" + lclLocalPath + "' to '" + UpdFromNet.NA_Dir + "'.")

                    Dim tmp As String
                    Dim isFiles2Update As Boolean

                    ' The second argument is True unless Force Updates is ticked. CheckAndStart
                    ' ticks it by default.
                    isFiles2Update = UpdFromNet.Search_Files(lclLocalPath, Not (chk_Force_Updates.IsChecked))

                    If Not isFiles2Update Then

                        ' Files were listed but none qualified. This is reported as a failure only
                        ' when forcing was off.
                        If Not chk_Force_Updates.IsChecked AndAlso UpdFromNet.file_list.Count > 0 Then
                            txt_Msg.Text = "Files could not be updated."
                        Else
                            txt_Msg.Text = "There are no files to update."
                        End If

                    Else

                        ' A string of spaces, one character per listed file, passed to backup,
                        ' replace and rollback alike.
                        tmp = New String(" ", UpdFromNet.file_list.Count)

                        Dim replSuccess = False

                        ' Replace runs only after a successful backup, so a rollback always has
                        ' something to restore from.
                        If UpdFromNet.Backup_Files(tmp) Then

                            SafeNativeMethods.Do_Events() ' Let everything catch up

                            txt_Msg.Text = "Backup of files completed successfully."

                            If UpdFromNet.Replace_Files(lclLocalPath, tmp) Then

                                SafeNativeMethods.Do_Events() ' Let everything catch up

                                txt_Msg.Text = "Files updated successfully."
                                replSuccess = True

                                SafeNativeMethods.Do_Events() ' Let everything catch up

                            End If

                        End If

                        ' Reached both when the backup fails and when the replace fails. Either
                        ' way a rollback is tried.
                        If Not replSuccess Then

                            If UpdFromNet.RollBackFiles(tmp) Then
                                txt_Msg.Text = "Process failed; restored to previous version."
                            Else
                                txt_Msg.Text = "Process failed; previous version not restored!"
                            End If

                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            UpdFromNet.Put2LogFile("cmd_Update_Click: Error - " + ex.Message)
            txt_Msg.Text = "Error - " + ex.Message
        End Try

        ' The underscore marks the access key in WPF. The caption changes so the button now reads
        ' as leaving rather than aborting.
        cmd_Cancel.Content = "E_xit"

        Exit Sub

    End Sub

    ' iniFile is the name of the .ini file, based on the AppPath_data directory
    Public Sub CheckAndStart()

        ' Every exit path except the FTP one ends in Me.Close, so StartUp_Closed still runs and
        ' launches the main program.
        Dim tmp = ""
        Dim ipos As Integer

        Try

            ' The /LOG switch is tested case-insensitively anywhere in the command line. TraceCode
            ' in the .ini can also set it later.
            UpdFromNet.naTrace = Command().ToUpper.Contains("/LOG")

            UpdFromNet.AppPath_data = UpdFromNet.GetDataDir()

            UpdFromNet.LogIt = New Log2Ini
            UpdFromNet.LogIt.FileName = UpdFromNet.AppPath_data + "NAV4_Log.ini"
            ' Each run writes to its own section, named with the start date and time, in the
            ' shared log .ini.
            UpdFromNet.LogIt.Section = "NAV4_Start_" + DateTime.Now.ToString("yyyy/MM/dd_HH:mm:ss")

            UpdFromNet.AppPath_pgm = SharedFns.EndDelim(My.Application.Info.DirectoryPath, "\")

            ' When the program runs from a build output folder, these removals point AppPath_pgm
            ' back at the project folder.
            UpdFromNet.AppPath_pgm = UpdFromNet.AppPath_pgm.Replace("\bin", "").Replace("\Debug", "").Replace("\Release", "")

            chk_Force_Updates.IsChecked = True

            ' Does another instance of this program already exist?
            ' ----------------------------------------------------
            Dim pgmName = Process.GetCurrentProcess.ProcessName
            ' GetProcessesByName includes this process, so an upper bound above 0 means at least
            ' one other copy is running.
            If Process.GetProcessesByName(pgmName).GetUpperBound(0) > 0 Then
                UpdFromNet.Put2LogFile("StartUp.CheckAndStart: Previous instance running; exit")
                Me.Close()
                Exit Sub
            End If

            ' Read command line and set variables accordingly
            cmdLine = Command()
            UpdFromNet.Put2LogFile("StartUp.CheckAndStart: Command line = " + cmdLine)

            ' Is the main program already running???
            ' ---------------------------------------
            pgmName = "RenneFen"
            ' For the main program any match counts, since none should be running while its files
            ' may be replaced.
            If Process.GetProcessesByName(pgmName).GetUpperBound(0) > -1 Then
                UpdFromNet.Put2LogFile("StartUp.CheckAndStart: " + pgmName + " program is currently running")
                Me.Close()
                Exit Sub
            End If

            ' Determine pathname to .ini file
            ' --------------------------------
            ipos = cmdLine.ToUpper.IndexOf("/F")
            ' Requires at least one character after "/F". Example: `/F "C:\x\a.ini" /Log` gives
            ' `C:\x\a.ini /Log` once quotes are removed. The cut at the next "/" then leaves
            ' `C:\x\a.ini`, so the path itself cannot contain "/".
            If ipos > -1 AndAlso ipos < cmdLine.Length - 2 Then
                UpdFromNet.iniFile = cmdLine.Substring(ipos + 2).Trim
                UpdFromNet.iniFile = UpdFromNet.iniFile.Replace("""", "")
                ipos = UpdFromNet.iniFile.IndexOf("/"c)
                If ipos > 0 Then
                    UpdFromNet.iniFile = UpdFromNet.iniFile.Substring(0, ipos).Trim
                End If
            Else
                UpdFromNet.iniFile = UpdFromNet.AppPath_data + "NursesAide.ini"
            End If

            If IO.File.Exists(UpdFromNet.iniFile) Then
                UpdFromNet.Put2LogFile("StartUp.CheckAndStart: Using ini file '" + UpdFromNet.iniFile + "'")

                If Not UpdFromNet.naTrace Then
                    tmp = SafeNativeMethods.Get_INI_Val(UpdFromNet.iniFile, "Misc", "TraceCode")
                    ' Appending "*" keeps Substring from failing on an empty value. Only the first
                    ' character is then checked against Y, T or 1, in either case.
                    tmp = (tmp.Trim + "*").Substring(0, 1)
                    If "YyTt1".Contains(tmp) Then
                        UpdFromNet.naTrace = True
                        cmdLine += " /Log"
                    End If
                End If

            Else
                UpdFromNet.Put2LogFile("StartUp.CheckAndStart: Ini file not found: '" + UpdFromNet.iniFile + "'")
                ' An empty iniFile selects the built-in defaults both below and in FTP2Local.
                UpdFromNet.iniFile = "" ' Will cuse use of defaults
            End If


            ' Create Program Run list: all programs to run
            UpdFromNet.RunPgms = New List(Of String)

            ' The value must begin with "FTP:" to select the download path. Anything else is
            ' treated as a local source directory.
            tmp = SafeNativeMethods.Get_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "SourceCodePath", "").Trim
            If tmp.Length = 0 Then
                If UpdFromNet.iniFile.Length = 0 Then
                    ' With no .ini at all a built-in host is used. With an .ini that lacks the
                    ' key, the run stops here.
                    tmp = "FTP:203.0.113.10"
                Else
                    UpdFromNet.Put2LogFile("StartUp.CheckAndStart: No SourceCodePath in .ini file")
                    Me.Close()
                    Exit Sub
                End If
            Else
                UpdFromNet.Put2LogFile("StartUp.CheckAndStart: SourceCodePath is '" + tmp + "'")
            End If

            ' Generate the list of programs to run if they have changed
            ' ------------------------------------------------------------
            ' The Path '/' Separator is '/'. To change to FTP, must append: "FTP:"
            '==========================================================
            If tmp.ToUpper.StartsWith("FTP:") Then

                ' An old host address is first folded into a second one, so one test below covers
                ' both.
                tmp = tmp.Replace("203.0.113.20", "203.0.113.30")

                If tmp.Contains("203.0.113.30") Then

                    Try

                        ' Change to IP address on new server
                        '--------------------------------------------
                        tmp = tmp.Replace("203.0.113.30", "203.0.113.10")
                        ' The .ini is rewritten as well, so later runs read the new host,
                        ' credentials and directory directly.
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "SourceCodePath", "FTP:203.0.113.10")
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostUserID", "<ENCRYPTED_HOST_USER_ID>")
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostPassword", "<ENCRYPTED_HOST_PASSWORD>")
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostCodeDirectory", "/NewestCodeV4/")

                        UpdFromNet.LogIt.LogMulti("StartUp.CheckAndStart: Updated '" + UpdFromNet.iniFile + "' to GalneDor server settings.")

                    Catch ex As Exception
                        UpdFromNet.LogIt.LogMulti("StartUp.CheckAndStart: Error(0) - " + ex.Message)
                    End Try

                ElseIf tmp.Contains("ftp.SmarterAsp.net") Then

                    ' Same rewrite as above, for settings that still name the older hosting
                    ' service.
                    Try

                        ' Change to IP address on new server
                        '--------------------------------------------
                        tmp = tmp.Replace("ftp.SmarterAsp.net", "203.0.113.10")
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "SourceCodePath", "FTP:203.0.113.10")
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostUserID", "<ENCRYPTED_HOST_USER_ID>")
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostPassword", "<ENCRYPTED_HOST_PASSWORD>")
                        SafeNativeMethods.Set_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostCodeDirectory", "/NewestCodeV4/")

                        UpdFromNet.LogIt.LogMulti("StartUp.CheckAndStart: Updated '" + UpdFromNet.iniFile + "' to GalneDor server settings.")

                    Catch ex As Exception
                        UpdFromNet.LogIt.LogMulti("StartUp.CheckAndStart: Error(0) - " + ex.Message)
                    End Try

                End If

                ' Check all files on the host to see if any are newer than the corresponding
                '   local version of that file; if so, copy it to the local directory.
                '=========================================================================
                UpdFromNet.Put2LogFile("StartUp.CheckAndStart: Program calling FTP transfer program")

                ' Sets the install target before the download starts, because StartUp_Closed uses
                ' NA_Dir after the worker finishes.
                UpdFromNet.NA_Dir = UpdFromNet.AppPath_pgm
                ' Returns at once after starting the worker. The window closes later from
                ' RunWorkerCompleted.
                tmp = FTP2Local(tmp)  ' Download latest version of code

            Else

                ' Check all files on the local directory to see if any are newer than the corresponding
                '   "host" version of that file (.i.e. the equivalent file in the %ProgramFiles%
                '   directory) as specified in tmp; if so, the file timestamps will by "touched".
                ' No .Install.### files executed

                UpdFromNet.Put2LogFile("StartUp.CheckAndStart: No FTP transfer deemed necessary")

                ' No download: the source path itself is staged, and StartUp_Closed moves files
                ' from it into the program directory.
                lclLocalPath = tmp
                UpdFromNet.NA_Dir = UpdFromNet.AppPath_pgm
                Me.Close()

            End If

        Catch ex As Exception
            ' Logged with LogMulti rather than Put2LogFile, the trace-only log used elsewhere in
            ' this routine.
            UpdFromNet.LogIt.LogMulti("StartUp.CheckAndStart: Error(1) - " + ex.Message)
            Me.Close()
        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Worker-thread routine. It lists the remote directory, builds the list of names that need
    ''' downloading from FileList.txt (or the whole listing), then downloads each file and checks
    ''' it. Any error or cancel clears lclLocalPath, which stops StartUp_Closed from installing a
    ''' partial set. loc records the last step reached for error messages.
    ''' </summary>
    Private Sub Doit(worker As BackgroundWorker)

        Dim loc As Integer
        Dim num As Integer
        Dim ndx As Integer
        Dim fil_len As Long
        Dim msg As String
        Dim fname As String
        Dim pname As String
        Dim pstr As String
        Dim updFiles As List(Of String)
        Dim data_dir As clsFTP_Directory
        Dim msgbox As New FloatMsg

        Try

            loc = 0
            UpdFromNet.Put2LogFile("StartUp.Doit: Entering")

            data_dir = New clsFTP_Directory

            loc = 1
            trans.CurrentDirectory = lclRemotePath
            trans.KeepAlive = False

            ' Attmpt to access the directory
            '-------------------------------
            UpdFromNet.Put2LogFile("StartUp.Doit: Locn = " + CStr(loc))
            ' Uses the CurrentDirectory set on the line before. The listing is reused below for
            ' names, sizes and host timestamps.
            data_dir = trans.ListDirectoryDetail()

            loc = 2
            UpdFromNet.Put2LogFile("StartUp.Doit: Locn = " + CStr(loc))

            msgbox.DisplayTime = 16
            UpdFromNet.Put2LogFile("StartUp.Doit: Locn = " + CStr(loc))
            ' An empty listing means no download. lclLocalPath is left set, so the close handler
            ' still runs its move step.
            If data_dir.Count = 0 Then
                loc = 3
                msg = "No files found in '" & lclRemotePath & "'."
                UpdFromNet.Put2LogFile("StartUp.Doit: " + msg)
                msg += GenTools.CRLF + "Automatic updates not performed [1]." + GenTools.CRLF + GenTools.CRLF
                msg += "Please check our website for updates:" + GenTools.CRLF + "      http://www.updates.example/PgmUpdate"

                msgbox.DisplayText = msg

                msgbox.Show()
                Exit Sub
            End If

            loc = 4

            UpdFromNet.Put2LogFile("StartUp.Doit: Number of files found = " + CStr(data_dir.Count))
            ' With no staging directory, downloads go straight into the program directory.
            If lclLocalPath.Length = 0 Then lclLocalPath = UpdFromNet.AppPath_pgm

            If Not IO.Directory.Exists(lclLocalPath) Then
                UpdFromNet.Put2LogFile("StartUp.Doit: Creating Directory '" & lclLocalPath & "'")
                IO.Directory.CreateDirectory(lclLocalPath)
            End If

            loc = 5
            UpdFromNet.Put2LogFile("StartUp.Doit: Local path='" & lclLocalPath & "'")

            ' If the list of files to be transferred has not been downloaded, then
            '   transfer all files in the directory.
            '-----------------------------------------------------------------

            fname = "FileList.txt"
            ndx = data_dir.GetIndex(fname)

            ' Without FileList.txt every entry is taken. Non-file entries become blank lines,
            ' which the parser below skips.
            If ndx = -1 Then
                ' Upload/download all files in directory
                ReDim fils2Trans(0 To data_dir.Count - 1)
                num = data_dir.Count - 1
                ndx = 0
                Do While ndx <= num
                    If data_dir(ndx).FileType = FTP_FileType.File Then
                        fils2Trans(ndx) = data_dir(ndx).Filename
                    Else
                        fils2Trans(ndx) = ""
                    End If
                    ndx += 1
                Loop

                loc = 6

            Else

                loc = 7
                ' FileList.txt is fetched in text mode. The program files later switch back to
                ' binary.
                trans.UseBinary = False

                pname = Replace(lclLocalPath, "/", "\") + fname

                UpdFromNet.Put2LogFile("StartUp.Doit: Retrieving '" + lclRemotePath + fname + "' to '" + pname + "'")
                Try
                    ' A failed list download is reported, but the code still goes on to read
                    ' whatever local FileList.txt exists.
                    trans.Download(lclRemotePath + fname, pname, True)
                    loc = 8
                Catch ex As Exception
                    msg = "Error downloading '" + lclRemotePath + fname + "'. Error=" + ex.Message
                    msg += GenTools.CRLF + "Location = " + CStr(loc)
                    UpdFromNet.Put2LogFile("StartUp.Doit: " + msg)
                    msg += GenTools.CRLF + "Automatic updates not performed [2]." + GenTools.CRLF + GenTools.CRLF
                    msg += "Please check our website for updates:" + GenTools.CRLF + "      http://www.updates.example/PgmUpdate"
                    msgbox.DisplayText = msg
                    msgbox.Show()
                End Try

                ' Each line of the list becomes one entry, with an optional prefix character
                ' chosen below.
                fils2Trans = GenTools.ReadFile(pname)

                loc = 9

            End If

            updFiles = New List(Of String)

            For ndx = fils2Trans.GetLowerBound(0) To fils2Trans.GetUpperBound(0)

                msg = fils2Trans(ndx).Trim
                If msg.Length > 0 Then

                    loc = 10
                    pstr = msg.Substring(0, 1)

                    ' Prefix rules. "~" deletes the file locally, "=" updates only files already
                    ' installed, "<" always downloads, ">" is just stripped, "!" also queues a
                    ' program to run, and ";" is a comment. With no prefix the whole line is a
                    ' file name.
                    Select Case pstr

                        Case "~"

                            loc = 11
                            msg = msg.Substring(1).Trim
                            If msg.Length > 0 Then

                                ' The file is removed from both the program and staging
                                ' directories. msg is then cleared, so it is never downloaded.
                                If SharedFns.Kill_Rpt(UpdFromNet.AppPath_pgm + msg, True) <> 0 Then
                                    UpdFromNet.Put2LogFile("StartUp.Doit: Could not delete file '" + UpdFromNet.AppPath_pgm + msg + "'. File not copied from host.")
                                End If

                                If SharedFns.Kill_Rpt(lclLocalPath + msg, True) <> 0 Then
                                    UpdFromNet.Put2LogFile("StartUp.Doit: Could not delete file '" + lclLocalPath + msg + "'. File not copied from host.")
                                End If

                                msg = ""

                            End If

                        Case "="

                            loc = 12
                            msg = msg.Substring(1).Trim
                            ' Files missing from the program directory are skipped, so optional
                            ' components are not added to installs that lack them.
                            If Not IO.File.Exists(UpdFromNet.AppPath_pgm + msg) Then msg = ""

                        ' pstr stays "<", which later forces the download whatever the timestamps
                        ' say.
                        Case "<"
                            loc = 13
                            msg = msg.Substring(1).Trim

                        Case ">"
                            loc = 14
                            msg = msg.Substring(1).Trim

                        Case "!"
                            loc = 15
                            msg = msg.Substring(1).Trim
                            ' The full "prog args" text is queued, but only the program name is
                            ' kept for the download check. The entry is dropped again below if the
                            ' file is not downloaded.
                            UpdFromNet.RunPgms.Add(msg)
                            num = msg.IndexOf(" "c)
                            If num > 0 Then
                                msg = msg.Substring(0, num)
                            End If

                        Case ";"
                            loc = 16
                            msg = ""

                        Case Else
                            loc = 17
                            ' Clearing pstr makes sure later prefix tests cannot match on the
                            ' first letter of a plain file name.
                            pstr = ""

                    End Select
                    loc = 18

                    If msg.Length > 0 Then

                        num = data_dir.GetIndex(msg)
                        loc = 19
                        If num = -1 Then
                            UpdFromNet.Put2LogFile("StartUp.Doit: File '" + msg + "' not found in '" + lclRemotePath + "'.")
                            ' Removing the last item works because the entry for this line was the
                            ' most recent one added.
                            If pstr = "!" Then UpdFromNet.RunPgms.RemoveAt(UpdFromNet.RunPgms.Count - 1) ' runs only when downloaded
                            loc = 20
                        Else
                            fname = lclLocalPath + msg
                            ' A forced or missing local file is always fetched. Otherwise the
                            ' timestamps decide.
                            If pstr = "<" OrElse Not IO.File.Exists(fname) Then
                                loc = 21
                                updFiles.Add(msg)
                            Else
                                loc = 22
                                ' The 2-minute allowance absorbs clock and rounding drift. Host
                                ' 10:05 against local 10:04 is up to date, but against local 10:02
                                ' it downloads. Host dates before 2001 always download.
                                If data_dir(num).FileDateTime.AddMinutes(-2) > FileDateTime(fname) OrElse data_dir(num).FileDateTime < #1/1/2001# Then
                                    updFiles.Add(msg)
                                Else
                                    UpdFromNet.Put2LogFile("StartUp.Doit: File '" + msg + "' is up-to-date")
                                    If pstr = "!" Then UpdFromNet.RunPgms.RemoveAt(UpdFromNet.RunPgms.Count - 1) ' runs only when newer
                                End If
                            End If
                        End If
                    End If

                End If
                loc = 23
            Next ndx

            loc = 24
            UpdFromNet.Put2LogFile("StartUp.Doit: Filelist contains " + CStr(updFiles.Count) + " files")
            num = updFiles.Count
            ' With no updates num is 0, and ReDim to -1 gives an empty array, so the loop below
            ' does not run.
            ReDim fils2Trans(num - 1)
            For ndx = 0 To num - 1
                fils2Trans(ndx) = updFiles(ndx)
            Next ndx
            loc = 25

            For pnum = 0 To num - 1

                msg = fils2Trans(pnum).Trim
                ndx = data_dir.GetIndex(msg)
                fname = lclLocalPath + msg
                loc = 26
                UpdFromNet.Put2LogFile("StartUp.Doit: Transfer " + fname)

                If worker.CancellationPending Then
                    UpdFromNet.Put2LogFile("StartUp.Doit: Cancelled by the user")
                    ' Clearing the path stops StartUp_Closed from installing the files already
                    ' downloaded.
                    lclLocalPath = ""
                    Exit For
                End If

                worker.ReportProgress(4001)
                ' Example with 5 files: the third file (pnum 2) sends 1060, 3003 and 2002, meaning
                ' 60%, "file 3 of 5" and name index 2.
                worker.ReportProgress(1000 + CInt((pnum + 1) * 100 / num))
                worker.ReportProgress(3001 + pnum)
                worker.ReportProgress(2000 + pnum)

                loc = 27
                ' Host size is saved before the download to check the local copy afterwards.
                fil_len = data_dir(ndx).Size

                ' The old local copy must go first. If it cannot be deleted, the whole update is
                ' abandoned rather than mixing versions.
                If SharedFns.Kill_Rpt(fname, True) <> 0 Then
                    loc = 34
                    UpdFromNet.Put2LogFile("StartUp.Doit: Could not erase file '" + fname + "'")
                    lclLocalPath = ""
                    Exit For
                End If
                loc = 28

                ' Binary mode is set per file because FileList.txt may have left the transfer in
                ' text mode.
                trans.UseBinary = True
                UpdFromNet.Put2LogFile("StartUp.Doit: Retrieving '" + lclRemotePath + msg + "' to '" + fname + "'")
                Try
                    trans.Download(lclRemotePath + msg, fname, True)
                    loc = 29
                Catch ex As Exception
                    msg = "Error downloading '" + lclRemotePath + msg + "'. Error = " + ex.Message
                    msg += GenTools.CRLF + "Location = " + CStr(loc)
                    UpdFromNet.LogIt.LogMulti("StartUp.Doit: " + msg)
                    SharedFns.Kill_Rpt(fname, True)
                    lclLocalPath = ""
                    msg += GenTools.CRLF + "Automatic updates not performed [3]." + GenTools.CRLF + GenTools.CRLF
                    msg += "Please check our website for updates:" + GenTools.CRLF + "      http://www.updates.example/PgmUpdate"
                    msgbox.DisplayText = msg
                    msgbox.Show()
                    Exit For
                End Try

                ' A size mismatch deletes the partial file and abandons the update, as a download
                ' error does.
                loc = 30
                ' Verify that the file length is correct
                If fil_len <> My.Computer.FileSystem.GetFileInfo(fname).Length() Then
                    loc = 31
                    msg = "Complete file did not get transferred."
                    msg += GenTools.CRLF + "Location = " + CStr(loc)
                    UpdFromNet.LogIt.LogMulti("StartUp.Doit: " + msg)
                    SharedFns.Kill_Rpt(fname, True)
                    lclLocalPath = ""
                    msg += GenTools.CRLF + "Automatic updates not performed [4]." + GenTools.CRLF + GenTools.CRLF
                    msg += "Please check our website for updates:" + GenTools.CRLF + "      http://www.updates.example/PgmUpdate"
                    msgbox.DisplayText = msg
                    msgbox.Show()
                    Exit For
                End If
                loc = 32

                ' File transferred OK; set appropriate date on local file
                Dim fs As System.IO.FileInfo
                fs = New System.IO.FileInfo(fname)
                ' Stamping the local file with the host time makes the next run's comparison treat
                ' it as up to date.
                fs.CreationTime = data_dir(ndx).FileDateTime
                fs.LastWriteTime = data_dir(ndx).FileDateTime

                loc = 33

                loc = 35

                ' Pauses briefly between files.
                GenTools.Delay(0.1)

            Next pnum

            loc = 36
            UpdFromNet.Put2LogFile("StartUp.Doit: End of retrieval loop")

        Catch ex As Exception

            msg = "Error encountered = " + ex.Message
            msg += GenTools.CRLF + "Location = " + CStr(loc)
            UpdFromNet.LogIt.LogMulti("StartUp.Doit: " + msg)
            ' Any unexpected error also blocks installation at close.
            lclLocalPath = ""
            msg += GenTools.CRLF + "Automatic updates not performed [5]." + GenTools.CRLF + GenTools.CRLF
            msg += "Please check our website for updates:" + GenTools.CRLF + "      http://updates.example/PgmUpdates.aspx"
            msgbox.DisplayText = msg
            msgbox.Show()

        Finally
            UpdFromNet.Put2LogFile("StartUp.Doit: Exiting")
        End Try


    End Sub

    ''' <summary>
    ''' Sets credentials and the remote and staging paths on a fresh FTP object, strips the "FTP:"
    ''' prefix to get the host name, then starts Doit in the background. Returns the staging path,
    ''' or "" when a required .ini value is missing or an error occurs.
    ''' </summary>
    Public Function FTP2Local(ByVal ftpServerDir As String) As String

        Dim tmp As String = ""
        Dim retval As String = ""

        Try

            UpdFromNet.Put2LogFile("StartUp.FTP2Local: Start program")

            Dim ms As New CryptoMemoryStream

            ' Replacing the WithEvents field drops any earlier connection settings. Every property
            ' is set again below.
            trans = New clsFTP

            trans.KeepAlive = False
            trans.UseBinary = True
            trans.UsePassive = True

            ' With no .ini file, credentials come from built-in encrypted values and fixed remote
            ' and local directories are used.
            If UpdFromNet.iniFile.Length = 0 Then

                UpdFromNet.Put2LogFile("StartUp.FTP2Local: No ini file, so use defaults.")

                trans.Username = ms.Decrypt("")
                trans.Password = ms.Decrypt("")
                lclRemotePath = "/NewestCodeV4/"
                lclLocalPath = UpdFromNet.AppPath_pgm + "NewestCodeV4\"

            Else

                ' Get HostUserID from the .ini file
                '----------------------------------
                tmp = SafeNativeMethods.Get_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostUserID", "").Trim
                ' Each missing key clears lclLocalPath and leaves the Try early, so the function
                ' returns "" and nothing is downloaded.
                If tmp.Length = 0 Then
                    UpdFromNet.Put2LogFile("StartUp.FTP2Local: No HostUserID in .ini file")
                    lclLocalPath = ""
                    Exit Try
                End If

                trans.Username = ms.Decrypt(tmp)

                ' Get HostPassword from the .ini file
                '------------------------------------
                tmp = SafeNativeMethods.Get_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostPassword", "").Trim
                If tmp.Length = 0 Then
                    UpdFromNet.Put2LogFile("StartUp.FTP2Local: No HostPassword in .ini file")
                    lclLocalPath = ""
                    Exit Try
                End If

                trans.Password = ms.Decrypt(tmp)

                ' Get the Destination directory
                '------------------------------
                tmp = SafeNativeMethods.Get_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "HostCodeDirectory", "").Trim
                If tmp.Length = 0 Then
                    UpdFromNet.Put2LogFile("StartUp.FTP2Local: No HostCodeDirectory in .ini file")
                    lclLocalPath = ""
                    Exit Try
                End If

                ' Example: "/wwwroot/NewestCodeXP" becomes "/NAroot/NewestCodeV4" and then
                ' "/NewestCodeV4". EndDelim is then given "/" so that file names can be appended.
                lclRemotePath = tmp.Replace("NewestCodeXP", "NewestCodeV4").Replace("/wwwroot/", "/NAroot/").Replace("/NAroot/", "/")
                lclRemotePath = SharedFns.EndDelim(lclRemotePath, "/")

                ' Step 2) The directory on the local (this) computer to where the files
                '   will be sent to.
                '--------------------------------------------------------------------------
                lclLocalPath = GetLocalPath()

            End If

            ' Creates the staging directory up front. Doit also creates it if it is still missing.
            If Not IO.Directory.Exists(lclLocalPath) Then IO.Directory.CreateDirectory(lclLocalPath)

            UpdFromNet.Put2LogFile("StartUp.FTP2Local: All paths determined")

            ' Drops the first four characters, the "FTP:" marker, so "FTP:host" becomes "host".
            If ftpServerDir.Length > 4 Then
                ftpServerDir = ftpServerDir.Substring(4).Trim
            End If

            trans.Hostname = ftpServerDir

            UpdFromNet.Put2LogFile("StartUp.FTP2Local: Tell the form to DOIT")
            ' Created hidden. It first appears when Doit reports 4001.
            If progFrm Is Nothing Then
                progFrm = New FTP_Trans
                progFrm.Hide()
            End If
            progFrm.Top = 25.0
            progFrm.Left = 25.0
            ' Throws if the worker is already busy, and that lands in the Catch below.
            bgWorker.RunWorkerAsync()

            If lclLocalPath.Length > 0 Then
                UpdFromNet.Put2LogFile("StartUp.FTP2Local: Program ending without error")
            End If
            ' Reads the path right after the worker starts, before Doit can clear it on failure.
            retval = lclLocalPath

        Catch ex As Exception
            UpdFromNet.LogIt.LogMulti("StartUp.FTP2Local: Error encountered = " + ex.Message)
            retval = ""
        End Try

        Return retval 'Destination path on local (this) computer

    End Function

    ''' <summary>
    ''' Returns the registered install directory, or a message starting with "!" when the key, the
    ''' value or the directory is missing. After an exception it returns whatever tmp held at that
    ''' point.
    ''' </summary>
    Public Function GetAppLocation() As String

        ' Returns Program location if Nurse's Aide present, a message starting with "!" otherwise

        Dim NA_key As Microsoft.Win32.RegistryKey
        Dim tmp As String = ""

        Try

            ' The key is opened writable, so the call can fail without write access. That case
            ' ends in the Catch.
            NA_key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("NursesAideXP\\System\\", True)

            If NA_key Is Nothing Then
                tmp = "!Nurse's Aide Version 4 has not been installed on this computer."
                GetAppLocation = tmp
                Exit Function
            End If

            tmp = NA_key.GetValue("PgmLocation", "N/A").ToString

            ' "N/A" is the default passed to GetValue. With Option Compare Text it also matches
            ' the value in any case.
            If tmp.Length = 0 OrElse tmp = "N/A" Then
                tmp = "!Nurse's Aide Version 4 installation location not found."
                GetAppLocation = tmp
                Exit Function
            End If

            If Not System.IO.Directory.Exists(tmp) Then
                tmp = "!Nurse's Aide Version 4 installation directory not found (" + tmp + ")."
                GetAppLocation = tmp
                Exit Function
            End If

        Catch ex As Exception
            UpdFromNet.Put2LogFile("NAV4_Start.GetAppLocation: Error Reading Registry Values - " + ex.Message)
        End Try

        GetAppLocation = tmp

    End Function

    ''' <summary>
    ''' Reads LocalCodeDirectory and returns "" when it is absent. Otherwise it returns a path
    ''' ending in "\".
    ''' </summary>
    Public Function GetLocalPath() As String

        Dim tmp As String

        ' Get the Source directory from the .ini file
        tmp = SafeNativeMethods.Get_INI_Val(UpdFromNet.iniFile, "CodeUpdates", "LocalCodeDirectory", "").Trim
        If tmp.Length = 0 Then
            UpdFromNet.Put2LogFile("StartUp.FTP2Local: No LocalCodeDirectory in .ini file")
        Else
            ' Substring(11) skips the 10-character tag and the separator after it.
            ' "[APP_PATH]\NewestCodeXP" becomes AppPath_pgm + "NewestCodeXP".
            If tmp.ToUpper.StartsWith("[APP_PATH]") Then
                tmp = UpdFromNet.AppPath_pgm + tmp.Substring(11)
            End If
            ' Older settings naming the XP folder are redirected to the version 4 folder, matching
            ' the remote path rewrite in FTP2Local.
            tmp = tmp.Replace("NewestCodeXP", "NewestCodeV4")
            tmp = SharedFns.EndDelim(tmp, "\") ' local temp local directory to store new code
        End If

        Return tmp

    End Function

End Class
