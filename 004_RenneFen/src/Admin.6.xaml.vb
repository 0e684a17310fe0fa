' Lets an administrator run a SQL script file against the database, choose a database file, and
' then back up, restore, detach, attach or upload the database, and start separate setup,
' configuration and import programs. The two browse handlers only fill txt_SourceFile_0 or
' cbo_DB_Loc. cmd_DBUpdate_Click and cmd_OpenDB_Click then read those same controls, so a path may
' come either from browsing or from typing. The checked opt_Databases_n button decides the branch
' taken in both cmd_Brws_Click and cmd_OpenDB_Click. Every handler passes exceptions to
' errhdlr.HandleError, and its result, kept in the shared rethrow flag, decides whether the
' exception is raised again. Option Compare Text makes = and <> on strings case-insensitive
' throughout the file.
Option Compare Text

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Diagnostics
Imports System.Configuration
Imports System.Windows
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.Error_Handler
Imports NAV4_DBAcc.clsGlobals
Imports Microsoft.Win32

Partial Public Class Admin
    Inherits System.Windows.Window



    ''' <summary>
    ''' Opens a file picker for the update script. It starts from the path already in
    ''' txt_SourceFile_0, or from DB_Update.sql in the program folder when the box is empty. The
    ''' text box changes only when the user confirms a file.
    ''' </summary>
    Private Sub cmd_Browse_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Browse0.Click
        Dim ffilter As String
        Dim fname As String
        Dim fpath As String

        Dim fDlg As OpenFileDialog = New Microsoft.Win32.OpenFileDialog()

        fpath = ""
        fname = ""
        Try
            ffilter = txt_SourceFile_0.Text.Trim
            ' EndDelim is applied to the program folder before the default file name is appended
            ' to it.
            If ffilter.Length = 0 Then ffilter = EndDelim(My.Application.Info.DirectoryPath) & "DB_Update.sql"
            ' Split_PthFn fills fpath and fname. The folder becomes the dialog's starting
            ' directory and the name pre-fills its file name box.
            Split_PthFn(ffilter, fpath, fname)
            fDlg.InitialDirectory = fpath
            ffilter = fname
            fDlg.CheckFileExists = True
            fDlg.CheckPathExists = True
            fDlg.FileName = ffilter
            fDlg.ValidateNames = True
            fDlg.Multiselect = False
            ' FilterIndex is one-based, so index 1 below selects the SQL Files entry first.
            ffilter = "SQL Files (*.sql)|*.sql|Text Files (*.txt)|*.txt|All Files|*.*"
            fDlg.DefaultExt = "sql"
            fDlg.Filter = ffilter
            fDlg.FilterIndex = 1
            ' ShowDialog returns a nullable Boolean. GetValueOrDefault turns both Nothing and
            ' False into False, so Cancel leaves the text box unchanged.
            If Not fDlg.ShowDialog().GetValueOrDefault() Then Return
            fname = fDlg.FileName
            If fname.Length = 0 Then Return

            txt_SourceFile_0.Text = fname
        Catch ex As Exception
            ' Resume_OK and the numeric code go to the shared handler. A bare Throw re-raises the
            ' same exception only when HandleError asks for it.
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235549, "Error locating file.", ex, "No remedy is available.", "Admin:cmd_Browse_Click")
            If rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' True only while cmd_Brws_Click is running. It is shared by nothing else.
    ''' </summary>
    Private browseBusy As Boolean
    ''' <summary>
    ''' Sets up one file dialog for the operation chosen by the opt_Databases buttons, proposes a
    ''' default file, and puts the chosen path into cbo_DB_Loc. The path is either selected as an
    ''' existing entry or added as a new one.
    ''' </summary>
    Private Sub cmd_Brws_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_Brws.Click
        Dim fname As String = ""
        Dim fpath As String = ""
        Dim ffltr As String = ""
        Dim fname0 As String = ""
        Dim idx As Int32
        Dim objOpenFileDialog As OpenFileDialog = New Microsoft.Win32.OpenFileDialog

        ' Re-entry guard. A second click while the dialog is open returns at once. The Finally
        ' clears browseBusy on every exit, including the Return when no option is selected.
        If browseBusy Then
            Return
        Else
            browseBusy = True
        End If
        Try
            ffltr = cbo_DB_Loc.Text.Trim
            If opt_Databases_0.IsChecked Then
                ' With an empty box, the proposal is a name built from today's date in MM-dd-yy
                ' form with an .mdf extension, in the data folder.
                If ffltr.Length = 0 Then ffltr = uiAppPath_data & "NABU_" & Date.Today.ToString("MM-dd-yy") & ".mdf"
                objOpenFileDialog.Title = "Back Up Nurse's Aide database"
                Split_PthFn(ffltr, fpath, fname0)
                ' If the folder taken from the box does not exist, the dialog opens in the Backup
                ' subfolder of the data folder instead.
                If Directory.Exists(fpath) Then
                    objOpenFileDialog.InitialDirectory = fpath
                Else
                    objOpenFileDialog.InitialDirectory = uiAppPath_data & "Backup\"
                End If
                ffltr = fname0
                objOpenFileDialog.AddExtension = True
                objOpenFileDialog.Multiselect = False
                objOpenFileDialog.ValidateNames = False
                ' CheckFileExists is off for backup, so the user can name a file that does not
                ' exist yet. Restore and attach keep the dialog's default of requiring an existing
                ' file.
                objOpenFileDialog.CheckFileExists = False
                objOpenFileDialog.CheckPathExists = True
                objOpenFileDialog.FileName = "Folder Selection."
            ElseIf opt_Databases_1.IsChecked Then   ' Restore
                ' Restore uses the same default name as backup but validates names, because it
                ' must read an existing file.
                If ffltr.Length = 0 Then ffltr = uiAppPath_data & "NABU_" & Date.Today.ToString("MM-dd-yy") & ".mdf"
                objOpenFileDialog.Title = "Restore Nurse's Aide database"
                Split_PthFn(ffltr, fpath, fname0)
                If Directory.Exists(fpath) Then
                    objOpenFileDialog.InitialDirectory = fpath
                Else
                    objOpenFileDialog.InitialDirectory = uiAppPath_data & "Backup\"
                End If
                ffltr = fname0
                objOpenFileDialog.CheckPathExists = True
                objOpenFileDialog.AddExtension = True
                objOpenFileDialog.Multiselect = False
                objOpenFileDialog.ValidateNames = True
            ElseIf opt_Databases_2.IsChecked Then   ' Detach
                ' Detach proposes a Detach_ name built from today's date, placed directly in the
                ' Backup folder.
                If ffltr.Length = 0 Then ffltr = uiAppPath_data & "Backup\Detach_" & Date.Today.ToString("MM-dd-yy") & ".mdf"
                objOpenFileDialog.Title = "Detach Nurse's Aide database"
                Split_PthFn(ffltr, fpath, fname0)
                If Directory.Exists(fpath) Then
                    objOpenFileDialog.InitialDirectory = fpath
                Else
                    objOpenFileDialog.InitialDirectory = uiAppPath_data & "Backup\"
                End If
                ffltr = fname0
                objOpenFileDialog.AddExtension = True
                objOpenFileDialog.Multiselect = False
                objOpenFileDialog.ValidateNames = False
                objOpenFileDialog.CheckFileExists = False
                objOpenFileDialog.CheckPathExists = True
                objOpenFileDialog.FileName = "Folder Selection."
            ElseIf opt_Databases_3.IsChecked Then   ' Attach
                If ffltr.Length = 0 Then
                    ' With an empty box, attach proposes the current catalog name. For example,
                    ' Initial Catalog=Main gives the data folder's Backup\Main.mdf.
                    ffltr = Get_ParmVal(NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
                    ffltr = uiAppPath_data & "Backup\" & ffltr & ".mdf"
                End If
                objOpenFileDialog.Title = "Attach Nurse's Aide database"
                Split_PthFn(ffltr, fpath, fname0)
                If Directory.Exists(fpath) Then
                    objOpenFileDialog.InitialDirectory = fpath
                Else
                    objOpenFileDialog.InitialDirectory = uiAppPath_data & "Backup\"
                End If
                ffltr = fname0
                objOpenFileDialog.CheckPathExists = True
                objOpenFileDialog.AddExtension = True
                objOpenFileDialog.Multiselect = False
                objOpenFileDialog.ValidateNames = True
            Else
                Return
            End If

            ' Whichever branch ran, the dialog's file name is set here to the name part kept in
            ' ffltr.
            objOpenFileDialog.FileName = ffltr
            objOpenFileDialog.DefaultExt = "mdf"
            ffltr = "SQL Databases (*.mdf)|*.mdf|All files (*.*)|*.*"
            objOpenFileDialog.Filter = ffltr

            If Not objOpenFileDialog.ShowDialog().GetValueOrDefault() Then Return

            fname = objOpenFileDialog.FileName
            ' An empty result also ends without changing the combo box.
            If fname.Length = 0 Then Return

            With lst_DB_Loc
                ' Load_cbo refills the combo from lst_DB_Loc first. That lets the index that
                ' GetIndex returns from the list be used directly as the combo's SelectedIndex.
                .Load_cbo(cbo_DB_Loc)
                idx = lst_DB_Loc.GetIndex(fname)
                If idx >= 0 Then
                    cbo_DB_Loc.SelectedIndex = idx
                Else
                    ' A path not in the list is added to the combo only, and selected as the last
                    ' item. lst_DB_Loc itself is not changed here.
                    cbo_DB_Loc.Items.Add(fname)
                    cbo_DB_Loc.SelectedIndex = cbo_DB_Loc.Items.Count - 1
                End If
            End With
        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235207, "Error locating database file.", ex, "No remedy is available.", "Admin:cmd_Brws_Click")
            If rethrow Then Throw
        Finally
            browseBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Checks the script path in txt_SourceFile_0, runs the file through GenTools.RunStmtsFromFile,
    ''' and reports the result. A return code of 0 shows the number of statements run, -4 closes
    ''' this window, and any other code is shown as an error number.
    ''' </summary>
    Private Sub cmd_DBUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_DBUpdate.Click
        Dim fname As String
        Dim msg As String
        Dim rc As Int32
        Dim stmts_Exe As Int32
        Dim fpath As String
        Dim ext As String

        Try
            fname = txt_SourceFile_0.Text.Trim
            ' An empty path and a missing file each show a message and put focus back in the box
            ' before anything runs.
            If fname.Length = 0 Then
                msg = "Please enter the path and name of the source file."
                ShowMsg(msg, "Source File not Specified")
                txt_SourceFile_0.Focus()
                Return
            End If
            If Not File.Exists(fname) Then
                msg = "The source file that you specified cannot be found." & CRLF
                msg &= "Please enter the path and name of an existing file," & CRLF
                msg &= "or press the 'Browse...' button to locate the file."
                ShowMsg(msg, "Source File not Found")
                txt_SourceFile_0.Focus()
                Return
            End If

            ' stmts_Exe starts at 0 and is read after the call as the count of statements
            ' executed.
            stmts_Exe = 0
            fpath = ""
            ext = ""
            Split_FnExt(fname, fpath, ext)

            Me.Cursor = Cursors.Wait
            ' The wait cursor stays on for the whole run, because the call does not return until
            ' the file has been processed.
            rc = GenTools.RunStmtsFromFile(NA_Globals.DBType, fname, "Updating Database", 0, stmts_Exe)

            Me.Cursor = Cursors.Arrow
            If rc = 0 Then
                ' For example, a count of 1 reads "One SQL statement was successfully executed.",
                ' and a count of 3 reads "3 SQL statements were successfully executed."
                If stmts_Exe = 1 Then
                    fpath = "One SQL statement was"
                Else
                    fpath = stmts_Exe.ToString & " SQL statements were"
                End If
                fpath &= " successfully executed."
                ShowMsg(fpath, "Database Update Results")
            ElseIf rc = -4 Then
                ' Code -4 closes the Admin window without any message.
                Me.Close()
            Else
                fpath = "Problem when updating database" & CRLF
                fpath &= " Error: " & rc.ToString
                ShowMsg(fpath, "Update Error")
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235550, "Error updating database.", ex, "No remedy is available.", "Admin:cmd_DBUpdate_Click")
            If rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Starts the configuration program. It uses the first of four executables found, in the order
    ''' checked, and returns silently if none exists. The arguments are /F with the INI file, then
    ''' /U and /P taken from the main connection string.
    ''' </summary>
    Private Sub cmd_goto_Config_Click(sender As Object, e As RoutedEventArgs) Handles cmd_goto_Config.Click
        Dim pgm As String
        Dim prm As String
        Dim uid As String

        Try
            If File.Exists(uiAppPath_pgm & "SrvrSetup\NAV4_Setup.exe") Then
                pgm = uiAppPath_pgm & "SrvrSetup\NAV4_Setup.exe"
            ElseIf File.Exists(uiAppPath_pgm & "Support\NAV4_Setup.exe") Then
                pgm = uiAppPath_pgm & "Support\NAV4_Setup.exe"
            ElseIf File.Exists(uiAppPath_pgm & "SrvrSetup\NA_ConfigSetup.exe") Then
                pgm = uiAppPath_pgm & "SrvrSetup\NA_ConfigSetup.exe"
            ElseIf File.Exists(uiAppPath_pgm & "Support\NA_ConfigSetup.exe") Then
                pgm = uiAppPath_pgm & "Support\NA_ConfigSetup.exe"
            Else
                Return
            End If

            prm = " /F " & NA_Globals.IniFile
            ' /P is added only when a User ID is present, so a connection string with no user
            ' sends only /F.
            uid = Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
            If uid.Length > 0 Then
                prm &= " /U " & uid
                uid = Get_ParmVal(NA_Globals.ConnectionStringMain, "Password", ";")
                If uid.Length > 0 Then prm &= " /P " & uid
            End If

            ' Process.Start does not wait for the program, so this window stays usable while it
            ' runs.
            Process.Start(pgm, prm)
        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235553, "Error starting up configuration program.", ex, "No remedy is available.", "Admin:cmd_goto_Config_Click")
            If rethrow Then Throw
            Return
        End Try
    End Sub

    Private Sub cmd_goto_EndOfYear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_goto_EndOfYear.Click
        Try
            ' Each click creates and shows a new modeless EndOfYear window, so several can be open
            ' at once.
            Dim EOY As New EndOfYear
            EOY.Show()
        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235552, "Error displaying End-of-Year form.", ex, "No remedy is available.", "Admin:cmd_EndOfYear_Click")
            If rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Starts the data import program only if it exists under the Import folder. Otherwise nothing
    ''' happens and no message is shown.
    ''' </summary>
    Private Sub cmd_goto_ImportData_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_goto_ImportData.Click
        Dim AppName As String
        Dim db As String
        Dim uid As String
        Dim pwd As String
        Dim src As String
        Dim msg As String

        ' The connection string is read before the Try block. Every argument below is parsed from
        ' this one copy.
        src = NA_Globals.ConnectionStringMain
        Try
            AppName = uiAppPath_pgm & "Import\NA_ImportData.exe"
            If File.Exists(AppName) Then
                ' Chr(34) wraps the program path in double quotes.
                AppName = Chr(34) & AppName & Chr(34)
                ' All five switches are always sent, even when a value is empty. For example, Data
                ' Source=SRV;Initial Catalog=Main gives " /S SRV /D Main /U  /P  /I " followed by
                ' the INI file name.
                msg = " /S " & Get_ParmVal(src, "Data Source", ";")
                db = Get_ParmVal(src, "Initial Catalog", ";")
                msg &= " /D " & db
                uid = Get_ParmVal(src, "User ID", ";")
                msg &= " /U " & uid
                pwd = Get_ParmVal(src, "Password", ";")
                msg &= " /P " & pwd
                msg &= " /I " & NA_Globals.IniFile
                Process.Start(AppName, msg)
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235554, "Error starting up data import program.", ex, "No remedy is available.", "Admin:cmd_goto_ImportData_Click")
            If rethrow Then Throw
        End Try

    End Sub

    ''' <summary>
    ''' Starts the server setup program. It uses the same search as the configuration button but
    ''' with a different fallback executable. It passes the same /F, /U and /P arguments, and adds
    ''' /Log when uiTrace is set.
    ''' </summary>
    Private Sub cmd_goto_ServerSetup_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_goto_ServerSetup.Click
        Dim pgm As String
        Dim prm As String
        Dim uid As String

        Try
            If File.Exists(uiAppPath_pgm & "SrvrSetup\NAV4_Setup.exe") Then
                pgm = uiAppPath_pgm & "SrvrSetup\NAV4_Setup.exe"
            ElseIf File.Exists(uiAppPath_pgm & "Support\NAV4_Setup.exe") Then
                pgm = uiAppPath_pgm & "Support\NAV4_Setup.exe"
            ElseIf File.Exists(uiAppPath_pgm & "SrvrSetup\NA_SrvrSetup.exe") Then
                pgm = uiAppPath_pgm & "SrvrSetup\NA_SrvrSetup.exe"
            ElseIf File.Exists(uiAppPath_pgm & "Support\NA_SrvrSetup.exe") Then
                pgm = uiAppPath_pgm & "Support\NA_SrvrSetup.exe"
            Else
                Return
            End If

            ' Unlike the configuration button, the argument string here starts with no leading
            ' space.
            prm = "/F " & NA_Globals.IniFile
            uid = Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
            If uid.Length > 0 Then
                prm &= " /U " & uid
                uid = Get_ParmVal(NA_Globals.ConnectionStringMain, "Password", ";")
                If uid.Length > 0 Then prm &= " /P " & uid
            End If
            If uiTrace Then prm &= " /Log"

            Process.Start(pgm, prm)
        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235555, "Error starting up Server Setup Utility program.", ex, "No remedy is available.", "Admin:cmd_goto_ServerSetup_Click")
            If rethrow Then Throw
            Return
        End Try
    End Sub

    ''' <summary>
    ''' True only while cmd_OpenDB_Click is running its database operation.
    ''' </summary>
    Private openDBBusy As Boolean
    ''' <summary>
    ''' Runs the operation chosen by opt_Databases_0 to 4: backup, restore, detach, attach, or
    ''' upload to a network database. It uses the path in cbo_DB_Loc, and what it does also depends
    ''' on CurrentUser. Each branch checks its input and returns with a message before any database
    ''' call when that input is missing or unusable.
    ''' </summary>
    Private Sub cmd_OpenDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_OpenDB.Click
        Dim src As String = ""
        Dim tgt As String = ""
        Dim uid As String = ""
        Dim pwd As String = ""
        Dim msg As String
        Dim BkupName As String = ""
        Dim dbs_cnt As Integer
        Dim ExtNm As String = ""
        Dim UserStr As String

        ' Re-entry guard for the long database operations. The outer Finally clears openDBBusy and resets
        ' the cursor on every exit, including the early Returns.
        If openDBBusy Then
            Return
        Else
            openDBBusy = True
        End If
        Try
            If opt_Databases_0.IsChecked Then   ' Db Backup
                ' In the backup branch, stand-alone and unknown users get a SQL backup and
                ' Networked_WithBU users get a sync. Any other user type does nothing.
                If CurrentUser = UserType.StandAlone Or CurrentUser = UserType.Unknown Then   ' We are a stand-alone computer (or not logged on)
                    ' Upper-casing lets the machine name be compared with this computer's name.
                    ' For example, OTHERPC\SQLEXPRESS yields OTHERPC, which is refused unless that
                    ' is this computer. .\SQLEXPRESS and names without a backslash are not
                    ' checked.
                    src = Get_ParmVal(NA_Globals.ConnectionStringMain, "Data Source", ";").ToUpper
                    If Not src.StartsWith(".") AndAlso src.Contains("\") Then
                        src = src.Substring(0, src.IndexOf("\"))
                        If Not src = My.Computer.Name.ToUpper Then
                            msg = "You may only back up a database that is on this computer." & CRLF
                            msg &= "The current database is on the machine '" & src & "'."
                            ShowMsg(msg, "No Database Name Provided")
                            Return
                        End If
                    End If
                    ' src is reused to hold the catalog name that SQLBackup backs up.
                    src = Get_ParmVal(NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
                    tgt = cbo_DB_Loc.Text.Trim
                    If tgt.Length = 0 Then
                        msg = "Please specify the backup database name."
                        ShowMsg(msg, "No Database Name Provided")
                        cbo_DB_Loc.Focus()
                        Return
                    End If
                    ' Split_FnExt puts the part before the extension in BkupName. SQLBackup
                    ' receives that part, not the typed path with its extension.
                    Split_FnExt(tgt, BkupName, ExtNm)
                    Me.Cursor = Cursors.Wait
                    If SQLBackup(src, BkupName) Then
                        ShowMsg("Backup Successful!", "Database Backup")
                        ' The list is cleared before INI_Get so the saved DBs_Backup entries are
                        ' not mixed with whatever it held. The new name is then put first and the
                        ' list is written back to the INI file.
                        lst_DB_Loc.Clear()
                        lst_DB_Loc.INI_Get("DBs_Backup")
                        lst_DB_Loc.AddFirst(BkupName)
                        lst_DB_Loc.INI_Put("DBs_Backup")
                    End If

                ElseIf CurrentUser = UserType.Networked_WithBU Then    ' Standard for a Nurse's Aide network installation
                    ' Synchronizing, restoring and attaching all refuse to run while
                    ' Check4OpenForms reports other forms open.
                    If Check4OpenForms() Then
                        BkupName = "Before a database can be synchronized, all other open forms must be closed." & CRLF
                        BkupName &= "Please close these now, then proceed with this operation."
                        ShowMsg(BkupName, "Data Forms Must Be Closed")
                        Return
                    End If
                    Sync_DBs()

                End If


                ' Restore database
            ElseIf opt_Databases_1.IsChecked Then
                ' For restore, an unknown user only gets a message and a Networked client returns
                ' silently. All other user types go on to restore.
                If CurrentUser = UserType.Unknown Then       ' if we are not logged on
                    ShowMsg("This option is not currently implemented.", "Database Restore")
                ElseIf CurrentUser = UserType.Networked Then    ' if we are a client on a Nurse's Aide network
                    Return
                Else
                    If Check4OpenForms() Then
                        BkupName = "Before a database can be restored, all other open forms must be closed." & CRLF
                        BkupName &= "Please close these now, then proceed with this operation."
                        ShowMsg(BkupName, "Data Forms Must Be Closed")
                        Return
                    End If
                    tgt = cbo_DB_Loc.Text.Trim
                    If tgt.Length = 0 Then
                        msg = "Please specify the file name that contains the restore data."
                        ShowMsg(msg, "No File Name Provided")
                        cbo_DB_Loc.Focus()
                        Return
                    End If
                    ' msg and uid are reused here. uid receives the extension, and an empty one
                    ' adds .mdf, so D:\Backup\Copy is checked as D:\Backup\Copy.mdf.
                    Split_FnExt(tgt, msg, uid)
                    If uid.Length = 0 Then tgt &= ".mdf"
                    If Not File.Exists(tgt) Then
                        msg = "The restore file name that you provided cannot be found."
                        msg &= CRLF & "Please enter a valid, existing restore file."
                        ShowMsg(msg, "Non-existent File Name Provided")
                        cbo_DB_Loc.Focus()
                        Return
                    End If
                    ' Only success is reported here. A False result shows no message in this
                    ' handler.
                    If SQLRestore(tgt) Then ShowMsg("Restore Successful!", "Database Restore")
                End If

                ' Detach Db
            ElseIf opt_Databases_2.IsChecked Then
                tgt = cbo_DB_Loc.Text.Trim
                If tgt.Length = 0 Then
                    msg = "Please specify the path and file name that will contain the detached database."
                    ShowMsg(msg, "No File Name Provided")
                    cbo_DB_Loc.Focus()
                    Return
                End If
                ' msg receives the path without its extension and uid receives the extension. Both
                ' are passed on to SQLCopy.
                Split_FnExt(tgt, msg, uid)
                ' Only stand-alone and unknown users get the main connection string. For every
                ' other user type src is empty.
                If CurrentUser = UserType.StandAlone Or CurrentUser = UserType.Unknown Then   ' if we are a stand-alone
                    src = NA_Globals.ConnectionStringMain
                ElseIf CurrentUser = UserType.Networked_WithBU Then ' if we are a client on a Nurse's Aide network
                    src = ""
                Else    ' This is the central server machine (presumably)
                    src = ""
                End If
                BkupName = Get_ParmVal(src, "Initial Catalog", ";")
                dbs_cnt = SQLCopy(src, BkupName, msg, uid, True, True)
                ' A result of 0 counts as success. Other values show no message here.
                If dbs_cnt = 0 Then ShowMsg("Database was successfully detached.", "Database Detached")
                If Not src.Length = 0 Then NA_Globals.ConnectionStringMain = src

                ' Attach database
            ElseIf opt_Databases_3.IsChecked Then
                If Check4OpenForms() Then
                    BkupName = "Before a database can be attached, all other open forms must be closed." & CRLF
                    BkupName &= "Please close these now, then proceed with this operation."
                    ShowMsg(BkupName, "Data Forms Must Be Closed")
                    Return
                End If
                tgt = cbo_DB_Loc.Text.Trim
                If tgt.Length = 0 Then
                    msg = "Please specify the file name that contains the database to attach."
                    ShowMsg(msg, "No File Name Provided")
                    cbo_DB_Loc.Focus()
                    Return
                End If
                ' As for restore, a path typed without an extension gets .mdf appended before the
                ' existence check.
                Split_FnExt(tgt, msg, uid)
                If uid.Length = 0 Then tgt &= ".mdf"
                If Not File.Exists(tgt) Then
                    msg = "The file name that you provided cannot be found."
                    msg &= CRLF & "Please enter a valid, existing database file."
                    ShowMsg(msg, "Non-existent File Name Provided")
                    cbo_DB_Loc.Focus()
                    Return
                End If
                ' uid is reused to hold the connection string from which the server, user and
                ' password are read.
                If CurrentUser = UserType.StandAlone Or CurrentUser = UserType.Unknown Then   ' if we are a stand-alone
                    uid = NA_Globals.ConnectionStringMain
                ElseIf CurrentUser = UserType.Networked_WithBU Then ' if we are a client on a Nurse's Aide network
                    uid = ""        ' We are not currently giving this option to client computers on a network
                ElseIf CurrentUser <> UserType.Networked Then    ' This is the central server machine (presumably)
                    uid = NA_Globals.ConnectionStringMain
                End If
                src = Get_ParmVal(uid, "Data Source", ";")
                msg = Get_ParmVal(uid, "User ID", ";")
                pwd = Get_ParmVal(uid, "Password", ";")
                dbs_cnt = SQLAttachDatabase(src, tgt, msg, pwd, True)
                ' Both 0 and any value below -20 count as success. For example, -25 shows the
                ' message and -5 shows nothing.
                If dbs_cnt = 0 OrElse dbs_cnt < -20 Then
                    ShowMsg("Database was successfully attached.", "Database Attached")
                End If

                ' Copy Db to a remote network database
            ElseIf opt_Databases_4.IsChecked Then
                ' Keeps the active connection string so it can be put back after the network
                ' connection is tried.
                src = NA_Globals.ConnectionStringMain
                ' DBTypes.SQLServer here is the same 2 that is written as Database_Type at the INI step
                ' below, so the connection tested is the one the program will use after a restart.
                UserStr = GenDB.Build_ConnectionString(DBTypes.SQLServer, NA_Globals.IniFile)
                Try
                    ' The Finally below writes the saved string back whether or not the connection
                    ' succeeds. The test therefore leaves NA_Globals.ConnectionStringMain
                    ' unchanged.
                    DB_Access.EstablishConnection(UserStr)
                Catch ex As Exception
                    msg = "A connection to a networked database cannot be established." & CRLF
                    msg &= "You may need to adjust the settings in the Nurse's Aide configuration file."
                    ShowMsg(msg, "Cannot Upload database")
                    ' This Return leaves through both the inner and the outer Finally, so the
                    ' global is restored and the cursor and openDBBusy are reset.
                    Return
                Finally
                    NA_Globals.ConnectionStringMain = src
                End Try
                ' Copies from the current database (src) to the network database described by
                ' UserStr.
                If Copy_DB(src, UserStr, True) Then
                    tgt = "Since your data was successfully copied to a network database, " & CRLF
                    tgt &= "do you want to start using the network database immediately?"
                    ' Yes is the default button. Choosing it switches the INI file to database
                    ' type 2 and asks the control panel to restart.
                    If MessageBox.Show(tgt, "Use Network Database?", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = MessageBoxResult.Yes Then
                        With NA_Globals
                            SafeNativeMethods.Set_INI_Val(.IniFile, "Database", "Database_Type", "2")
                            ' Get_Form_Index returns -1 when no ControlPanel window is open. The
                            ' INI file is still changed, but no restart is requested here.
                            dbs_cnt = CntrlHelpers.Get_Form_Index("ControlPanel")
                            If dbs_cnt > -1 Then CType(My.Application.Windows.Item(dbs_cnt), ControlPanel)("Restart") = ""
                        End With
                    End If
                End If
            End If

        Catch ex As Exception
            ' This same message and code are used for a failure in any of the five operations, not
            ' only backup.
            rethrow = errhdlr.HandleError(ErrActions.Resume_OK, 235219, "Error backing up database.", ex, "No remedy is available.", "Admin:cmd_OpenDB_Click")
            If rethrow Then Throw
            Return
        Finally
            Me.Cursor = Cursors.Arrow
            openDBBusy = False
        End Try


    End Sub

    ''' <summary>
    ''' Network install with a local back-up: copies the network database into the local one
    ''' (the connection strings of database types 2 and 1 of the .ini file).
    ''' </summary>
    Private Sub Sync_DBs()
        ' Both connection strings come from the INI file. If either is empty, a message is shown
        ' and nothing is copied.
        Dim netConn As String = GenDB.Build_ConnectionString(DBTypes.SQLServer, NA_Globals.IniFile)
        Dim lclConn As String = GenDB.Build_ConnectionString(DBTypes.MSAccess, NA_Globals.IniFile)
        If netConn.Length = 0 OrElse lclConn.Length = 0 Then
            ShowMsg("The network and local databases must both be set up in the configuration file.", "Cannot Synchronize")
            Return
        End If
        ' The network string is passed as the source and the local string as the target. The third
        ' argument is False here but True in the upload branch of cmd_OpenDB_Click.
        If Copy_DB(netConn, lclConn, False) Then ShowMsg("The local database now holds the network data.", "Database Synchronized")
    End Sub

End Class
