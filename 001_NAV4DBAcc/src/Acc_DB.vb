' Wraps SqlClient access behind error-handled helpers: every query, command, existence check and
' scalar read gets its connection from OpenConnection, and every failure goes to the shared
' Error_Handler, whose return value decides whether the exception is rethrown. Transaction BEGIN
' keeps one connection open in connSQL and sets InTransSQL, so Run_SQL_Cmd enlists its commands in
' transSQL until the outermost COMMIT or ROLLBACK closes that connection. The Lists helpers build
' Delete, Select, Insert and Update text for a table keyed by school number, section name and key
' name, with 999 as the school number for SQL Server and as the fallback row set. The constructor
' stores the instance in DB_Access, and all HandleError calls here go through that instance.
Option Compare Text
Imports System.Data
Imports System.Data.SqlClient
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Acc_DB : Implements IDisposable


    Private lastConnCheck As DateTime = Date.Now
    Private connCheckInterval As Double = 5
    ''' <summary>
    ''' Catch blocks here use DB_Access.Error_Hndlr, which is this field only while DB_Access refers
    ''' to this instance.
    ''' </summary>
    Private _errhdlr As New Error_Handler
    ''' <summary>
    ''' Stays empty until the LogFilename setter accepts a writable path, so the constructor's
    ''' logger starts with an empty file name.
    ''' </summary>
    Private _LogFilename As String = ""
    ''' <summary>
    ''' Passed as KeepOpen to CloseConnection after every Run_SQL_Cmd; Transaction sets it True from
    ''' the outermost BEGIN until the matching COMMIT or ROLLBACK, so the shared connection survives
    ''' between commands.
    ''' </summary>
    Private Keep_Conn_Open As Boolean = False
    Private Dropped_Conn As Boolean = False
    ''' <summary>
    ''' The connection shared by transactions. OpenConnection with OneTimeOnly False reuses it while
    ''' it is open, or else closes it and stores the newly opened one here.
    ''' </summary>
    Private connSQL As New SqlClient.SqlConnection
    Private transSQL As SqlTransaction = Nothing
    ''' <summary>
    ''' True only after BeginTransaction has succeeded; while it is set, Run_SQL_Cmd runs on connSQL
    ''' with transSQL instead of opening its own connection.
    ''' </summary>
    Private InTransSQL As Boolean = False
    ''' <summary>
    ''' Seconds, applied to each SqlCommand built by the overloads that take no explicit timeout.
    ''' </summary>
    Private _CommandTimeout As Integer = 30
    Private _ConnectionTimeout As Integer = 15
    ''' <summary>
    ''' Holds the latest HandleError result; each catch block rethrows only when it is True, so its
    ''' value always reflects the most recently handled error.
    ''' </summary>
    Private rethrow As Boolean = False
#Region " Initialization Code "
    ''' <summary>
    ''' Sets module-level state, so the most recently constructed Acc_DB becomes DB_Access and its
    ''' handler serves every instance. The log section name carries a timestamp to the second, which
    ''' gives each session its own section.
    ''' </summary>
    Public Sub New()
        _DB_VersionNo = 41217
        School_Number = -1
        DB_Access = Me
        Immunz_All = New St_Immunz
        logit = New Log2Ini
        logit.FileName = _LogFilename
        logit.Section = "NAV4_DBAcc_" & Date.Now.ToString("yyyy_MM_dd_HH_mm_ss")
        logit.LogNext("Initialized in NAV4_DBAcc:Acc_DB.New")
        TblsUpdated = New TablesUpdated
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If disposing Then

            ' Disposes whichever connection connSQL currently holds, because OpenConnection and
            ' ResetConnection can replace it after construction.
            If connSQL IsNot Nothing Then
                connSQL.Dispose()
                connSQL = Nothing
            End If
        End If
    End Sub
#End Region

#Region " Properties "
    Public Property CommandTimeout As Integer
        Get
            Return _CommandTimeout
        End Get
        Set(value As Integer)
            _CommandTimeout = value
        End Set
    End Property
    Public ReadOnly Property ConnectionDropped As Boolean
        Get
            Return Dropped_Conn
        End Get
    End Property
    Public Property ConnectionTimeout As Integer
        Get
            Return _ConnectionTimeout
        End Get
        Set(value As Integer)
            _ConnectionTimeout = value
        End Set
    End Property

    Public Property DB_VersionNo As Integer
        Get
            Return _DB_VersionNo
        End Get
        Set(value As Integer)
            _DB_VersionNo = value
        End Set
    End Property

    Public Property Error_Hndlr As Error_Handler
        Get
            Return _errhdlr
        End Get
        Set(value As Error_Handler)
            _errhdlr = value
        End Set
    End Property
    Public Property KeepConnectionOpen() As Boolean
        Get
            Return Keep_Conn_Open
        End Get
        Set(ByVal value As Boolean)
            Keep_Conn_Open = value
        End Set
    End Property
    ''' <summary>
    ''' A blank value is ignored. Otherwise the file is opened for writing and closed again, so the
    ''' path must be creatable or writable; if that fails, the previous name and logger are kept
    ''' without any report.
    ''' </summary>
    Public Property LogFilename As String
        Get
            Return _LogFilename
        End Get
        Set(value As String)
            Dim ifs As IO.FileStream

            If value.Trim.Length = 0 Then Exit Property
            Try
                ifs = IO.File.OpenWrite(value)
                ifs.Close()
                ifs.Dispose()
            Catch ex As Exception

                Exit Property
            End Try
            ' A new logger is created only after the write test passes, so log entries move to a
            ' fresh timestamped section in the new file.
            _LogFilename = value.Trim
            logit = New Log2Ini
            logit.FileName = _LogFilename
            logit.Section = "NAV4_DBAcc_" & Date.Now.ToString("yyyy_MM_dd_HH_mm_ss")
            logit.LogNext("Initialized in NAV4_DBAcc:Acc_DB")
        End Set
    End Property
    Public Property School_No As Short
        Get
            Return School_Number
        End Get
        Set(value As Short)
            ' Accepts 0 through 999. Any other value is reported as a permanent message,
            ' School_Number keeps its previous value (-1 from the constructor if never set), and
            ' the exception escapes only when the handler asks for it.
            If value >= 0 And value < 1000 Then
                School_Number = value
            Else
                Dim arg_err As New ArgumentOutOfRangeException("School_No", value, "School Number out of range 1-999.")
                Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_PermErrMsg, 235016, "Error while checking for errors.", arg_err, "Your system administrator needs to assign your school a valid School Number.", "Acc_DB:School_No")
                If rethrow Then Throw arg_err
            End If
        End Set
    End Property
    Public ReadOnly Property Share_Acc_DB As Acc_DB
        Get
            Return Me
        End Get
    End Property
    ''' <summary>
    ''' Shared wrappers over the module-level globals, letting callers read or replace the objects
    ''' every Acc_DB method reads from.
    ''' </summary>
    Public Shared Property Share_Globals() As clsGlobals
        Get
            Return NA_Globals
        End Get
        Set(ByVal value As clsGlobals)
            NA_Globals = value
        End Set
    End Property
    Public Shared Property Share_TblsUpdated() As TablesUpdated
        Get
            Return TblsUpdated
        End Get
        Set(ByVal value As TablesUpdated)
            TblsUpdated = value
        End Set
    End Property
    Public Property TraceIt As Boolean
        Get
            Return dbaTrace
        End Get
        Set(value As Boolean)
            dbaTrace = value
        End Set
    End Property

    Public Shared ReadOnly Property Version As String
        Get
            Return NA_Globals.VersionNo_db
        End Get
    End Property

#End Region

#Region "Begin/Commit/Rollback Tranasctions Subroutine"
    '****************************************************************************************************
    '*  Start/Stop Transaction                                                                          *
    '*    PARAMETERS:                                                                                   *
    '*      typ           - (I-String) Transaction type - "BEGIN", "COMMIT", or "ROLLBACK"              *
    '****************************************************************************************************
    Public Sub Transaction(typ As String)
        ' A Static local in an instance method, so it is a per-instance nesting depth. Example:
        ' BEGIN, BEGIN, COMMIT, COMMIT moves it 1, 2, 1, 0; only the first BEGIN starts the
        ' transaction and only the last COMMIT commits it.
        Static tranCnt As Integer

        Try
            ' Any other database type makes every call a silent no-op.
            If NA_Globals.DBType <> DBTypes.MSAccess _
               AndAlso NA_Globals.DBType <> DBTypes.SQLServer Then
                Exit Sub
            End If

            ' typ is trimmed and upper-cased, so " commit " matches; an unrecognised word does
            ' nothing except leave tranCnt unchanged.
            Select Case typ.Trim.ToUpper
                Case "BEGIN"
                    ' Start transaction
                    tranCnt += 1      ' Count the instances of Transactions
                    If tranCnt > 1 Then   'This is not the first transaction
                        Exit Sub          '  so don't touch anything
                    Else                  ' This is the First Transaction
                        ' Set before opening so that Run_SQL_Cmd's CloseConnection calls leave
                        ' connSQL open between commands of the transaction.
                        Keep_Conn_Open = True
                        InTransSQL = False
                        ' An already open connSQL is reused as it is. Otherwise OpenConnection
                        ' with OneTimeOnly False opens a new connection and also stores it in
                        ' connSQL.
                        If connSQL.State <> ConnectionState.Open Then

                            ' Open SQL Connection for Transaction
                            connSQL = OpenConnection(NA_Globals.DBType, NA_Globals.ConnectionStringMain, OneTimeOnly:=False)

                        End If
                        transSQL = connSQL.BeginTransaction("SQLTrans")
                        InTransSQL = True

                    End If


                Case "COMMIT"
                    ' Commit transaction
                    tranCnt -= 1      ' Decrement the instances of Transactions
                    ' Besides inner levels, a COMMIT arriving when no transaction actually began
                    ' (InTransSQL False) returns without touching the connection.
                    If tranCnt > 0 OrElse Not InTransSQL Then   ' Multiple Transactions
                        Exit Sub                                '  don't touch anything
                    Else
                        Keep_Conn_Open = False            ' Commit the transaction

                        transSQL.Commit()

                        InTransSQL = False
                        ' Closes and disposes connSQL, so the next outermost BEGIN finds it not
                        ' Open and opens a fresh one.
                        CloseConnection(connSQL, KeepOpen:=False)

                    End If


                Case "ROLLBACK"
                    ' Rollback transaction
                    tranCnt -= 1      ' Decrement the instances of Transactions
                    If tranCnt > 0 OrElse Not InTransSQL Then   ' Transactions not opened or intervening rollbacks
                        Exit Sub                                '  don't touch anything
                    Else
                        Keep_Conn_Open = False            ' Rollback transaction
                        Try

                            ' Cleared before Rollback so that, even if Rollback throws into the
                            ' empty Catch, later commands stop using transSQL.
                            InTransSQL = False
                            transSQL.Rollback()

                            CloseConnection(connSQL, KeepOpen:=False)
                        Catch
                        End Try
                    End If

            End Select

        Catch ex As Exception
            ' Any failure resets the instance to non-transaction mode and closes connSQL before
            ' the handler decides whether to rethrow.
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235049, "Error in Begin/Commit/Rollback transaction.", ex, "No remedy is available.", "Acc_DB:Transaction")
            Keep_Conn_Open = False
            InTransSQL = False
            CloseConnection(connSQL, False)
            If rethrow Then Throw
        End Try

    End Sub

#End Region

#Region " Utility Procs "

    ''' <summary>
    ''' Returns rc unchanged, or -1 if formatting itself fails, and rewrites errmsg in place. A
    ''' nonzero rc gives a prefixed message, e.g. rc 5 with "Timeout" becomes "Error (5): Timeout"
    ''' plus CRLF; a Nothing or empty errmsg gives only "Error (5): "; rc 0 clears errmsg.
    ''' </summary>
    Private Function Fmt_Error(rc As Integer, ByRef errmsg As String) As Integer

        Try

            ' The Integer converts to Boolean, so any nonzero rc, negative ones included, takes
            ' this branch.
            If rc Then
                If errmsg Is Nothing Then
                    errmsg = "Error (" & rc.ToString & "): "
                Else
                    If errmsg.Length > 0 Then
                        errmsg = "Error (" & rc.ToString & "): " & errmsg & CRLF
                    Else
                        errmsg = "Error (" & rc.ToString & "): "
                    End If
                End If
            Else
                errmsg = ""
            End If
        Catch ex As Exception
            rc = -1
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_ErrMsg, 235080, "Error while checking for errors.", ex, "No remedy is available.", "Acc_DB:Check_for_Errors")
            If rethrow Then Throw

        End Try

        Return rc

    End Function

#End Region

#Region " Lists Table Functions "
    ''' <summary>
    ''' Passes an empty key name, which deletes every key in the section.
    ''' </summary>
    Public Sub Clear_from_Lists(ByRef dbtyp As Short, section_name As String)

        Call Me.Clear_from_Lists(dbtyp, section_name, "")

    End Sub
    Public Sub Clear_from_Lists(ByRef dbtyp As Short, section_name As String, key_name As String)
        Dim SqlStmt As String
        Dim ra As Long = 0
        Dim rc As Integer

        Try
            section_name = section_name.Trim
            If section_name.Length = 0 Then Exit Sub

            ' For MSAccess the current school must be 1 to 999, so an unset school (-1) or 0
            ' deletes nothing; for SQL Server the rows always belong to school 999.
            SqlStmt = "Delete From Lists Where School_No = "
            If dbtyp = DBTypes.MSAccess AndAlso
                School_No > 0 AndAlso School_No < 1000 Then
                SqlStmt &= School_No.ToString
            ElseIf dbtyp = DBTypes.SQLServer Then
                SqlStmt &= "999"
            Else
                Exit Sub
            End If
            SqlStmt &= " And Section_Name = " & Prep_Fld(section_name, Fld_Type.LengthVarChar)
            ' key_name is not trimmed, so only a truly empty string widens the delete to the whole
            ' section.
            If key_name.Length > 0 Then
                SqlStmt &= " And Key_Name = " & Prep_Fld(key_name, Fld_Type.LengthVarChar)
            End If

            ' The statement is built from dbtyp but run with NA_Globals.DBType; the return code
            ' and row count are not examined afterwards, since Run_SQL_Cmd reports its own
            ' failures.
            Run_SQL_Cmd(NA_Globals.DBType, SqlStmt, rc, ra)

        Catch ex As Exception
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235019, "Error clearing Lists table.", ex, "No remedy is available.", "Acc_DB:Clear_from_Lists")
            If rethrow Then Throw

        End Try

    End Sub

    ''' <summary>
    ''' Returns dflt when the section or key name is empty or no row matches, and "N/A" for an
    ''' unsupported type. Names longer than 32 characters are cut with MaxLength, and for MSAccess a
    ''' missing school row falls back to the 999 row.
    ''' </summary>
    Public Function Get_from_Lists(ByRef dbtyp As Short, section_name As String, key_name As String, dflt As String) As String

        Dim len As Integer = 0
        Dim Sqlstmt As String = ""
        Dim Key_Value As String = dflt
        Dim rdr As SqlDataReader = Nothing

        Try
            section_name = section_name.Trim
            len = section_name.Length
            If len = 0 Then Return Key_Value
            If len > 32 Then section_name = MaxLength(section_name, 32)

            ' key_name is not trimmed here, unlike section_name, so a key of spaces is still
            ' queried.
            len = key_name.Length
            If len = 0 Then Return Key_Value
            If len > 32 Then key_name = MaxLength(key_name, 32)

            Sqlstmt = "SELECT Key_Value FROM Lists (Nolock) Where"
            If dbtyp = DBTypes.MSAccess Then
                ' No range check here: with School_No unset (-1) the first query looks for school
                ' -1, finds nothing, and falls through to the 999 lookup.
                Sqlstmt &= " School_No = " & School_No.ToString
            ElseIf dbtyp = DBTypes.SQLServer Then
                Sqlstmt &= " School_No = 999"
            Else
                Return "N/A"
            End If
            Sqlstmt &= " And Section_Name = " & Prep_Fld(section_name, Fld_Type.LengthVarChar)
            Sqlstmt &= " And Key_Name = " & Prep_Fld(key_name, Fld_Type.LengthVarChar)

            rdr = Run_SQL_Select(NA_Globals.DBType, Sqlstmt)

            ' Get Key_Value
            If rdr.HasRows Then
                If rdr.Read Then
                    Key_Value = CatchNullC(rdr, 0)
                End If
            ElseIf dbtyp = DBTypes.MSAccess AndAlso
                    School_No <> 999 Then
                ' No current school specific data.  Look for vendor values.
                CloseDataReader(rdr)

                ' Example: school 12, section "Colors", key "Bg" is queried first with School_No =
                ' 12; if that has no rows, this repeats it with 999; if that is also empty, dflt
                ' is returned.
                Sqlstmt = "SELECT Key_Value FROM Lists (Nolock) Where"
                Sqlstmt &= " School_No = 999"
                Sqlstmt &= " And Section_Name = " & Prep_Fld(section_name, Fld_Type.LengthVarChar)
                Sqlstmt &= " And Key_Name = " & Prep_Fld(key_name, Fld_Type.LengthVarChar)

                rdr = Run_SQL_Select(NA_Globals.DBType, Sqlstmt)

                ' Get Key_Value
                If rdr.HasRows Then
                    If rdr.Read Then
                        Key_Value = CatchNullC(rdr, 0)
                    End If
                End If

            End If

        Catch ex As Exception
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235021, "Error retrieving data from Lists table.", ex, "No remedy is available.", "Acc_DB:Get_from_Lists")
            If rethrow Then Throw

        Finally
            ' Closes whichever reader is current, which also closes its connection, whether the
            ' lookup returned early or not.
            Call CloseDataReader(rdr)
        End Try

        Return Key_Value

    End Function
    ''' <summary>
    ''' The default checks whether the row exists before choosing between Update and Insert.
    ''' </summary>
    Public Sub Put_to_Lists(ByRef dbtyp As Short, section_name As String, key_name As String, key_value As String)
        Call Put_to_Lists(dbtyp, section_name, key_name, key_value, tryAddFirst:=False)
    End Sub
    ''' <summary>
    ''' An upsert on the Lists row. Both names are trimmed and cut to 32 characters with Substring,
    ''' and an empty name makes the call a no-op. tryAddFirst skips the RowsExist round trip and
    ''' relies on the duplicate-key path below when the row already exists.
    ''' </summary>
    Public Sub Put_to_Lists(ByRef dbtyp As Short, section_name As String, key_name As String, key_value As String, tryAddFirst As Boolean)
        Dim len As Integer = 0
        Dim SqlStmt As String = ""
        Dim rc As Integer = 0
        Dim SchlNo As String
        Dim TryAddStmt As String = ""
        Dim UpdtStmt As String = ""
        Try
            section_name = section_name.Trim
            len = section_name.Length
            If len = 0 Then Exit Sub
            If len > 32 Then section_name = section_name.Substring(0, 32)

            key_name = key_name.Trim
            len = key_name.Length
            If len = 0 Then Exit Sub
            If len > 32 Then key_name = key_name.Substring(0, 32)

            If dbtyp = DBTypes.MSAccess AndAlso
                School_No > 0 AndAlso School_No < 1000 Then
                SchlNo = School_No.ToString
            ElseIf dbtyp = DBTypes.SQLServer Then
                SchlNo = "999"
            Else
                Exit Sub
            End If

            ' SQL Insert Command - if row does not exist
            TryAddStmt = "Insert Into Lists Values (" & SchlNo & ", "
            TryAddStmt &= Prep_Fld(section_name, Fld_Type.LengthVarChar) & ", "
            TryAddStmt &= Prep_Fld(key_name, Fld_Type.LengthVarChar) & ", "
            TryAddStmt &= Prep_Fld(key_value, 4096) & ")"

            ' SQL Update Command - if row already exists
            UpdtStmt = "Update Lists"
            UpdtStmt &= " Set Key_Value = " & Prep_Fld(key_value, 4096)
            UpdtStmt &= " Where School_No = " & SchlNo
            UpdtStmt &= " And Section_Name = " & Prep_Fld(section_name, Fld_Type.LengthVarChar)
            UpdtStmt &= " And Key_Name = " & Prep_Fld(key_name, Fld_Type.LengthVarChar)

            If tryAddFirst Then
                SqlStmt = TryAddStmt
            Else
                If RowsExist(NA_Globals.DBType, "Lists",
                            "School_No = " & SchlNo &
                            " And Section_Name = " & Prep_Fld(section_name, Fld_Type.LengthVarChar) &
                            " And Key_Name = " & Prep_Fld(key_name, Fld_Type.LengthVarChar)) Then

                    ' Update List table with new value
                    SqlStmt = UpdtStmt

                Else

                    ' Insert Key_Name into Lists table
                    SqlStmt = TryAddStmt

                End If
            End If

            ' Run_SQL_Cmd handles its own errors, so the Catch below runs only when that handler
            ' chose to rethrow; rc has already been set through ByRef by then.
            Run_SQL_Cmd(NA_Globals.DBType, SqlStmt, rc)

        Catch ex As Exception
            ' When Is_DupKey_Err accepts rc, the row exists (inserted since the RowsExist check,
            ' or already present with tryAddFirst), so the prepared Update is run instead.
            If Is_DupKey_Err(rc) Then
                Try
                    ' Update List table with new value in case a row was inserted since first RowsExist call
                    Run_SQL_Cmd(dbtyp, UpdtStmt, rc)
                    Exit Sub
                Catch ex2 As Exception
                    ' Log warning but ignore error in case ho major damage.

                    Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235038, "Error when attempting to update Lists table.", ex2, "No remedy is available.", "Acc_DB:Put_to_Lists")
                    If rethrow Then Throw
                    Exit Sub

                End Try
            End If

            ' Log warning but ignore error in case ho major damage.
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235039, "Error when attempting to insert data into Lists table.", ex, "No remedy is available.", "Acc_DB:Put_to_Lists")
            If rethrow Then Throw

        End Try

    End Sub
#End Region

#Region " Modifying SQL Functions "
    Public Sub Run_SQL_Cmd(dbtyp As Short, SQL_Stmt As String)
        Dim rc As Integer = 0
        Dim rowsaffected As Long = 0

        ' Each shorter overload fills in flgs 1, CommandType.Text and _CommandTimeout.
        Call Run_SQL_Cmd(dbtyp, SQL_Stmt, rc, rowsaffected, flgs:=1, cmdType:=CommandType.Text, cmdTimeOut:=_CommandTimeout)
    End Sub
    Public Sub Run_SQL_Cmd(dbtyp As Short, SQL_Stmt As String, ByRef rc As Integer)
        Dim rowsaffected As Long = 0

        Call Run_SQL_Cmd(dbtyp, SQL_Stmt, rc, rowsaffected, flgs:=1, cmdType:=CommandType.Text, cmdTimeOut:=_CommandTimeout)
    End Sub
    Public Sub Run_SQL_Cmd(dbtyp As Short, SQL_Stmt As String, ByRef rc As Integer, ByRef rowsAffected As Long)
        Call Run_SQL_Cmd(dbtyp, SQL_Stmt, rc, rowsAffected, flgs:=1, cmdType:=CommandType.Text, cmdTimeOut:=_CommandTimeout)
    End Sub

    ' Following for support of COM calls
    Public Sub Run_SQL_Cmd(dbtyp As Short, SQL_Stmt As String, ByRef rc As Integer, ByRef rowsAffected As Long, flgs As Integer)
        Call Run_SQL_Cmd(dbtyp, SQL_Stmt, rc, rowsAffected, flgs, cmdType:=CommandType.Text, cmdTimeOut:=_CommandTimeout)
    End Sub
    Public Sub Run_SQL_Cmd(dbtyp As Short, SQL_Stmt As String, ByRef rc As Integer, ByRef rowsAffected As Long, flgs As Integer, cmdType As CommandType)
        Call Run_SQL_Cmd(dbtyp, SQL_Stmt, rc, rowsAffected, flgs, cmdType, cmdTimeOut:=_CommandTimeout)
    End Sub
    ''' <summary>
    ''' flgs bit 1 sets Multi_KeyOK and bit 2 stops any rethrow, e.g. flgs 3 sets both. rc ends at 0
    ''' on success, -1 for an unsupported type, or the SQL error number; rowsAffected is 0 unless
    ''' ExecuteNonQuery returned.
    ''' </summary>
    Public Sub Run_SQL_Cmd(dbtyp As Short, SQL_Stmt As String, ByRef rc As Integer, ByRef rowsAffected As Long, flgs As Integer, cmdType As CommandType, cmdTimeOut As Integer)
        Dim Multi_KeyOK As Boolean = (1 = (flgs And 1))
        Dim ErrMsg As String = ""

        Try
            rowsAffected = 0
            rc = 0
            '--- Do we need to do anything
            If String.IsNullOrEmpty(SQL_Stmt) Then Return

            '--- Check for valid DBType
            If dbtyp <> DBTypes.MSAccess AndAlso dbtyp <> DBTypes.SQLServer Then
                rc = -1
                Throw New PlatformNotSupportedException("Invalid database type")
            End If

            '--- Open the SQL Data Source 
            Try
                Dim SQLcmd As SqlCommand = Nothing

                Dim conn As SqlConnection = Nothing
                ' A connection with a pending local transaction only runs commands that carry that
                ' transaction, so commands inside a transaction must use connSQL with transSQL.
                If InTransSQL Then
                    conn = connSQL
                    SQLcmd = New SqlCommand(SQL_Stmt, conn, transSQL)
                Else
                    ' Outside a transaction, every call opens its own connection, and the Finally
                    ' closes it again.
                    conn = OpenConnection(dbtyp, NA_Globals.ConnectionStringMain, OneTimeOnly:=True)
                    SQLcmd = New SqlCommand(SQL_Stmt, conn)
                End If
                Try
                    '--- Set CommandType according to whether SQL text, table, or stored procedure
                    SQLcmd.CommandType = cmdType
                    SQLcmd.CommandTimeout = cmdTimeOut
                    SQLcmd.CommandText = SQL_Stmt

                    '--- Execute SQL Command
                    rowsAffected = SQLcmd.ExecuteNonQuery()
                Catch SQLexc As SqlException
                    '--- Trapped SQL Error
                    ErrMsg = SQLexc.Message & CRLF & "SQL: " & SQL_Stmt
                    If dbaTrace Then logit.LogMulti("Run_SQL_Cmd: SQL Execute Error=" & ErrMsg)
                    ' rc becomes the SQL error number, which Fmt_Error returns unchanged.
                    rc = Fmt_Error(SQLexc.Number, ErrMsg)
                    Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermSQL, 235041, "Problem encountered when trying to modify the contents of the SQL database." & CRLF & "Return Code = " & rc.ToString & CRLF & ErrMsg, SQLexc, "No remedy is available.", "Acc_DB:Run_SQL_Cmd")
                    ' A rethrown SqlException runs the Finally, then the middle Catch reformats
                    ' ErrMsg and rc and throws again, and the outer Catch reports it a second
                    ' time.
                    If rethrow Then Throw

                Finally
                    If SQLcmd IsNot Nothing Then SQLcmd.Dispose()
                    SQLcmd = Nothing
                    ' With Keep_Conn_Open set (inside a transaction) connSQL stays open; otherwise
                    ' the per-call connection is closed and disposed.
                    Call CloseConnection(conn, Keep_Conn_Open)
                End Try
            Catch SQLexc As SqlException
                '--- SQL Object Error
                ErrMsg = SQLexc.Message
                If dbaTrace Then logit.LogMulti("Run_SQL_Cmd: Open Error=" & ErrMsg)
                rc = Fmt_Error(SQLexc.Number, ErrMsg)
                Throw

            End Try
        Catch ex As Exception
            If ex.Message.Contains(SQL_Stmt) Then
                ErrMsg = ex.Message
            Else
                ErrMsg = ex.Message & CRLF & "SQL: " & SQL_Stmt
            End If
            If dbaTrace Then logit.LogMulti("Run_SQL_Cmd: Program Execute Error=" & ErrMsg)
            ' With bit 1 set, errors other than rc 2627 and 2601 are logged as temporary; those
            ' two codes, and every error when bit 1 is clear, are logged as permanent.
            If Multi_KeyOK AndAlso rc <> 2627 AndAlso rc <> 2601 Then
                Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogTempIgnore, 235042, "Problem encountered when trying to execute a SQL command." & CRLF & "Return Code = " & rc.ToString & CRLF & ErrMsg, ex, "No remedy is available.", "Acc_DB:Run_SQL_Cmd")
            Else
                Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermSQLIgnore, 235043, "Problem encountered when trying to execute a SQL command." & CRLF & "Return Code = " & rc.ToString & CRLF & ErrMsg, ex, "No remedy is available.", "Acc_DB:Run_SQL_Cmd")
            End If
            ' Bit 2 keeps the exception inside even when the handler asks for a rethrow.
            If rethrow AndAlso (flgs And 2) <> 2 Then Throw

        End Try

    End Sub
    '   Executes a SELECT command and returns a data reader.  It is the callers responsibility
    '       to close the connection (e.g. dr.IsClosed(), conn.close()) when finished with the
    '       returned DataReader.
    Public Function Run_SQL_Select(dbtyp As Short, SQL_Stmt As String) As SqlDataReader

        Return Run_SQL_Select(dbtyp, SQL_Stmt, cmdType:=CommandType.Text, cmdTimeOut:=_CommandTimeout)

    End Function
    Public Function Run_SQL_Select(dbtyp As Short, SQL_Stmt As String, cmdType As CommandType) As SqlDataReader
        Return Run_SQL_Select(dbtyp, SQL_Stmt, cmdType, cmdTimeOut:=_CommandTimeout)
    End Function
    ''' <summary>
    ''' Returns an open reader whose connection closes with it, or Nothing for an empty statement or
    ''' a handled failure, so callers must check for Nothing and close it with CloseDataReader.
    ''' </summary>
    Public Function Run_SQL_Select(dbtyp As Short, SQL_Stmt As String, cmdType As CommandType, cmdTimeOut As Integer) As SqlDataReader
        Dim rc As Integer = 0
        ' A SqlException with the ErrorCode and Number checked below reruns the query from
        ' Read_SQL. The counter drops 4, 3, 2, 1, jumping back while it stays above 0, so at most
        ' four attempts run before the error is reported.
        Dim retries As Integer = 4
        Dim errmsg As String = ""
        Dim sqlmsg As String = ""
        Dim rdr As SqlDataReader = Nothing
        Dim conn As SqlConnection = Nothing

        Try
            DB_Access.Error_Hndlr.Clear(False)

            '--- Check for valid DBType
            If dbtyp <> DBTypes.MSAccess AndAlso dbtyp <> DBTypes.SQLServer Then
                rc = -1
                Throw New PlatformNotSupportedException("Invalid database type")
            End If

            '--- Do we need to do anything?
            If String.IsNullOrEmpty(SQL_Stmt) Then Return rdr

            '--- Open the SQL
Read_SQL:
            Try
                conn = OpenConnection(dbtyp)
                Try
                    ' String.Replace is case-sensitive, so only these two spellings of the hint
                    ' are removed for Azure; a form such as "(NOLOCK)" stays in the text.
                    If NA_Globals.IsSQLAzure Then
                        SQL_Stmt = SQL_Stmt.Replace("(Nolock)", "").
                                            Replace("(NoLock)", "")
                    End If
                    Using sqlCmd As New SqlCommand(SQL_Stmt, conn)

                        '--- Set Command Type & Execute SQL Command
                        sqlCmd.CommandType = cmdType
                        sqlCmd.CommandTimeout = cmdTimeOut
                        sqlCmd.CommandText = SQL_Stmt
                        ' CloseConnection ties the connection's lifetime to the returned reader,
                        ' which stays usable after the Using disposes the command.
                        rdr = sqlCmd.ExecuteReader(CommandBehavior.CloseConnection)

                        If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
                    End Using
                Catch SQLexc As SqlException
                    sqlmsg = SQLexc.Message & "[0:" & SQLexc.ErrorCode.ToString & "/" & _
                             SQLexc.Number.ToString & "]" & CRLF & _
                             "SQL Statement: " & SQL_Stmt
                    If dbaTrace Then logit.LogMulti("Run_SQL_Select(0): SQL Execute Error=" & sqlmsg)
                    ' The failed connection is closed before any retry, so each attempt opens a
                    ' new one.
                    Call CloseConnection(conn, False)
                    If SQLexc.ErrorCode = -2146232060 AndAlso
                       SQLexc.Number = -2 Then
                        retries -= 1
                        If retries > 0 Then GoTo Read_SQL
                    End If
                    rc = Fmt_Error(SQLexc.Number, errmsg)
                    Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235047, "Problem encountered when trying to read from the SQL database." & CRLF & sqlmsg & CRLF & errmsg, SQLexc, "No remedy is available.", "Acc_DB:Run_SQL_Select")
                    If rethrow Then Throw

                End Try
            Catch SQLexc As SqlException
                sqlmsg = SQLexc.Message & "[1:" & SQLexc.ErrorCode.ToString & "/" &
                         SQLexc.Number.ToString & "]" & CRLF &
                         "SQL Statement: " & SQL_Stmt
                If dbaTrace Then logit.LogMulti("Run_SQL_Select(1): SQL Execute Error=" & sqlmsg)
                rc = Fmt_Error(SQLexc.Number, errmsg)
                Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235045, "Error accessing SQL database." & CRLF & sqlmsg & CRLF & errmsg, SQLexc, "No remedy is available.", "Acc_DB:Run_SQL_Select")
                If rethrow Then Throw

            End Try
        Catch ex As Exception
            If ex.Message.Contains(SQL_Stmt) Then
                sqlmsg = ex.Message
            Else
                sqlmsg = ex.Message & CRLF & "SQL: " & SQL_Stmt
            End If
            If dbaTrace Then logit.LogMulti("Run_SQL_Select: SQL Program Error=" & sqlmsg)
            '--- Set "non-null" return code if SQL error code could not be determined
            If rc = 0 Then rc = -2 ' General SQL Error
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermSQLIgnore, 235048, "Problem encountered when trying to read from the database." & CRLF & sqlmsg, ex, "No remedy is available.", "Acc_DB:Run_SQL_Select")
            If rethrow Then Throw
        End Try

        Return rdr

    End Function
    '   Executes a SELECT command and returns a the scalar result.  This is usually a count(*)
    Public Function ScalarResult(ByRef dbtyp As Short, SQL_Stmt As String) As String
        Dim Response As String = ""

        Try
            ' Do we need to do anything?
            DB_Access.Error_Hndlr.Clear()
            If String.IsNullOrEmpty(SQL_Stmt) Then Return Response

            Try
                Using conn As SqlConnection = OpenConnection(dbtyp)

                    ' Set Retrieval Type - only SQLServer data type supported 
                    Select Case dbtyp

                        Case DBTypes.MSAccess, DBTypes.SQLServer
                            If NA_Globals.IsSQLAzure Then
                                SQL_Stmt = SQL_Stmt.Replace("(Nolock)", "").
                                                    Replace("(NoLock)", "")
                            End If
                            Using SQLselectcmd As New SqlCommand(SQL_Stmt, conn)
                                Try
                                    '--- Set Command Type and Execute SQL Command
                                    SQLselectcmd.CommandType = CommandType.Text
                                    SQLselectcmd.CommandTimeout = _CommandTimeout
                                    SQLselectcmd.CommandText = SQL_Stmt
                                    ' ExecuteScalar yields Nothing when the query returns no rows;
                                    ' a count is returned as its digits, e.g. "3".
                                    Dim x As Object = SQLselectcmd.ExecuteScalar()
                                    If x Is Nothing Then
                                        Response = ""
                                    Else
                                        Response = CType(x, String)
                                    End If

                                Catch SQLexc As SqlException
                                    Response = ""
                                    Dim errmsg2 As String = SQLexc.Message & "[0:" & SQLexc.ErrorCode.ToString & "/" &
                                                        SQLexc.Number.ToString & "]" & CRLF & _
                                                        "SQL Statement: " & SQL_Stmt
                                    If dbaTrace Then logit.LogMulti("ScalarResult(0): SQL Execute Error=" & errmsg2)
                                    Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogIgnoreMsg, 235152, "Error accessing SQL database.", SQLexc, "No remedy is available.", "Acc_DB:ScalarResult")
                                    If rethrow Then Throw

                                End Try
                                If SQLselectcmd IsNot Nothing Then SQLselectcmd.Dispose()
                            End Using

                        Case Else
                            Throw New PlatformNotSupportedException("Invalid database type")

                    End Select
                    CloseConnection(conn, False)
                End Using

            Catch SQLexc As SqlException
                Dim errmsg2 As String = SQLexc.Message & "[1:" & SQLexc.ErrorCode.ToString & "/" &
                                        SQLexc.Number.ToString & "]" & CRLF & _
                                        "SQL Statement: " & SQL_Stmt
                If dbaTrace Then logit.LogMulti("ScalarResult(1): SQL Execute Error=" & errmsg2)
                Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235143, "Error accessing SQL database.", SQLexc, "No remedy is available.", "Acc_DB:ScalarResult")
                If rethrow Then Throw
            End Try

        Catch ex As Exception
            '--- Return null response
            Response = ""
        End Try

        Return Response
    End Function
#End Region

#Region " SQL Connection Functions "
    ''' <summary>
    ''' Closes the shared transaction connection unless KeepOpen is True.
    ''' </summary>
    Public Sub CloseConnection(KeepOpen As Boolean)
        CloseConnection(connSQL, KeepOpen)
    End Sub
    ''' <summary>
    ''' KeepOpen True makes this a no-op. Otherwise the connection is closed if needed and then
    ''' disposed, while the caller's variable still refers to the disposed object; a Nothing
    ''' connection fails inside the Try and goes to the handler.
    ''' </summary>
    Public Sub CloseConnection(ByRef dbConn As SqlConnection, KeepOpen As Boolean)
        Try
            If Not KeepOpen Then
                If dbConn.State <> ConnectionState.Closed Then
                    dbConn.Close()
                End If
                dbConn.Dispose()
            End If
        Catch ex As Exception
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogIgnore, 235142, "Error closing SQL Connection.", ex, "No remedy is available.", "Acc_DB:CloseConnection")
            If rethrow Then Throw
        End Try
    End Sub
    ''' <summary>
    ''' Nothing or an already closed reader is a no-op; closing a reader from Run_SQL_Select also
    ''' closes its connection.
    ''' </summary>
    Public Sub CloseDataReader(ByRef dr As SqlDataReader)
        Try
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
        Catch ex As Exception
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogIgnore, 235140, "Error closing data reader.", ex, "No remedy is available.", "Acc_DB:CloseDataReader")
            If rethrow Then Throw
        End Try
    End Sub
    ''' <summary>
    ''' The short overloads default to the main connection string and a one-time connection that is
    ''' not stored in connSQL.
    ''' </summary>
    Private Function OpenConnection() As SqlConnection
        Return OpenConnection(NA_Globals.DBType, NA_Globals.ConnectionStringMain, OneTimeOnly:=True)
    End Function

    Private Function OpenConnection(dbtyp As Short) As SqlConnection
        Return OpenConnection(dbtyp, NA_Globals.ConnectionStringMain, OneTimeOnly:=True)

    End Function
    Private Function OpenConnection(dbtyp As Short, connStr As String) As SqlConnection
        Return OpenConnection(dbtyp, connStr, OneTimeOnly:=True)
    End Function
    ''' <summary>
    ''' Makes up to three open attempts. It returns the open connection, or connSQL itself when
    ''' OneTimeOnly is False and connSQL is already open. If every attempt fails and the handler
    ''' never asks for a rethrow, a connection that was never opened is returned without an
    ''' exception.
    ''' </summary>
    Private Function OpenConnection(dbtyp As Short, connStr As String, OneTimeOnly As Boolean) As SqlConnection
        Dim Conn As SqlConnection = Nothing

        Static Retry_Cnt As Integer = 0
        Dim errmsg As String

        Try
            Conn = New SqlClient.SqlConnection
            If dbtyp = DBTypes.MSAccess OrElse dbtyp = DBTypes.SQLServer Then
                ' A per-instance counter cycling 0 to 99 replaces the "NA_DBAccess_XXX"
                ' placeholder, so successive connections carry names such as "NA_DBAccess_00",
                ' "NA_DBAccess_01" and, after "NA_DBAccess_99", "NA_DBAccess_00" again; each
                ' distinct connection string gets its own ADO.NET pool.
                Retry_Cnt = Retry_Cnt Mod 100
                connStr = connStr.Replace("NA_DBAccess_XXX", "NA_DBAccess_" & Retry_Cnt.ToString("00"))
                Retry_Cnt = Retry_Cnt + 1
                For retries = 0 To 2
                    If Not OneTimeOnly AndAlso connSQL.State = ConnectionState.Open Then
                        Conn = connSQL
                        Exit For
                    End If
                    ' Open the connection (to remote SQL Data Source or just test the local connection
                    Conn.ConnectionString = connStr
                    Try
                        Conn.Open()
                        ' For a shared connection, the old connSQL is closed and disposed before
                        ' the new one replaces it.
                        If Not OneTimeOnly Then
                            CloseConnection(connSQL, False)
                            connSQL = Conn
                        End If
                        Exit For
                    Catch SQLexc As SqlException
                        Me.rethrow = False
                        errmsg = SQLexc.Message
                        ' Fmt_Error returns the ErrorCode unchanged, so the Select branches on it;
                        ' errmsg gets the formatted text that the login check searches.
                        Select Case Fmt_Error(SQLexc.ErrorCode, errmsg)
                            Case -2146232060
                                ' Login failures are reported on every attempt, number 4060 as
                                ' database not found and anything else as a user ID or password
                                ' failure; when the handler does not ask for a rethrow, the loop
                                ' still goes on to the next attempt.
                                If 0 <= errmsg.IndexOf("Login failed", StringComparison.CurrentCultureIgnoreCase) Then
                                    If SQLexc.Number = 4060 Then
                                        Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235026, "Error Opening SQL database Connection (database not found).", SQLexc, "No remedy is available.", "Acc_DB:OpenConnection")

                                    Else
                                        Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235026, "Error Opening SQL database Connection (userid/password).", SQLexc, "No remedy is available.", "Acc_DB:OpenConnection")

                                    End If
                                ElseIf SQLexc.Number <> 1326 AndAlso SQLexc.Number <> 53 OrElse retries >= 2 Then
                                    Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235027, "Error Opening SQL database Connection (server).", SQLexc, "No remedy is available.", "Acc_DB:OpenConnection")

                                End If
                                If rethrow Then Throw
                            Case Else

                                '--- Return error on last failure
                                If retries = 2 Then
                                    If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235028, "Error opening SQL database connection.", SQLexc, "No remedy is available.", "Acc_DB:OpenConnection") Then Throw
                                End If

                        End Select
                    Catch ex As Exception
                        '--- Return error on last failure
                        If retries = 2 Then
                            If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235028, "Error opening SQL database connection (2).", ex, "No remedy is available.", "Acc_DB:OpenConnection") Then Throw
                        End If
                    End Try
                    SafeNativeMethods.Do_Events()

                Next
            Else
                Throw New PlatformNotSupportedException("Invalid database type")
            End If
        Catch SQLexc As SqlException

            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235030, "Error Opening SQL database Connection.", SQLexc, "No remedy is available.", "Acc_DB:OpenConnection")
            If rethrow Then Throw

        Catch ex As Exception

            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPermIgnore, 235031, "Error Opening database Connection.", ex, "No remedy is available.", "Acc_DB:OpenConnection")
            If rethrow Then Throw

        End Try

        Return Conn

    End Function
    Public Sub ResetConnection()
        ' Gives connSQL a new, unopened connection, so the next Transaction BEGIN opens a fresh
        ' one instead of reusing the current one.
        connSQL = New SqlClient.SqlConnection
    End Sub
#End Region

#Region "SQL Exist Functions Subroutine"
    '****************************************************************************************************
    '*  RowsExist - Returns TRUE if at least one data row exists for the SQL Statement specified        *
    '*      param         - (I-String) SQL Statement                                                    *
    '*      param         - (I-String) Table Name to isolate correct database from one where table     *
    '*                        does not exist                                                              *
    '*                        NOTE - If not needed - pass ""                                              *
    '****************************************************************************************************
    '=== 2015-01-01  ======  Conversion to .NET code =================================================
    Public Function RowsExist(ByRef dbtyp As Short, tbl As String, SQL_Stmt As String) As Boolean
        Dim rc As Boolean = False

        Try
            DB_Access.Error_Hndlr.Clear()
            If String.IsNullOrEmpty(SQL_Stmt) Then Return rc
            '--- Test for existance of at least one row of SQL statement
            Try
                Using conn As SqlConnection = OpenConnection(dbtyp)

                    ' Develop SELECT command for correct data source and table
                    Select Case dbtyp

                        Case DBTypes.MSAccess, DBTypes.SQLServer
                            ' The command is created with the bare condition, but CommandText is
                            ' replaced by the full count query before it executes.
                            Using SQLselcmd As New SqlCommand(SQL_Stmt, conn)
                                Try
                                    SQLselcmd.CommandType = CommandType.Text
                                    SQL_Stmt = "Select count(*) From " & tbl & " (Nolock) Where " & SQL_Stmt
                                    If NA_Globals.IsSQLAzure Then SQL_Stmt = SQL_Stmt.Replace("(Nolock)", "").
                                                                                      Replace("(NoLock)", "")

                                    SQLselcmd.CommandText = SQL_Stmt
                                    rc = CInt(SQLselcmd.ExecuteScalar) > 0

                                Catch SQLexc As SqlException

                                    rc = False
                                    Dim errmsg As String = SQLexc.Message & "[0:" & SQLexc.ErrorCode.ToString & "/" & _
                                                            SQLexc.Number.ToString & "]" & CRLF & _
                                                            "SQL Statement: " & SQL_Stmt
                                    If dbaTrace Then logit.LogMulti("RowsExist(0): SQL Execute Error=" & errmsg)

                                End Try
                                If SQLselcmd IsNot Nothing Then SQLselcmd.Dispose()
                            End Using
                        Case Else
                            Throw New PlatformNotSupportedException("Invalid database type")
                    End Select
                    CloseConnection(conn, False)

                End Using

            Catch ex As Exception
                '--- Return error indicator
                rc = False
            End Try

        Catch SQLexc As SqlException
            Dim errmsg As String = SQLexc.Message & "[1:" & SQLexc.ErrorCode.ToString & "/" & _
                                    SQLexc.Number.ToString & "]" & CRLF & _
                                    "SQL Statement: " & SQL_Stmt
            If dbaTrace Then logit.LogMulti("RowsExist(1): SQL Execute Error=" & errmsg)

            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_LogPerm, 235045, "Error accessing SQL database.", SQLexc, "No remedy is available.", "Acc_DB:RowsExist")
            If rethrow Then Throw
        End Try

        Return rc
    End Function
#End Region

#Region " Define Immunz "


    ''' <summary>
    ''' Explicit values run from 1001 to 1029 with None at 0; PCV13, PCV and PPSV continue the
    ''' sequence after Flu_H1N1.
    ''' </summary>
    Public Enum ImmTypes
        None = 0
        DTP = 1001
        OPV = 1002
        Hib = 1003
        TB = 1004
        HepB = 1005
        MMR = 1006
        Measles = 1007
        Mumps = 1008
        Rubella = 1009
        Varicella = 1010
        HepA = 1011
        Td = 1012
        IPV = 1013
        Polio = 1014
        PCV7 = 1015
        PPV23 = 1016
        Prevnar = 1017
        Pneumococcal = 1018
        Tdap = 1019
        HPV = 1020
        Meningococcal = 1021
        MCV4 = 1022
        MPSV4 = 1023
        HepB_2d = 1024
        MMRV = 1025
        Flu_H1N1 = 1026

        PCV13 = 1027
        PCV = 1028
        PPSV = 1029
    End Enum
#End Region

#Region " Define Classifications "

    ''' <summary>
    ''' Several names share each value, and the care-plan kinds reuse 0 to 5, so a number alone
    ''' cannot say which meaning is intended: for example nn_Outcome, outc, OutcomeType and
    ''' Emergency all equal 2.
    ''' </summary>
    Public Enum NN_Type
        nn_Complaint = 0
        nn_Diagnosis = 1
        nn_Outcome = 2
        nn_Intervention = 3
        nn_Activity = 4
        nn_Indicator = 5
        ' Names the program and the reports use
        diag = nn_Diagnosis
        DiagnosisType = nn_Diagnosis
        outc = nn_Outcome
        OutcomeType = nn_Outcome
        intv = nn_Intervention
        InterventionType = nn_Intervention
        actv = nn_Activity
        ActivityType = nn_Activity
        IndicatorType = nn_Indicator
        NOCScales = nn_Indicator
        ' Care-plan kinds, numbered 0 to 5
        Daily = 0
        Discharge = 1
        Emergency = 2
        HealthCare = 3
        Transport_To = 4
        Transport_From = 5
    End Enum

#End Region

End Class
