' Sets up the main database connection and derives the schema level. EstablishConnection tries the
' connection string up to five times; on a login failure it shows a login window, rewrites the
' string from what the user entered and tries again. On success it stores the string in
' NA_Globals, and its Finally then probes information_schema and the Lists version row to set
' _DB_VersionNo. EncryptPswd hides the password in trace output, and Immunz_Load fills the shared
' immunization collection once.
Option Compare Text
Imports System.Configuration
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows

Partial Public Class Acc_DB
#Region " Connection Settings Functions "
    ''' <summary>
    ''' Finds the Password value and replaces each occurrence of that text in the string with its
    ''' encrypted form, so trace logs do not show it in plain text; a blank or missing password
    ''' leaves the string unchanged. Because Replace matches anywhere, the same text inside another
    ''' parameter is replaced too.
    ''' </summary>
    Public Shared Function EncryptPswd(ByVal connStr As String) As String

        Dim Password As String = Get_ParmVal(connStr, "Password", ";")
        If Password.Trim.Length > 0 Then
            Dim CMS As New CryptoMemoryStream
            connStr = connStr.Replace(Password, CMS.Encrypt(Password))
        End If

        Return connStr

    End Function

    ''' <summary>
    ''' The login window, made here so that EstablishConnection itself names no window type and
    ''' runs where the WPF assemblies are absent (tests on Linux).
    ''' </summary>
    Private Shared Function NewLoginForm() As Object
        Return New Acc_Lvl
    End Function

    ''' <summary>
    ''' Puts the user ID and password into the login window's boxes. They are Friend fields of
    ''' the window, which late binding does not reach.
    ''' </summary>
    Private Shared Sub SetLoginText(ByVal DbLogin As Object, ByVal UserID As String, ByVal Pswd As String)
        ' CType throws InvalidCastException unless the object really is an Acc_Lvl, so this must
        ' receive the window from NewLoginForm.
        Dim frm As Acc_Lvl = CType(DbLogin, Acc_Lvl)
        frm.txt_UserID.Text = UserID
        frm.Pswd.Password = Pswd
    End Sub

    Public Sub EstablishConnection(ByRef cs_main As String)
        Call EstablishConnection(cs_main, "")
    End Sub
    '-----------------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------------
    Public Sub EstablishConnection(ByRef cs_main As String, dbServers As String)

        '--- Check connection
        Dim rc As Integer = 0
        Dim j As Integer = 0
        Dim errtext As String = ""
        Dim haderr As String = ""
        Dim Sol As String = ""
        Dim UserID As String = ""
        Dim Pswd As String = ""
        Dim DB_Type As String = "Database Login"
        Dim Parts() As String

        Dim db As Short = DBTypes.MSAccess
        Dim retrys As Short = 0
        Dim Canceled As Boolean = False
        Dim connectionEstablished As Boolean = False

        Dim SqlConn As SqlConnection = Nothing

        Try

            ' A leading "!" is dropped before the string is used.
            If cs_main.StartsWith("!", StringComparison.InvariantCultureIgnoreCase) Then cs_main = cs_main.Substring(1)

            ' Starts with a real connection object so the Finally's CloseConnection has something
            ' to close even when the first open throws.
            SqlConn = New SqlClient.SqlConnection

            db = NA_Globals.DBType
            If db <> DBTypes.MSAccess AndAlso
               db <> DBTypes.SQLServer Then
                Throw New PlatformNotSupportedException("Invalid database type")
            End If

            '--- For local and remote databases, five attempts are made to open the data
            '     connection. The connection string information is increasingly expanded for
            '     each attempt under the logic that to minimize the number of times the
            '     login form is shown to the user.
            For retrys = 0 To 4

                If dbaTrace Then logit.LogMulti("EstablishConnection_" & retrys.ToString & ":ConnectionString=" & _
                                                EncryptPswd(cs_main))

                Try

                    ' OpenConnection reports its own failures and throws only when the handler
                    ' asks; a return without an exception counts as success here.
                    SqlConn = OpenConnection(db, cs_main, OneTimeOnly:=True)

                    NA_Globals.ConnectionStringMain = cs_main
                    connectionEstablished = True
                    Exit Sub


                Catch SQLexc As SqlException
                    errtext = SQLexc.Message & "(Error Code=" & SQLexc.ErrorCode.ToString & _
                                ", Number=" & SQLexc.Number.ToString & ")"
                    If dbaTrace Then logit.LogMulti("EstablishConnection_" & retrys.ToString & ":SQLException=" & errtext)
                    rc = Fmt_Error(SQLexc.Number, errtext)

                    ' 4060 shows a message at once and leaves the loop with rc -5 without
                    ' prompting, since new credentials would not help.
                    If SQLexc.Number = 4060 Then
                        errtext = "An error occurred while trying to log into the SQL database." & CRLF & errtext
                        errtext = "The database could not be found."
                        Sol = "This error may be correctable by assuring the server is available and SQL is running."
                        ' Don't prompt for UserId/Pasword since it is probably server issue
                        rc = -5

                        Call ShowMsg(errtext & CRLF & CRLF & Sol, "Database not found")

                        Exit For

                    ElseIf SQLexc.ErrorCode = -2146232060 AndAlso
                           (rc = -2147217843 OrElse
                            rc = 18456) Then

                        '--- This is a login failure - showing the login form allows next loop iteration
                        '         to run.
                        '---
                        Dim DbLogin As Object = NewLoginForm()

                        ' Failure to obtain a connection because no login information was 
                        '   available otherwise - prompt for login information
                        If retrys = 4 Then
                            '--- Forced exit on last retry
                            Exit For

                        ElseIf retrys = 0 Then
                            '--- Get UID and PWD from Connection String
                            '     (Set defaults and check for - if defined)
                            '---
                            If cs_main.Contains("Integrated Security=True") Then

                                rc = -4 ' Windows Authentication not allowed by application
                                Exit For

                            End If
                            ' DbLogin is declared As Object, so these property sets are bound at
                            ' run time on the login window.
                            DbLogin.ServerList = dbServers
                            Select Case NA_Globals.DBType

                                Case DBTypes.MSAccess, DBTypes.SQLServer

                                    UserID = Get_ParmVal(cs_main, "User ID", ";")
                                    Pswd = Get_ParmVal(cs_main, "Password", ";")
                                    Dim DS As String = Get_ParmVal(cs_main, "Data Source", ";")
                                    DbLogin.DataSource = DS
                                    If DS.Length > 0 Then
                                        Dim IC As String = Get_ParmVal(cs_main, "Initial Catalog", ";")
                                        DbLogin.InitialCatalog = IC
                                        ' Example: Data Source "srv1" and Initial Catalog "db1"
                                        ' give the title "Database Login [srv1:db1]".
                                        If IC.Length > 0 Then DS &= ":" & IC
                                        DB_Type &= " [" & DS & "]"
                                        DbLogin.Title = DB_Type
                                    End If

                                Case -123

                                    ' Get UserID from cs_main
                                    j = cs_main.IndexOf("UID=", StringComparison.CurrentCultureIgnoreCase)
                                    If j >= 0 Then
                                        UserID = cs_main.Substring(j + 4)
                                        j = UserID.IndexOf(";", StringComparison.CurrentCultureIgnoreCase)
                                        If j >= 0 Then UserID = MaxLength(UserID, j)

                                        ' Get Password from connection string
                                        j = cs_main.IndexOf("PWD=", StringComparison.CurrentCultureIgnoreCase)
                                        If j >= 0 Then
                                            Pswd = cs_main.Substring(j + 4)
                                            j = Pswd.IndexOf(";", StringComparison.CurrentCultureIgnoreCase)
                                            If j >= 0 Then Pswd = MaxLength(Pswd, j)
                                        Else
                                            Pswd = ""
                                        End If
                                    Else
                                        UserID = ""
                                        Pswd = ""
                                    End If

                            End Select
                        End If

                        ' Setup account information form before exiting function
                        '---
                        DbLogin.Title = DB_Type
                        SetLoginText(DbLogin, UserID, Pswd)
                        DbLogin.Remote_Cmd = retrys
                        DbLogin.ShowDialog()
                        ' PassData is read as the window's result: empty means the user cancelled.
                        ' Otherwise it is split on tabs into user ID, password and two more
                        ' fields, and fewer than four fields end in the generic rc -3 error.
                        If PassData.Length = 0 Then

                            ' User canceled password from
                            Canceled = True
                            Exit For

                        End If

                        Parts = PassData.Split(ControlChars.Tab)
                        UserID = Parts(0)
                        Pswd = Parts(1)

                        Select Case NA_Globals.DBType
                            Case DBTypes.MSAccess, DBTypes.SQLServer
                                ' Update local configuration objects with login information
                                Call Update_ConnectionString(cs_main, Parts(2), Parts(3), UserID, Pswd)

                            Case -123

                                ' Update local and remote configurations with login information
                                '---
                                If cs_main.IndexOf("UID", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                                    cs_main &= ";UID=" & UserID
                                Else
                                    cs_main = Rep_Attrib(cs_main, "UID", UserID, ";")
                                End If
                                If cs_main.IndexOf("PWD", StringComparison.CurrentCultureIgnoreCase) < 0 Then
                                    cs_main &= ";PWD=" & Pswd
                                Else
                                    cs_main = Rep_Attrib(cs_main, "PWD", Pswd, ";")
                                End If

                        End Select
                        '--- Show user messages pertaining to the error encountered
                        '---
                    ElseIf rc <> 0 Then
                        '--- In general all other error cases will result in a message "for the record",
                        '       then the function result is set to "Unable to open database", and the
                        '       function exited
                        '---
                        errtext = "An error occurred while trying to log in." & CRLF & errtext
                        Sol = "Try to get into the application again." & CRLF
                        Sol &= "If this error occurs repeatedly, "
                        Sol &= "call the vendor for further assistance."

                        '--- Exit immediately without prompting
                        Throw New InvalidConstraintException(errtext)
                    End If


                Catch ex As Exception

                    ' Non-SQL failures, including ones raised by the login window, stop the
                    ' retries with the generic message.
                    If dbaTrace Then logit.LogMulti("EstablishConnection_" & retrys.ToString & ":Exception=" & ex.Message)
                    rc = -3
                    errtext = "An error occurred while trying to log into the database."
                    Sol = "Try to get into the application again." & CRLF
                    Sol &= "If this error occurs repeatedly, "
                    Sol &= "call the vendor for further assistance."
                    Throw New InvalidConstraintException(errtext)

                End Try

            Next retrys

            ' Reached only when the loop ends without a connection. Cancel is checked first;
            ' otherwise rc -4 or -5 chooses the text, and anything else counts as running out of
            ' retries with rc -1. Every case ends in the outer Catch through one exception.
            If Canceled Then
                rc = -2
                errtext = "Database login form cancelled by user."
                Sol = "Please call your system administrator for your User ID and Password."
                haderr = "User cancelled login to the Nurse's Aide database."

            ElseIf rc = -4 Then
                errtext = "Access to database denied."
                Sol = "Please call your system administrator for access to the database."
                haderr = "Windows Authentication has prevented access to the Nurse's Aide data."
            ElseIf rc = -5 Then
                haderr = "The Nurse's Aide database cannot be accessed."
            Else
                '--- Trapped login failure, but hit max number of retries
                rc = -1
                errtext = "Access to database denied."
                Sol = "Please call your system administrator for your User ID and Password."
                haderr = "Database security has prevented access to the Nurse's Aide data."
            End If

            Throw New InvalidConstraintException(haderr)


        Catch ex As Exception

            If dbaTrace Then logit.LogMulti("EstablishConnection_" & retrys.ToString & ":Exception1=" & ex.Message)
            ' Combines the detail text and the summary when both are set, and falls back to
            ' general texts so the handler never gets an empty message or remedy.
            If haderr.Length > 0 AndAlso errtext.Length > 0 Then
                errtext &= CRLF & haderr
            ElseIf haderr.Length > 0 Then
                errtext = haderr
            ElseIf errtext.Length <= 0 Then
                errtext = "An error occurred while trying to log into your database."
            End If
            If Sol.Length = 0 Then
                Sol = "Call the the support line for help setting up you database."
            End If
            Me.rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.act_PermErrMsg, 235020, errtext, ex, Sol, "Acc_DB:EstablishConnection")
            If rethrow Then Throw

        Finally
            ' Only the test connection is closed here; later queries open their own connections
            ' from NA_Globals.ConnectionStringMain.
            CloseConnection(SqlConn, False)
            '--- Set the DB_VersionNo property
            Try
                ' Each step checks for one column or value with ScalarResult, which returns "" on
                ' any error, and the deepest check that passes sets the level. Example: MoreData2
                ' present but SHARS_Reimb absent gives 43000. Without MoreData2 the value is left
                ' unchanged (41217 from the constructor unless already set).
                If connectionEstablished Then
                    Dim sqlstr As String = "Select column_name From information_schema.columns"
                    sqlstr &= " Where table_name = 'Visit_Special' And column_name = 'MoreData2'"
                    sqlstr = ScalarResult(NA_Globals.DBType, sqlstr)
                    If sqlstr.Trim.Length > 0 Then
                        sqlstr = "Select column_name From information_schema.columns"
                        sqlstr &= " Where table_name = 'MedGeneral' And column_name = 'SHARS_Reimb'"
                        sqlstr = ScalarResult(NA_Globals.DBType, sqlstr)
                        If sqlstr.Trim.Length > 0 Then
                            sqlstr = "Select column_name From information_schema.columns"
                            sqlstr &= " Where table_name = 'AlertGeneral' And column_name = 'Student_Key'"
                            sqlstr = ScalarResult(NA_Globals.DBType, sqlstr)
                            If sqlstr.Trim.Length > 0 Then
                                sqlstr = "Select Top 1 Key_Value From Lists Where Section_Name = 'Version4'"
                                sqlstr &= " And Key_Name = 'Number' Order by Key_Value desc"
                                sqlstr = ScalarResult(NA_Globals.DBType, sqlstr)
                                ' Under Option Compare Text this is a text comparison, and Order
                                ' by on Key_Value sorts as text too, so "5.9.00" >= "5.10.00" is
                                ' True because '9' sorts after '1'.
                                If sqlstr.Trim.Length > 0 AndAlso sqlstr >= "5.10.00" Then 'Switched to 5.10.00
                                    sqlstr = "Select column_name From information_schema.columns"
                                    sqlstr &= " Where table_name = 'MedGeneral' And column_name = 'Doc_Seq_No'"
                                    sqlstr = ScalarResult(NA_Globals.DBType, sqlstr)
                                    If sqlstr.Trim.Length > 0 Then
                                        _DB_VersionNo = 51200
                                    Else
                                        _DB_VersionNo = 51000   '5.10
                                    End If
                                ElseIf sqlstr.Trim.Length > 0 AndAlso sqlstr >= "4.50.00" Then  'Switched 4.50.00
                                    _DB_VersionNo = 45000   '4.50
                                Else
                                    _DB_VersionNo = 44000   '4.4x
                                End If
                            Else
                                _DB_VersionNo = 44000   '4.4x
                            End If
                        Else
                            _DB_VersionNo = 43000   '4.3
                        End If
                    End If

                End If

            Catch

            End Try

        End Try

    End Sub

#End Region
#Region "Load Immunz Function - only needed by NAObjectStd (existing logic requires it)"
    ''' <summary>
    ''' Returns the loaded count when the shared collection already has items; otherwise it calls
    ''' Load_col and returns that result. Immunz_All is created by the Acc_DB constructor, so an
    ''' instance must exist first.
    ''' </summary>
    Public Shared Function Immunz_Load() As Integer
        If Immunz_All.Count > 0 Then
            Return Immunz_All.Count
        Else
            Return Immunz_All.Load_col("")
        End If
    End Function
#End Region
End Class
