Option Compare Text

#Region "Imports directives"
Imports System.Windows
Imports System.Windows.Controls
Imports VB = Microsoft.VisualBasic
#End Region

''' <summary>Handles errors throughout the program</summary>
<System.Runtime.InteropServices.ComVisibleAttribute(False)>
Public Class Error_Handler

#Region "Member variables"

    ''' <summary>Turns logging on and off</summary>
    Private log_errs As Boolean = True

    ''' <summary>Name of file for logging errors</summary>
    Private log_file As String = "error.log"

    ''' <summary>Shows the error window modally when True; modeless is default</summary>
    Private disp_modal As Boolean = False

    ''' <summary>Application name (required when logging to windows event log)</summary>
    Private app_name As String = "Nurse's Aide (V4)"

    ''' <summary>Stack that holds errors</summary>
    Private errStack As New List(Of Error_Datum)

    ''' <summary>Timestamp of the most recent log section, and its repeat count within that second</summary>
    Private Shared last_log_time As String = ""
    Private Shared last_log_seq As Integer = 0

#End Region

#Region "Properties"

    ''' <summary>Application name (required when logging to windows event log)</summary>
    ''' <value>Application name</value>
    ''' <returns>Application</returns>
    Public Property App() As String

        Get
            Return app_name
        End Get

        Set(ByVal appName As String)
            app_name = appName
        End Set

    End Property

    ''' <summary>
    ''' Display mode as a number. Any nonzero value set means modal, and reading back gives only
    ''' 0 or 1, so setting 5 reads back as 1.
    ''' </summary>
    Public Property display_type() As Short

        Get
            If disp_modal Then
                Return 1
            Else
                Return 0
            End If
        End Get

        Set(ByVal dispModal As Short)
            disp_modal = dispModal <> 0
        End Set

    End Property

    ''' <summary>ReadOnly> Returns the number of exeptions that have been saved</summary>
    ReadOnly Property ErrorCount() As Integer

        Get
            Return errStack.Count
        End Get

    End Property

    Default Public Property ErrorDatum(ByVal posn As Integer) As Error_Datum

        Get
            ' Out-of-range positions return an empty entry with number 0 instead of throwing.
            If posn > -1 And posn < errStack.Count Then
                Return errStack.Item(posn)
            Else
                Return New Error_Datum
            End If
        End Get

        Set(ByVal ex_datum As Error_Datum)
            ' Setting never replaces an entry; it inserts one and moves later entries down. A
            ' negative position inserts at the front, and a position at or past the end
            ' appends.
            If posn < 0 Then
                If errStack.Count = 0 Then
                    errStack.Add(ex_datum)          'default is add at end
                Else
                    errStack.Insert(0, ex_datum)    'add at begin
                End If
            Else
                If posn >= errStack.Count Then
                    errStack.Add(ex_datum)          'default is add at end
                Else
                    errStack.Insert(posn, ex_datum)    'insert at error location
                End If
            End If
        End Set

    End Property

    ''' <summary>Turns logging on and off</summary>
    Public Property log_errors() As Boolean

        Get
            Return log_errs
        End Get

        Set(ByVal Log_ex As Boolean)
            log_errs = Log_ex
        End Set

    End Property

    ''' <summary>Gets/sets name of file to which errors are logged</summary>
    ''' <value>Name of log file</value>
    ''' <returns>Name of log file</returns>
    Public Property log_name() As String

        Get
            Return log_file
        End Get

        Set(ByVal logfile As String)
            log_file = logfile
        End Set

    End Property

#End Region

#Region "Public methods"

    ''' <summary>Clear Error_Datum and Error_Handler from memory</summary>
    Public Sub Clear()
        Me.Clear(True)      'clear if form is closed
    End Sub

    ''' <summary>Clears the stored errors</summary>
    ''' <param name="hideFrm">If the form is already visible, enter false to leave it on the screen after the errors have been cleared</param>
    Public Sub Clear(ByVal hideFrm As Boolean)

        errStack.Clear()

    End Sub

    Public Function CompletePath() As String

        Dim i As Integer
        Dim path As String = ""

        ' Locations are joined in stack order with " ~ ", e.g. "Form1 ~ LoadData". An empty
        ' stack gives "".
        For i = 0 To errStack.Count - 1
            If i > 0 Then
                path = path & " ~ "
            End If
            path = path & errStack.Item(i).Location
        Next i

        Return path

    End Function

    Public Function CountErrFormsInUse() As Integer

        Dim i As Integer
        Dim n As Integer = 0

        For i = 0 To Application.Current.Windows.Count - 1
            ' Windows are matched by type name, and Option Compare Text makes this comparison
            ' case-insensitive.
            If "Error_Disp" = Application.Current.Windows(i).GetType.Name Then
                n = n + 1
            End If
        Next i

        Return n

    End Function

    Public Sub Display()

        Try
            If Me.ErrorCount = 0 Then Exit Sub

            Dim dspErr As New Error_Disp()

            dspErr.Remote_Cmd = Me
            ' Logging must come before showing, because the Finally below empties the stack
            ' once Show or ShowDialog returns.
            If log_errs Then Log()

            If disp_modal Then
                dspErr.ShowDialog()
            Else
                Try
                    dspErr.Show()
                    dspErr.cmd_Exit.Focus()              'next ENTER will close window
                    SafeNativeMethods.Do_Events()        'refresh the display so GUI does not appear frozen
                Catch ex As Exception
                    ' If the modeless window cannot be shown or focused, the same window is
                    ' shown modally instead.
                    dspErr.ShowDialog()
                End Try
            End If

        Catch ex As Exception
            MessageBox.Show("There was a problem encountered when trying to" & CRLF & _
                            "handle a different error (blush)." & CRLF & _
                            CRLF & "Error: " & Err.Description, "Error in Error Handler", MessageBoxButton.OK, MessageBoxImage.Asterisk, MessageBoxResult.OK)
            ' Initialize empties the stack first, so only this failure is logged. Without the
            ' Display flag, this call cannot come back into Display.
            If Me.HandleError(ErrActions.Log + ErrActions.Initialize, 235055, "Error when displaying another error.", ex, "No remedy is available.", _
                              "Error_Handler:Display") Then Throw
        Finally
            ' The stack is emptied on every exit from this method, including the early exit
            ' for an empty stack. A modeless error window therefore stays open after its
            ' errors have left this handler.
            Me.Clear(False)
        End Try

    End Sub

    Public Sub ErrorData(ByVal errNum As Integer, _
                         ByVal msg As String, _
                         ByVal descrip As String, _
                         ByVal remedy As String, _
                         ByVal codeLoc As String)
        Dim ex_datum As New Error_Datum(errNum, msg, descrip, remedy, codeLoc)
        ' Entries are appended at the end; this overload stores an empty stack trace.
        errStack.Add(ex_datum)
    End Sub

    Public Sub ErrorData(ByVal errNum As Integer, _
                         ByVal msg As String, _
                         ByVal descrip As String, _
                         ByVal remedy As String, _
                         ByVal codeLoc As String, _
                         ByVal errTrace As String)
        Dim ex_datum As New Error_Datum(errNum, msg, descrip, remedy, codeLoc, errTrace)
        errStack.Add(ex_datum)
    End Sub

    ''' <summary>
    ''' Adds one entry built from the exception, then logs, displays and clears as the flags in
    ''' action ask. Missing exception text is replaced by placeholders, so every entry has a
    ''' description and a trace.
    ''' </summary>
    Public Function HandleError(ByVal action As ErrActions, _
                                ByRef errNum As Integer, _
                                ByRef msg As String, _
                                ByVal ex As Exception, _
                                ByRef remedy As String, _
                                ByVal codeLoc As String) As Boolean
        Dim err_msg As String = ""
        Dim err_trace As String = ""
        Dim loc As Integer = 0

        HandleError = False

        Try
            ' Flags combine, e.g. Log + Display = 6, so each flag is tested with a mask.
            If ((action And ErrActions.Initialize) = ErrActions.Initialize) Then
                loc = 1
                Me.Clear(False)
            End If

            loc = 2
            If String.IsNullOrEmpty(ex.Message) Then
                loc = 3
                err_msg = "[Unknown error]"
            Else
                err_msg = ex.Message
            End If

            loc = 4
            If String.IsNullOrEmpty(ex.StackTrace) Then
                loc = 5
                err_trace = "[Stack not available]"
            Else
                err_trace = ex.StackTrace
            End If

            loc = 6
            Dim err_dat As New Error_Datum(errNum, msg, err_msg, remedy, codeLoc, err_trace)
            errStack.Add(err_dat)
            loc = 7
            If ((action And ErrActions.Record) = ErrActions.Record) Then
                loc = 8
                Dim errmsg As String = Me.ListAll(True) & CRLF & CRLF & "This message should not be displayed!"
            End If

            loc = 9
            If ((action And ErrActions.Log) = ErrActions.Log) Then
                loc = 10
                Log()
            End If

            loc = 11
            If ((action And ErrActions.Display) = ErrActions.Display) Then
                loc = 12
                ' At most three error windows are open at once. Past that, the error is still
                ' logged if asked for, but it is not shown; nor is it without a WPF application.
                If HasWpfApp() AndAlso CountErrFormsInUse() < 3 Then Display()
            End If

            loc = 13
            If ((action And ErrActions.ReThrow) = ErrActions.ReThrow) Then
                HandleError = True
            End If
            ' With ReThrow the stack is kept so the caller can add to it or show it. If
            ' Display ran above, it has already emptied the stack.
            If Not HandleError Then
                loc = 14
                Clear(False)
            End If

            loc = 15
        Catch exc As Exception
            ' The loc value tells which step failed. Nothing from inside is passed on to the
            ' caller: a failure ends in a message box and the function returns False.
            If dbaTrace Then logit.LogMulti("Error_Handler.HandleError: Error - " & exc.Message & " [Location=" & loc.ToString & "]")
            If HasWpfApp() Then ShowInternalError(exc)
        End Try

    End Function

    ''' <summary>
    ''' True while a WPF Application runs. Windows are shown only then: a host without one (a
    ''' service, a console, a test run, where PresentationFramework may not even load) gets the
    ''' log and the rethrow flag alone.
    ''' </summary>
    Friend Shared Function HasWpfApp() As Boolean
        Try
            Return WpfAppRunning()
        Catch ex As IO.FileNotFoundException
            Return False
        End Try
    End Function

    Private Shared Function WpfAppRunning() As Boolean
        Return Application.Current IsNot Nothing
    End Function

    Private Shared Sub ShowInternalError(exc As Exception)
        MessageBox.Show("Error in Error Handler!" & CRLF & exc.Message, "Internal Error in Error Handler")
    End Sub

    Public Function ListAll(ByVal withPath As Boolean) As String
        Dim msgAll As String = ""
        Dim pathAll As String = ""      'starts on separate line

        Try
            For i = 0 To errStack.Count - 1
                Dim msg As String = errStack.ElementAt(i).ToString
                If msg.Length > 0 Then
                    ' Entries are separated by one line break, and each entry spans five
                    ' lines.
                    If msgAll.Length > 0 Then msgAll = msgAll + CRLF
                    msgAll = msgAll + msg
                    If withPath Then
                        If pathAll.Length > 0 Then pathAll = pathAll + " ~ "
                        pathAll = pathAll + errStack(i).Location
                    End If
                End If
            Next i

            If withPath Then
                ' The joined locations follow after a blank line, e.g. "   Location: A ~ B".
                If pathAll.Length > 0 Then msgAll = msgAll + CRLF + CRLF + "   Location: " + pathAll
            End If

        Catch ex As Exception
            If dbaTrace Then logit.LogMulti("Error_Handler.ListAll: Error - " & ex.Message)
        End Try

        Return msgAll
    End Function

    Public Sub Log()

        Try
            ' Nothing is written when no errors are stored.
            If errStack.Count = 0 Then Exit Sub

            Dim ingrp As String
            Dim val As String = log_file
            Dim iniName As String = app_name
            ' One timestamp per call, at second resolution, is shared by all entries written
            ' in that call. The "/" in the format is the culture's date separator.
            Dim time_dat As String = Date.Now.ToString("yyyy/MM/dd_HH:mm:ss")
            ' A later call within the same second gets its own section, e.g. "..._1".
            If time_dat = last_log_time Then
                last_log_seq = last_log_seq + 1
            Else
                last_log_time = time_dat
                last_log_seq = 0
            End If
            If last_log_seq > 0 Then time_dat = time_dat & "_" & last_log_seq.ToString

            SafeNativeMethods.Set_INI_Val(val, time_dat, "Application", iniName)

            For i As Integer = 0 To errStack.Count - 1
                ' The stack index keeps the keys of one call apart, e.g. Number_0 and
                ' Number_1.
                ingrp = "_" & i.ToString        'base iniGroup data-item on error stack index

                Dim dat As Error_Datum
                dat = errStack(i)
                SafeNativeMethods.Set_INI_Val(val, time_dat, "Number" & ingrp, dat.errNumber.ToString)
                SafeNativeMethods.Set_INI_Val(val, time_dat, "Message" & ingrp, dat.Message)
                SafeNativeMethods.Set_INI_Val(val, time_dat, "Description" & ingrp, dat.Description)
                ' Remedy is written only when present; every other field is written even when
                ' empty.
                If dat.Remedy.Length > 0 Then _
                    SafeNativeMethods.Set_INI_Val(val, time_dat, "Remedy" & ingrp, dat.Remedy)
                SafeNativeMethods.Set_INI_Val(val, time_dat, "Location" & ingrp, dat.Location)
                SafeNativeMethods.Set_INI_Val(val, time_dat, "StackTrace" & ingrp, dat.errTrace)
                dat = Nothing

            Next i

        Catch ex As Exception
            If dbaTrace Then logit.LogMulti("Error_Handler.Log: Error - " & ex.Message)
        End Try

    End Sub

    Public Sub Raise()
        ' With no number this ends in the num = 0 case and does nothing.
        Me.Raise(0, "", "")
    End Sub

    'this is a site that may be helpful: http://www.vbforums.com/printthread.php?t=298847

    Public Sub Raise(ByVal num As Integer)
        Me.Raise(num, "", "")
    End Sub

    Public Sub Raise(ByVal num As Integer, ByVal msg As String)
        Me.Raise(num, msg, "")
    End Sub

    Public Sub Raise(ByVal num As Integer, ByVal msg As String, ByVal remedy As String)
        Dim ex_datum As New Error_Datum

        ' A zero number does nothing: no entry is stored and nothing is thrown.
        If num <> 0 Then
            ' A new entry starts with number 0, so this branch always runs for a nonzero num.
            ' The number is set before the description.
            If ex_datum.errNumber <> num Then
                ex_datum.errNumber = num
                ex_datum.Description = Error_Datum.Get_Descrip(num)
            End If
            If msg.Length > 0 Then ex_datum.Message = msg
            If remedy.Length > 0 Then ex_datum.Remedy = remedy
            errStack.Add(ex_datum)

            ' The entry stays on the stack after the throw. The exception text is the message,
            ' which is empty when none was given.
            Throw New System.NotSupportedException(ex_datum.Message)        'required to display a message in the statusbar!
        End If

    End Sub

#End Region

#Region "Enumerations"

    ''' <summary>Controls what actions are taken in handling the error</summary>
    <Flags()>
    Public Enum ErrActions

        ''' <summary>
        ''' Values are powers of two so they can be added together; None asks for no action.
        ''' </summary>
        None = 0
        ''' <remarks>Record the error in the identified structures</remarks>
        Record = 1
        ''' <remarks>Display the error on a GUI</remarks>
        Display = 2
        ''' <remarks>Log the error in the designated log file</remarks>
        Log = 4
        ''' <remarks>Rethrow the error, passing it back to the calling program</remarks>
        ReThrow = 8
        ''' <remarks>Clear the error structures before recording the error</remarks>
        Initialize = 16

        ''' <remarks>Names used across the parts, each a combination of the flags above</remarks>
        ' No action: the caller carries on.
        Allow_Resume_Next = None
        Ignore = None
        NoAction = None
        ' Record only: the error is kept (the message text is built) and nothing else.
        Add_Info = Record
        RecordOnly = Record
        ReturnMsgStr = Record
        ' Display only.
        act_ErrMsg = Display
        Alert = Display
        CancelContinue = Display
        Disp = Display
        Disp_Dbase_Info = Display
        DispAlert = Display
        display_msg = Display
        DisplayMsgBox = Display
        DispMsg = Display
        DsplyErr = Display
        ErrMsg = Display
        Message = Display
        Msg_BadData = Display
        MsgBox = Display
        Msgbx = Display
        MsgOnly = Display
        Notify = Display
        Notify_Continue = Display
        OK_Cancel = Display
        Oops = Display
        Pseudo_MsgBox = Display
        SendErrorEmail = Display
        ShowErrorMsg = Display
        ShowMsg = Display
        ShowUser = Display
        Tell_User = Display
        TellUser = Display
        UserErr_NoRethrow = Display
        Warning = Display
        ' Log only.
        act_LogIgnore = Log
        act_LogPermIgnore = Log
        act_LogTempIgnore = Log
        AddToLog = Log
        CheckandContinue = Log
        [Continue] = Log
        CreateLogEntry = Log
        Debug = Log
        DB_Dependant_NonCriticl = Log
        DoNoPrompt = Log
        Fix_and_continue = Log
        Fix_Log = Log
        Just_Log_It = Log
        Log_and_Continue = Log
        LogAlert = Log
        LogAndContinue = Log
        LogErrAct = Log
        LogErrorMsg = Log
        Logit = Log
        retNeg_one = Log
        WriteEventLog = Log
        WriteLogfile = Log
        [WriteOnly] = Log
        WriteToLog = Log
        ' Log and display; the caller carries on.
        act_LogIgnoreMsg = Log Or Display
        act_PermErrMsg = Log Or Display
        Database = Log Or Display
        DB_Delete = Log Or Display
        DB_Err = Log Or Display
        DbError = Log Or Display
        Disp_AND_Log = Log Or Display
        DisplayLog = Log Or Display
        DoEvents = Log Or Display
        Err_24Hours = Log Or Display
        Err_MayTry = Log Or Display
        ErrLogAndUsrMsg = Log Or Display
        ERROR_NO_REMEDY = Log Or Display
        FailOvrRide = Log Or Display
        FixAndRetry = Log Or Display
        FullRecovery = Log Or Display
        HAND_LOGW_POP = Log Or Display
        handleAsErr = Log Or Display
        HandleGenEx = Log Or Display
        Log_And_Display = Log Or Display
        Log_and_Notify = Log Or Display
        Log_and_Show_User_Msg = Log Or Display
        Log_Notify = Log Or Display
        LogAndDisplay = Log Or Display
        logAndMessage = Log Or Display
        LogAndShow = Log Or Display
        LogAndTell = Log Or Display
        Logit_n_Dsply = Log Or Display
        LogIt_ShowUser = Log Or Display
        LogMsgBox = Log Or Display
        LogNotice = Log Or Display
        LogWriteNotify = Log Or Display
        Msg_Log_Cont = Log Or Display
        No_Remedy = Log Or Display
        rEdit = Log Or Display
        Report = Log Or Display
        ReportAndContinue = Log Or Display
        [Resume] = Log Or Display
        Resume_Next = Log Or Display
        Resume_OK = Log Or Display
        Retry = Log Or Display
        RetryContinue = Log Or Display
        ShowMsg_LogError = Log Or Display
        UsrMsg_N_Log = Log Or Display
        ' Rethrow only.
        CATCH_THROW = ReThrow
        ErrThrow = ReThrow
        rethrw = ReThrow
        rethrwerr = ReThrow
        [Throw] = ReThrow
        Toss = ReThrow
        ' Display and rethrow.
        DisplayAndThrow = Display Or ReThrow
        ShowMsg_Rethrow = Display Or ReThrow
        ShowMsgRethrow = Display Or ReThrow
        UserErr = Display Or ReThrow
        ' Log and rethrow.
        act_LogPerm = Log Or ReThrow
        act_LogPermSQL = Log Or ReThrow
        ' Run_SQL_Cmd's last word on a duplicate key: the callers' own catches turn it into an update
        ' (DB_AddRec, Put_to_Lists), unless bit 2 of its flgs holds the rethrow back (DB_UpdRec).
        act_LogPermSQLIgnore = Log Or ReThrow
        ' Log, display and rethrow: the action stops.
        Abort = Log Or Display Or ReThrow
        AllStop = Log Or Display Or ReThrow
        clean_up_and_exit = Log Or Display Or ReThrow
        Error_SysExit = Log Or Display Or ReThrow
        Halt = Log Or Display Or ReThrow
        Log_Msg_Rethrow = Log Or Display Or ReThrow
        LogMsg_DisplayMsg_Rethrn = Log Or Display Or ReThrow
        LogMsg_ErrBox_EndProg = Log Or Display Or ReThrow
        LogNotifyThrow = Log Or Display Or ReThrow
        Logoff_Stop = Log Or Display Or ReThrow
        NoRecovery = Log Or Display Or ReThrow
        Quit_Action = Log Or Display Or ReThrow
        ReportAndExit = Log Or Display Or ReThrow
        RethrowAfterHandling = Log Or Display Or ReThrow
        ' Everything but Initialize.
        All = Record Or Display Or Log Or ReThrow
        ' Clear the stored errors first.
        Reset = Initialize

    End Enum

    ''' <summary>Error groups, OR-ed into an action; Unassigned adds nothing to it</summary>
    Public Enum ErrGroups
        Unassigned = 0
    End Enum

#End Region

End Class
