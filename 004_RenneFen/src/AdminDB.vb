Option Compare Text

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Database upkeep and student export/archive that the Admin and EndOfYear windows share: moving
''' students to and from a text file, back-up restore, copying and attaching the database files.
''' Everything runs on NA_Globals.ConnectionStringMain unless a connection string is handed in.
''' </summary>
Public Module AdminDB

    ''' <summary>The tables that hold a student's records (column Student_Key), Students first.</summary>
    Public ReadOnly StudentTables As String() = {"Students", "Immunizations", "ImmunNotice", "Screenings", "AlertGeneral",
        "AlertNotes", "MedGeneral", "MedDoses", "MedTrack", "SlidingScales", "Procedures", "IHPs", "IHP_NicNocV4",
        "ExtDocuments", "To_Do", "Visit_Log", "Visit_Meds", "Visit_Procs", "Visit_Special", "Visit_ImpAssess", "Visit_Review"}

    ''' <summary>School number of the "Archived" school that archived students move to.</summary>
    Public Const ArchivedSchool As Short = 999

#Region " Open windows "
    ''' <summary>
    ''' True when a window that shows student data (a student record or a visit) is open, so that
    ''' students or databases must not change underneath it.
    ''' </summary>
    Public Function Check4OpenForms() As Boolean
        For Each w As Window In Application.Current.Windows
            If TypeOf w Is StudentInfo OrElse TypeOf w Is VisitDtl OrElse TypeOf w Is ImpairAssess Then Return True
        Next
        Return False
    End Function
#End Region

#Region " Students to and from a file "
    ''' <summary>
    ''' The keys of the students in grade grd (-9: every grade) as the end of a WHERE on Student_Key,
    ''' " IN(3,7,12)"; "" when there are none. With sessionSchools the students come from the
    ''' schools chosen for this session, else from every school but the Archived one.
    ''' </summary>
    Public Function Student_List_in_Grade(ByVal grd As Short, Optional ByVal sessionSchools As Boolean = True) As String
        Dim sql As String = "SELECT Student_Key FROM Students WHERE School_No <> @archived"
        If grd <> -9 Then sql &= " AND Yr_Started_K = @yrK"
        Dim schls As New List(Of Integer)
        If sessionSchools AndAlso allSchls IsNot Nothing Then
            For Each s As String In allSchls.ListofAllSchools.Split(","c)
                Dim n As Integer = SharedFns.ParseInt(s.Trim, -1)
                If n > -1 Then schls.Add(n)
            Next
        End If
        If schls.Count > 0 Then
            sql &= " AND School_No IN(" & String.Join(",", schls.Select(Function(n, i) "@s" & i.ToString)) & ")"
        End If
        Dim keys As New List(Of String)
        Using conn As New SqlConnection(NA_Globals.ConnectionStringMain)
            conn.Open()
            Using cmd As New SqlCommand(sql & " ORDER BY Student_Key", conn)
                cmd.Parameters.AddWithValue("@archived", ArchivedSchool)
                If grd <> -9 Then cmd.Parameters.AddWithValue("@yrK", SharedFns.Get_Yr_Started_K(grd))
                For i As Integer = 0 To schls.Count - 1
                    cmd.Parameters.AddWithValue("@s" & i.ToString, schls(i))
                Next
                Using rdr As SqlDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        keys.Add(rdr.GetValue(0).ToString)
                    End While
                End Using
            End Using
        End Using
        If keys.Count = 0 Then Return ""
        Return " IN(" & String.Join(",", keys) & ")"
    End Function

    ''' <summary>The student keys named in a key clause such as " IN(3,7)" or " = 5".</summary>
    Public Function KeysOfClause(ByVal keyClause As String) As List(Of Integer)
        Dim keys As New List(Of Integer)
        For Each m As Match In Regex.Matches(keyClause, "-?\d+")
            keys.Add(Integer.Parse(m.Value))
        Next
        Return keys
    End Function

    ''' <summary>
    ''' Writes every record of the students named by keyClause (" IN(3,7)", " = 5") into the text
    ''' file: per table a line "[table]", a line of column names, then one line per row, tab
    ''' separated. archive "No" only writes the file; "Yes" then removes the students' immunization,
    ''' screening, visit and other records and moves them to the Archived school; "Complete" removes
    ''' the students altogether; an archive with no file name ("") writes no file. True when the file
    ''' is written (and the removal done).
    ''' </summary>
    Public Function Export_Students(ByVal keyClause As String, ByVal fileName As String, ByVal archive As String) As Boolean
        Dim keys As List(Of Integer) = KeysOfClause(keyClause)
        Dim toFile As Boolean = fileName.Trim.Length > 0
        If keys.Count = 0 OrElse Not toFile AndAlso archive = "No" Then Return False
        Try
            Dim fldr As String = If(toFile, Path.GetDirectoryName(fileName), "")
            If fldr.Length > 0 AndAlso Not Directory.Exists(fldr) Then Directory.CreateDirectory(fldr)
            Using conn As New SqlConnection(NA_Globals.ConnectionStringMain)
                conn.Open()
                Using wrt As New StreamWriter(If(toFile, File.Create(fileName), Stream.Null), Encoding.UTF8)
                    For Each tbl As String In StudentTables
                        Using cmd As SqlCommand = KeysCommand("SELECT * FROM " & tbl, keys, conn, Nothing)
                            Using rdr As SqlDataReader = cmd.ExecuteReader()
                                wrt.WriteLine("[" & tbl & "]")
                                Dim cols(rdr.FieldCount - 1) As String
                                For c As Integer = 0 To rdr.FieldCount - 1
                                    cols(c) = rdr.GetName(c)
                                Next
                                wrt.WriteLine(String.Join(vbTab, cols))
                                While rdr.Read()
                                    Dim vals(rdr.FieldCount - 1) As String
                                    For c As Integer = 0 To rdr.FieldCount - 1
                                        vals(c) = ExportValue(rdr.GetValue(c))
                                    Next
                                    wrt.WriteLine(String.Join(vbTab, vals))
                                End While
                            End Using
                        End Using
                    Next
                End Using
                If archive = "Yes" OrElse archive = "Complete" Then
                    Using trn As SqlTransaction = conn.BeginTransaction()
                        For Each tbl As String In StudentTables
                            If tbl = "Students" Then Continue For
                            KeysCommand("DELETE FROM " & tbl, keys, conn, trn).ExecuteNonQuery()
                        Next
                        If archive = "Complete" Then
                            KeysCommand("DELETE FROM Students", keys, conn, trn).ExecuteNonQuery()
                        Else
                            Dim cmd As SqlCommand = KeysCommand("UPDATE Students SET Last_School_No = School_No, School_No = @archived", keys, conn, trn)
                            cmd.Parameters.AddWithValue("@archived", ArchivedSchool)
                            cmd.ExecuteNonQuery()
                        End If
                        trn.Commit()
                    End Using
                End If
            End Using
            If uiTrace Then Logit.LogMulti("AdminDB.Export_Students: " & keys.Count.ToString & " students to '" & fileName & "', archive " & archive)
            Return True
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235601, "Error writing students to '" & fileName & "'.",
                                          ex, "Check that the folder exists and may be written to.", "AdminDB.Export_Students")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads a file written by Export_Students back into the database: each student's records
    ''' in the file replace the ones the database holds. Returns the number of students read.
    ''' </summary>
    Public Function Import_Students(ByVal fileName As String) As Integer
        If Not File.Exists(fileName) Then
            SharedFns.ShowMsg("The file '" & fileName & "' cannot be found.", "Import Students")
            Return 0
        End If
        Dim nStuds As Integer = 0
        Try
            Dim lines() As String = File.ReadAllLines(fileName, Encoding.UTF8)
            Using conn As New SqlConnection(NA_Globals.ConnectionStringMain)
                conn.Open()
                Using trn As SqlTransaction = conn.BeginTransaction()
                    Dim i As Integer = 0
                    While i < lines.Length
                        If Not (lines(i).StartsWith("[") AndAlso lines(i).EndsWith("]")) OrElse i + 1 >= lines.Length Then i += 1 : Continue While
                        Dim tbl As String = lines(i).Substring(1, lines(i).Length - 2)
                        If Not StudentTables.Contains(tbl) Then Throw New InvalidDataException("Unknown table '" & tbl & "' in the file.")
                        Dim cols() As String = lines(i + 1).Split(CChar(vbTab))
                        Dim keyCol As Integer = Array.IndexOf(cols, "Student_Key")
                        Dim rows As New List(Of String())
                        i += 2
                        While i < lines.Length AndAlso Not lines(i).StartsWith("[")
                            If lines(i).Length > 0 Then rows.Add(lines(i).Split(CChar(vbTab)))
                            i += 1
                        End While
                        Dim keys As List(Of Integer) = rows.Select(Function(r) Integer.Parse(r(keyCol))).Distinct.ToList
                        If tbl = "Students" Then nStuds = keys.Count
                        If keys.Count > 0 Then KeysCommand("DELETE FROM " & tbl, keys, conn, trn).ExecuteNonQuery()
                        ' A column the table computes (Visit_Meds.Dose_No) takes no value.
                        Dim put As New List(Of Integer)(Enumerable.Range(0, cols.Length))
                        Using cmd As New SqlCommand("SELECT name FROM sys.computed_columns WHERE object_id = OBJECT_ID(@t)", conn, trn)
                            cmd.Parameters.AddWithValue("@t", tbl)
                            Using rdr As SqlDataReader = cmd.ExecuteReader()
                                While rdr.Read()
                                    put.Remove(Array.IndexOf(cols, rdr.GetString(0)))
                                End While
                            End Using
                        End Using
                        Dim ins As String = "INSERT INTO " & tbl & " (" & String.Join(", ", put.Select(Function(n) cols(n))) & ") VALUES (" &
                                            String.Join(", ", put.Select(Function(n) "@p" & n.ToString)) & ")"
                        For Each r As String() In rows
                            Using cmd As New SqlCommand(ins, conn, trn)
                                For Each n As Integer In put
                                    cmd.Parameters.AddWithValue("@p" & n.ToString, ImportValue(If(n < r.Length, r(n), "\N")))
                                Next
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End While
                    trn.Commit()
                End Using
            End Using
            If uiTrace Then Logit.LogMulti("AdminDB.Import_Students: " & nStuds.ToString & " students from '" & fileName & "'")
            Return nStuds
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235602, "Error reading students from '" & fileName & "'.",
                                          ex, "Check that the file was written by a student export.", "AdminDB.Import_Students")
            Return 0
        End Try
    End Function

    ''' <summary>A command "&lt;sql&gt; WHERE Student_Key IN(@k0, @k1, ...)" for the keys.</summary>
    Private Function KeysCommand(ByVal sql As String, ByVal keys As List(Of Integer), ByVal conn As SqlConnection, ByVal trn As SqlTransaction) As SqlCommand
        Dim cmd As New SqlCommand(sql & " WHERE Student_Key IN(" & String.Join(", ", keys.Select(Function(k, i) "@k" & i.ToString)) & ")", conn, trn)
        For i As Integer = 0 To keys.Count - 1
            cmd.Parameters.AddWithValue("@k" & i.ToString, keys(i))
        Next
        Return cmd
    End Function

    ''' <summary>The form ExportValue writes dates in, and ImportValue reads back as dates.</summary>
    Private Const ExportDateFormat As String = "yyyy-MM-ddTHH:mm:ss.fff"

    ''' <summary>One value as written to the export file: \N for null; tab, line breaks and \ escaped.</summary>
    Public Function ExportValue(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return "\N"
        If TypeOf v Is Date Then Return CDate(v).ToString(ExportDateFormat, Globalization.CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Byte() Then Return "\B" & Convert.ToBase64String(CType(v, Byte()))
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture).Replace("\", "\\").Replace(vbTab, "\t").Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    ''' <summary>The value ExportValue wrote, back as a parameter value.</summary>
    Public Function ImportValue(ByVal s As String) As Object
        If s = "\N" Then Return DBNull.Value
        If s.StartsWith("\B") Then Return Convert.FromBase64String(s.Substring(2))
        Dim d As Date
        If Date.TryParseExact(s, ExportDateFormat, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        While i < s.Length
            If s(i) = "\"c AndAlso i + 1 < s.Length Then
                Select Case s(i + 1)
                    Case "t"c : sb.Append(vbTab)
                    Case "r"c : sb.Append(vbCr)
                    Case "n"c : sb.Append(vbLf)
                    Case Else : sb.Append(s(i + 1))
                End Select
                i += 2
            Else
                sb.Append(s(i))
                i += 1
            End If
        End While
        Return sb.ToString
    End Function
#End Region

#Region " Database files "
    ''' <summary>connStr with its Initial Catalog set to master (for statements on a whole database).</summary>
    Private Function MasterOf(ByVal connStr As String) As String
        Dim bldr As New SqlConnectionStringBuilder(connStr)
        bldr.InitialCatalog = "master"
        Return bldr.ConnectionString
    End Function

    Friend Sub RunOnMaster(ByVal connStr As String, ByVal sql As String, ByVal ParamArray nameValues() As Object)
        Using conn As New SqlConnection(MasterOf(connStr))
            conn.Open()
            Using cmd As New SqlCommand(sql, conn)
                cmd.CommandTimeout = 0
                For i As Integer = 0 To nameValues.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Restores the program's database (Initial Catalog of the main connection) from the back-up
    ''' file, replacing it. True on success.
    ''' </summary>
    Public Function SQLRestore(ByVal fileName As String) As Boolean
        Dim dbName As String = Get_ParmVal(NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
        Try
            RunOnMaster(NA_Globals.ConnectionStringMain,
                "DECLARE @sql nvarchar(max) = N'ALTER DATABASE ' + QUOTENAME(@db) + N' SET SINGLE_USER WITH ROLLBACK IMMEDIATE'; EXEC(@sql); " &
                "RESTORE DATABASE @db FROM DISK = @file WITH REPLACE; " &
                "SET @sql = N'ALTER DATABASE ' + QUOTENAME(@db) + N' SET MULTI_USER'; EXEC(@sql);",
                "@db", dbName, "@file", fileName)
            If uiTrace Then Logit.LogMulti("AdminDB.SQLRestore: " & dbName & " restored from " & fileName)
            Return True
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235603, "Error restoring database " & dbName & ".",
                                          ex, "Check that the file is a back-up of this database.", "AdminDB.SQLRestore")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the files of database dbName (connection connStr) to fileName with extension fileExt
    ''' (".mdf" when empty; the log file beside it as fileName_log.ldf): the database is detached,
    ''' its files copied, and attached again from where it was. Returns 0 on success, -1 when
    ''' there is no database to copy, else the error number.
    ''' </summary>
    Public Function SQLCopy(ByRef connStr As String, ByVal dbName As String, ByVal fileName As String, ByVal fileExt As String,
                            ByVal overwrite As Boolean, ByVal verbose As Boolean) As Integer
        If connStr.Length = 0 OrElse dbName.Length = 0 Then
            If verbose Then SharedFns.ShowMsg("There is no local database to copy.", "Database Copy")
            Return -1
        End If
        Dim files As New List(Of String)
        Dim detached As Boolean = False
        Try
            Using conn As New SqlConnection(MasterOf(connStr))
                conn.Open()
                Using cmd As New SqlCommand("SELECT physical_name FROM sys.master_files WHERE database_id = DB_ID(@db) ORDER BY type", conn)
                    cmd.Parameters.AddWithValue("@db", dbName)
                    Using rdr As SqlDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            files.Add(rdr.GetString(0))
                        End While
                    End Using
                End Using
            End Using
            If files.Count = 0 Then Return -1
            SqlConnection.ClearAllPools()
            RunOnMaster(connStr, "DECLARE @sql nvarchar(max) = N'ALTER DATABASE ' + QUOTENAME(@db) + N' SET SINGLE_USER WITH ROLLBACK IMMEDIATE'; EXEC(@sql); " &
                        "EXEC sp_detach_db @dbname = @db;", "@db", dbName)
            detached = True
            Dim ext As String = If(fileExt.Trim.Length = 0, ".mdf", If(fileExt.StartsWith("."), fileExt, "." & fileExt))
            For i As Integer = 0 To files.Count - 1
                File.Copy(files(i), If(i = 0, fileName & ext, fileName & "_log.ldf"), overwrite)
            Next
            Return 0
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235604, "Error copying database " & dbName & ".",
                                          ex, "Check that the target folder exists and that SQL Server may use it.", "AdminDB.SQLCopy")
            Return 235604
        Finally
            If detached Then AttachFiles(connStr, dbName, files)
        End Try
    End Function

    Private Sub AttachFiles(ByVal connStr As String, ByVal dbName As String, ByVal files As List(Of String))
        Dim ons As New List(Of String)
        Dim args As New List(Of Object) From {"@db", dbName}
        For i As Integer = 0 To files.Count - 1
            ons.Add("N'(FILENAME = N''' + REPLACE(@f" & i.ToString & ", N'''', N'''''') + N''')'")
            args.Add("@f" & i.ToString) : args.Add(files(i))
        Next
        RunOnMaster(connStr, "DECLARE @sql nvarchar(max) = N'CREATE DATABASE ' + QUOTENAME(@db) + N' ON ' + " &
                    String.Join(" + N', ' + ", ons) & " + N' FOR ATTACH'; EXEC(@sql);", args.ToArray)
    End Sub

    ''' <summary>
    ''' Attaches the database file mdfFile (its log beside it is found by the server) on server
    ''' srvr, named after the file. Returns 0 on success, -1 when the file is missing, else the
    ''' error number.
    ''' </summary>
    Public Function SQLAttachDatabase(ByVal srvr As String, ByVal mdfFile As String, ByVal uid As String, ByVal pwd As String,
                                      ByVal verbose As Boolean) As Integer
        If Not File.Exists(mdfFile) Then
            If verbose Then SharedFns.ShowMsg("The file '" & mdfFile & "' cannot be found.", "Database Attach")
            Return -1
        End If
        Dim bldr As New SqlConnectionStringBuilder
        bldr.DataSource = srvr
        If uid.Length > 0 Then
            bldr.UserID = uid
            bldr.Password = pwd
        Else
            bldr.IntegratedSecurity = True
        End If
        Dim dbName As String = Path.GetFileNameWithoutExtension(mdfFile)
        Try
            AttachFiles(bldr.ConnectionString, dbName, New List(Of String) From {mdfFile})
            If uiTrace Then Logit.LogMulti("AdminDB.SQLAttachDatabase: " & mdfFile & " attached as " & dbName)
            Return 0
        Catch ex As Exception
            If verbose Then
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235605, "Error attaching database file " & mdfFile & ".",
                                              ex, "Check that no database of that name is attached already.", "AdminDB.SQLAttachDatabase")
            End If
            Return 235605
        End Try
    End Function
#End Region

End Module
