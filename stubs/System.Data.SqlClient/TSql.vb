' Stand-in for SQL Server: turns the T-SQL that the program sends into SQLite where the two differ,
' and adds the T-SQL functions the program's SQL calls (Left, Right, PatIndex, DateAdd, DatePart,
' GetDate, Convert with a style, Object_ID, ObjectProperty, QuoteName) to each SQLite connection.
' Database upkeep (BACKUP, RESTORE, sp_detach_db, CREATE DATABASE ... FOR ATTACH) works on the
' database files (RunUpkeep).
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Friend Module TSql

    Private Enum TokKind
        Space
        Word
        Str
        Num
        Punct
    End Enum

    Private Structure Tok
        Public Kind As TokKind
        Public Text As String
        Public Sub New(k As TokKind, t As String)
            Kind = k
            Text = t
        End Sub
    End Structure

    Private ReadOnly TextFunctions As String() = {"left", "right", "substring", "replace", "ltrim", "rtrim", "upper", "lower", "tsql_convert", "quotename"}
    Private ReadOnly CharTypes As String() = {"char", "varchar", "nchar", "nvarchar", "text", "ntext"}

    ''' <summary>
    ''' Turns one batch of T-SQL into SQLite. folder is where the database files lie (for sp_databases).
    ''' </summary>
    Friend Function ToSqlite(sql As String, folder As String) As String
        Dim toks As List(Of Tok) = Tokenize(sql)
        Dim words As List(Of Tok) = toks.FindAll(Function(t) t.Kind <> TokKind.Space)
        If words.Count > 0 AndAlso words(words.Count - 1).Text = "sp_databases" OrElse
           words.Count = 1 AndAlso words(0).Text.Equals("sp_databases", StringComparison.OrdinalIgnoreCase) Then
            Return ListDatabases(folder)
        End If
        Dim tr As New Translator With {.Toks = toks, .Folder = folder}
        Return tr.Emit(0, toks.Count)
    End Function

    Private Function Tokenize(sql As String) As List(Of Tok)
        Dim toks As New List(Of Tok)
        Dim i As Integer = 0
        Do While i < sql.Length
            Dim c As Char = sql(i)
            Dim j As Integer = i + 1
            If Char.IsWhiteSpace(c) Then
                Do While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : Loop
                toks.Add(New Tok(TokKind.Space, sql.Substring(i, j - i)))
            ElseIf c = "-"c AndAlso j < sql.Length AndAlso sql(j) = "-"c Then
                Do While j < sql.Length AndAlso sql(j) <> vbLf : j += 1 : Loop
                toks.Add(New Tok(TokKind.Space, " "))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso j < sql.Length AndAlso sql(j) = "'"c) Then
                ' A string literal; N'...' loses its N.
                If c <> "'"c Then i += 1 : j += 1
                Do While j < sql.Length
                    If sql(j) = "'"c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then j += 2 Else j += 1 : Exit Do
                    Else
                        j += 1
                    End If
                Loop
                toks.Add(New Tok(TokKind.Str, sql.Substring(i, j - i)))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close As Char = If(c = "["c, "]"c, """"c)
                Do While j < sql.Length AndAlso sql(j) <> close : j += 1 : Loop
                j = Math.Min(j + 1, sql.Length)
                toks.Add(New Tok(TokKind.Word, sql.Substring(i, j - i)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                Do While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_@#$".Contains(sql(j))) : j += 1 : Loop
                toks.Add(New Tok(TokKind.Word, sql.Substring(i, j - i)))
            ElseIf Char.IsDigit(c) Then
                Do While j < sql.Length AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c) : j += 1 : Loop
                toks.Add(New Tok(TokKind.Num, sql.Substring(i, j - i)))
                ' SQL Server ends a number where a word starts ("= 0Order By"); SQLite needs a space.
                If j < sql.Length AndAlso Char.IsLetter(sql(j)) Then toks.Add(New Tok(TokKind.Space, " "))
            Else
                toks.Add(New Tok(TokKind.Punct, c.ToString))
            End If
            i = j
        Loop
        Return toks
    End Function

    ''' <summary>sp_databases: one row per database file in the folder.</summary>
    Private Function ListDatabases(folder As String) As String
        ' Only the database files appear here, whereas SQL Server's sp_databases also lists
        ' master, model, msdb and tempdb.
        Dim sb As New StringBuilder("SELECT '' AS DATABASE_NAME, 0 AS DATABASE_SIZE, NULL AS REMARKS WHERE 0")
        For Each fn As String In Directory.GetFiles(folder, "*.db")
            If Detached.Contains(Path.GetFullPath(fn)) Then Continue For
            sb.Append(" UNION ALL SELECT '" & Path.GetFileNameWithoutExtension(fn).Replace("'", "''") & "', " &
                      (New FileInfo(fn).Length \ 1024).ToString & ", NULL")
        Next
        Return sb.ToString
    End Function

    Private Class Translator
        Public Toks As List(Of Tok)
        Public Folder As String
        Private inCreateTable As Boolean = False
        Private lastTextual As Boolean = False

        Private Function Nxt(i As Integer, b As Integer) As Integer
            i += 1
            Do While i < b AndAlso Toks(i).Kind = TokKind.Space : i += 1 : Loop
            Return i
        End Function

        Private Function Closing(i As Integer) As Integer
            Dim depth As Integer = 0
            For k As Integer = i To Toks.Count - 1
                If Toks(k).Text = "(" Then depth += 1
                If Toks(k).Text = ")" Then depth -= 1 : If depth = 0 Then Return k
            Next
            Return Toks.Count
        End Function

        Private Function IsWord(i As Integer, ParamArray names As String()) As Boolean
            If i >= Toks.Count OrElse Toks(i).Kind <> TokKind.Word Then Return False
            For Each n As String In names
                If Toks(i).Text.Equals(n, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Private Function IsText(i As Integer, t As String) As Boolean
            Return i < Toks.Count AndAlso Toks(i).Text = t
        End Function

        ''' <summary>(NOLOCK) hints and the (max) of varchar(max): SQLite has neither.</summary>
        Private Function IsHint(i As Integer) As Boolean
            Dim c As Integer = Closing(i)
            Dim w As Integer = Nxt(i, c)
            Return IsWord(w, "nolock", "max") AndAlso Nxt(w, c + 1) = c
        End Function

        ''' <summary>Splits the tokens a..b-1 at the commas of this level.</summary>
        Private Function Args(a As Integer, b As Integer) As List(Of Integer())
            Dim res As New List(Of Integer())
            Dim start As Integer = a
            Dim k As Integer = a
            Do While k < b
                If Toks(k).Text = "(" Then
                    k = Closing(k)
                ElseIf Toks(k).Text = "," Then
                    res.Add({start, k}) : start = k + 1
                End If
                k += 1
            Loop
            res.Add({start, b})
            Return res
        End Function

        Private Function Raw(a As Integer, b As Integer) As String
            Dim sb As New StringBuilder
            For k As Integer = a To b - 1 : sb.Append(Toks(k).Text) : Next
            Return sb.ToString.Trim
        End Function

        ''' <summary>Whether the operand starting at i is text (for + as concatenation).</summary>
        Private Function TextualAt(i As Integer, b As Integer) As Boolean
            If i >= b Then Return False
            If Toks(i).Kind = TokKind.Str Then Return True
            Dim p As Integer = Nxt(i, b)
            If Toks(i).Kind <> TokKind.Word OrElse Not IsText(p, "(") Then Return False
            Dim name As String = Toks(i).Text.ToLowerInvariant
            If TextFunctions.Contains(name) Then Return True
            Dim inner As String = Raw(p + 1, Closing(p)).ToLowerInvariant
            If name = "convert" Then Return CharTypes.Any(Function(t) Regex.IsMatch(inner, "^" & t & "\b"))
            If name = "cast" Then Return CharTypes.Any(Function(t) Regex.IsMatch(inner, "\bas\s+" & t & "\b"))
            Return False
        End Function

        ''' <summary>Emits tokens a..b-1 of one nesting level.</summary>
        Public Function Emit(a As Integer, b As Integer) As String
            Dim sb As New StringBuilder
            Dim limit As String = ""
            Dim inSelect As Boolean = False, itemStart As Boolean = False
            Dim i As Integer = a
            Do While i < b
                Dim t As Tok = Toks(i)
                Dim p As Integer = Nxt(i, b)
                Dim textual As Boolean = False
                If t.Kind <> TokKind.Space Then
                    Dim w As String = t.Text.ToLowerInvariant
                    If itemStart AndAlso t.Kind = TokKind.Word AndAlso Not w.StartsWith("@") AndAlso IsText(p, "=") Then
                        ' A select item "alias = expression" is "expression AS alias".
                        Dim e As Integer = Nxt(p, b)
                        Do While e < b AndAlso Not IsText(e, ",") AndAlso Not IsWord(e, "from", "into")
                            e = If(IsText(e, "("), Closing(e), e) + 1
                        Loop
                        sb.Append(Emit(Nxt(p, b), Math.Min(e, b)) & " AS " & t.Text & " ")
                        i = e : itemStart = False : Continue Do
                    End If
                    If w = "select" Then inSelect = True
                    If inSelect AndAlso (w = "from" OrElse w = "into" OrElse w = "where") Then inSelect = False
                    itemStart = inSelect AndAlso (w = "select" OrElse w = "distinct" OrElse w = ",")
                End If
                If t.Kind = TokKind.Word Then
                    Dim w As String = t.Text.ToLowerInvariant
                    If w = "with" AndAlso IsText(p, "(") AndAlso IsWord(Nxt(p, b), "nolock") Then
                        ' WITH (NOLOCK): SQLite reads without table hints.
                        i = Closing(p) + 1 : Continue Do
                    ElseIf w = "dbo" AndAlso IsText(p, ".") Then
                        i = p + 1 : Continue Do
                    ElseIf w = "@@version" Then
                        ' A fixed text here, whereas SQL Server's @@VERSION reports the real
                        ' build, edition and operating system.
                        sb.Append("('SQL Server stand-in - 16.0.0 (SQLite ' || sqlite_version() || ')')")
                    ElseIf w = "information_schema" AndAlso IsText(p, ".") AndAlso IsWord(Nxt(p, b), "columns") Then
                        ' data_type is SQLite's declared column type, which keeps any length such
                        ' as (50), whereas SQL Server's DATA_TYPE is the bare type name; the
                        ' view's other columns, such as TABLE_SCHEMA, are not given.
                        sb.Append("(SELECT m.name AS table_name, c.name AS column_name, c.cid + 1 AS ordinal_position, c.type AS data_type" &
                                  " FROM sqlite_master AS m JOIN pragma_table_info(m.name) AS c WHERE m.type IN ('table', 'view'))")
                        i = Nxt(p, b) + 1 : Continue Do
                    ElseIf w = "select" AndAlso (IsWord(p, "top") OrElse IsWord(p, "distinct") AndAlso IsWord(Nxt(p, b), "top")) Then
                        ' SELECT [DISTINCT] TOP n: LIMIT n at the end of this level.
                        sb.Append(t.Text)
                        If IsWord(p, "distinct") Then sb.Append(" " & Toks(p).Text) : p = Nxt(p, b)
                        Dim n As Integer = Nxt(p, b)
                        If IsText(n, "(") Then
                            limit = " LIMIT " & Raw(n + 1, Closing(n))
                            n = Closing(n)
                        Else
                            limit = " LIMIT " & Toks(n).Text
                        End If
                        i = n + 1 : itemStart = True : Continue Do
                    ElseIf w = "convert" AndAlso IsText(p, "(") Then
                        ' CONVERT(type, expr[, style]) is CAST(expr AS type); a style formats dates.
                        Dim c As Integer = Closing(p)
                        Dim parts As List(Of Integer()) = Args(p + 1, c)
                        Dim typ As String = Raw(parts(0)(0), parts(0)(1))
                        Dim expr As String = Emit(parts(1)(0), parts(1)(1))
                        If parts.Count > 2 Then
                            Dim m As Match = Regex.Match(typ, "\(\s*(\d+)\s*\)")
                            sb.Append("tsql_convert(" & expr & ", " & Raw(parts(2)(0), parts(2)(1)) & ", " &
                                      If(m.Success, m.Groups(1).Value, "30") & ")")
                        Else
                            sb.Append("CAST(" & expr & " AS " & typ & ")")
                        End If
                        textual = TextualAt(i, b)
                        i = c + 1 : lastTextual = textual : Continue Do
                    ElseIf w = "sys" AndAlso IsText(p, ".") AndAlso IsWord(Nxt(p, b), "master_files", "computed_columns") Then
                        ' The catalog views: the database files of the folder, the computed columns of the tables.
                        sb.Append(If(IsWord(Nxt(p, b), "master_files"), "(" & DatabaseFiles(Folder) & ")",
                                     "(SELECT m.rowid AS object_id, c.name AS name FROM sqlite_master AS m" &
                                     " JOIN pragma_table_xinfo(m.name) AS c WHERE m.type = 'table' AND c.hidden IN (2, 3))"))
                        i = Nxt(p, b) + 1 : Continue Do
                    ElseIf w = "db_id" AndAlso IsText(p, "(") Then
                        Dim c As Integer = Closing(p)
                        sb.Append("(SELECT database_id FROM (" & DatabaseFiles(Folder) & ") WHERE name = " & Emit(p + 1, c) & ")")
                        i = c + 1 : lastTextual = False : Continue Do
                    ElseIf w = "sysobjects" Then
                        ' xtype holds SQLite's type text ('table', 'view', 'index', 'trigger'),
                        ' not SQL Server's codes such as U for a user table or V for a view.
                        sb.Append("(SELECT rowid AS id, name, type AS xtype FROM sqlite_master)")
                    ElseIf w = "object_id" AndAlso IsText(p, "(") Then
                        Dim c As Integer = Closing(p)
                        ' tsql_objname keeps only the last dot-separated part, so a schema or
                        ' database prefix is dropped, whereas SQL Server resolves the name within
                        ' that schema and database.
                        sb.Append("(SELECT rowid FROM sqlite_master WHERE name = tsql_objname(" & Emit(p + 1, c) & "))")
                        i = c + 1 : lastTextual = False : Continue Do
                    ElseIf w = "objectproperty" AndAlso IsText(p, "(") Then
                        Dim c As Integer = Closing(p)
                        Dim parts As List(Of Integer()) = Args(p + 1, c)
                        ' Only IsUserTable and IsView are known; any other property gives 0 here,
                        ' where SQL Server gives its value, or NULL for an unknown property name.
                        sb.Append("(SELECT CASE " & Emit(parts(1)(0), parts(1)(1)) & " WHEN 'IsUserTable' THEN type = 'table'" &
                                  " WHEN 'IsView' THEN type = 'view' ELSE 0 END FROM sqlite_master WHERE rowid = (" &
                                  Emit(parts(0)(0), parts(0)(1)) & "))")
                        i = c + 1 : lastTextual = False : Continue Do
                    ElseIf (w = "dateadd" OrElse w = "datepart" OrElse w = "datediff") AndAlso IsText(p, "(") Then
                        ' The date part is a keyword in T-SQL; the function takes it as text.
                        Dim c As Integer = Closing(p)
                        Dim partTok As Integer = Nxt(p, c)
                        sb.Append(w & "('" & Toks(partTok).Text.ToLowerInvariant & "'" & Emit(Nxt(partTok, c), c) & ")")
                        i = c + 1 : lastTextual = False : Continue Do
                    Else
                        sb.Append(t.Text)
                        If w = "create" AndAlso IsWord(p, "table") Then inCreateTable = True
                        If inCreateTable AndAlso CharTypes.Contains(w) Then
                            ' SQL Server compares text without regard to case or trailing spaces.
                            If IsText(p, "(") AndAlso Not IsHint(p) Then sb.Append(Emit(p, Closing(p) + 1)) : i = Closing(p)
                            sb.Append(" COLLATE TSQL")
                        ElseIf IsText(p, "(") AndAlso Not IsHint(p) Then
                            ' A call or a parenthesised list after a word.
                            textual = TextualAt(i, b)
                            Dim c As Integer = Closing(p)
                            sb.Append(Raw(i + 1, p) & "(" & Emit(p + 1, Math.Min(c, b)) & ")")
                            i = c + 1 : lastTextual = textual : Continue Do
                        End If
                        textual = TextualAt(i, b)
                    End If
                ElseIf t.Text = "(" Then
                    Dim c As Integer = Closing(i)
                    If Not IsHint(i) Then sb.Append("(" & Emit(i + 1, Math.Min(c, b)) & ")")
                    i = c + 1 : lastTextual = False : Continue Do
                ElseIf t.Text = "+" AndAlso (lastTextual OrElse TextualAt(p, b)) Then
                    sb.Append("||")
                    textual = True
                ElseIf t.Text = ";" Then
                    sb.Append(limit) : limit = ""
                    sb.Append(t.Text)
                    inCreateTable = False
                Else
                    sb.Append(t.Text)
                    textual = (t.Kind = TokKind.Str)
                End If
                If t.Kind <> TokKind.Space Then lastTextual = textual
                i += 1
            Loop
            sb.Append(limit)
            Return sb.ToString
        End Function
    End Class

#Region " Functions added to each connection "

    Friend Sub AddFunctions(conn As SqliteConnection)
        conn.CreateCollation("TSQL", Function(x, y) String.Compare(x.TrimEnd(" "c), y.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase))
        ' LEFT and RIGHT with a negative length give an empty string here; SQL Server raises an
        ' invalid length error instead.
        conn.CreateFunction(Of String, Integer, String)("left", Function(s, n) If(s Is Nothing, Nothing, s.Substring(0, Math.Max(0, Math.Min(n, s.Length)))))
        conn.CreateFunction(Of String, Integer, String)("right", Function(s, n) If(s Is Nothing, Nothing, s.Substring(Math.Max(0, s.Length - Math.Max(0, n)))))
        conn.CreateFunction(Of String, String, Integer)("patindex", AddressOf PatIndex)
        ' Gives text in DateText's yyyy/MM/dd form, without milliseconds and without the time at
        ' exact midnight, while SQL Server's GETDATE gives a datetime value.
        conn.CreateFunction(Of String)("getdate", Function() DateText(Date.Now))
        conn.CreateFunction(Of String, Integer, Object, String)("dateadd", AddressOf DateAdd)
        conn.CreateFunction(Of String, Object, Object)("datepart", AddressOf DatePart)
        conn.CreateFunction(Of Object, Integer, Integer, String)("tsql_convert", AddressOf ConvertStyle)
        ' No 128-character limit and no second quote-character argument here; SQL Server's
        ' QUOTENAME gives NULL for longer input.
        conn.CreateFunction(Of String, String)("quotename", Function(n) If(n Is Nothing, Nothing, "[" & n.Replace("]", "]]") & "]"))
        conn.CreateFunction(Of String, String)("tsql_objname", Function(n) If(n, "").Replace("[", "").Replace("]", "").Split("."c).Last())
    End Sub

    ''' <summary>Dates are stored as the program writes them: yyyy/MM/dd, with the time when it has one.</summary>
    Friend Function DateText(d As Date) As String
        If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("yyyy\/MM\/dd", CultureInfo.InvariantCulture)
        Return d.ToString("yyyy\/MM\/dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    Friend Function ParseDate(v As Object) As Date?
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        If TypeOf v Is Date Then Return CDate(v)
        Dim s As String = v.ToString.Trim
        If s.Length = 0 Then Return #1/1/1900#
        Dim d As Date
        If Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        ' SQL Server also reads milliseconds after a colon.
        If Date.TryParseExact(s, "yyyy/MM/dd HH:mm:ss:fff", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        ' DATEADD and DATEPART then give NULL for such a text, where SQL Server raises a
        ' conversion error.
        Return Nothing
    End Function

    Private Function DateAdd(part As String, n As Integer, v As Object) As String
        Dim d As Date? = ParseDate(v)
        If Not d.HasValue Then Return Nothing
        Select Case part
            Case "year", "yy", "yyyy" : Return DateText(d.Value.AddYears(n))
            Case "month", "mm", "m" : Return DateText(d.Value.AddMonths(n))
            Case "week", "wk", "ww" : Return DateText(d.Value.AddDays(7 * n))
            Case "hour", "hh" : Return DateText(d.Value.AddHours(n))
            Case "minute", "mi", "n" : Return DateText(d.Value.AddMinutes(n))
            Case "second", "ss", "s" : Return DateText(d.Value.AddSeconds(n))
            ' Any other part, such as quarter or millisecond, adds days here; SQL Server adds
            ' quarters (three months) or milliseconds.
            Case Else : Return DateText(d.Value.AddDays(n))
        End Select
    End Function

    Private Function DatePart(part As String, v As Object) As Object
        Dim d As Date? = ParseDate(v)
        If Not d.HasValue Then Return Nothing
        Select Case part
            Case "year", "yy", "yyyy" : Return d.Value.Year
            Case "month", "mm", "m" : Return d.Value.Month
            Case "dayofyear", "dy", "y" : Return d.Value.DayOfYear
            Case "weekday", "dw" : Return CInt(d.Value.DayOfWeek) + 1
            Case "hour", "hh" : Return d.Value.Hour
            Case "minute", "mi", "n" : Return d.Value.Minute
            ' Any other part gives the day of the month here, so week, quarter, second and
            ' millisecond differ from SQL Server's DATEPART.
            Case Else : Return d.Value.Day
        End Select
    End Function

    ''' <summary>CONVERT(varchar(len), value, style) for the date styles.</summary>
    Private Function ConvertStyle(v As Object, style As Integer, len As Integer) As String
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Dim d As Date? = ParseDate(v)
        Dim s As String = v.ToString
        If d.HasValue Then
            Dim fmt As String = "yyyy\/MM\/dd HH:mm:ss"
            ' Any other style gives yyyy/MM/dd HH:mm:ss here, unlike SQL Server, where style 103
            ' gives dd/mm/yyyy and 120 gives yyyy-mm-dd hh:mi:ss.
            Select Case style
                Case 101 : fmt = "MM\/dd\/yyyy"
                Case 111 : fmt = "yyyy\/MM\/dd"
                Case 112 : fmt = "yyyyMMdd"
                Case 23 : fmt = "yyyy-MM-dd"
            End Select
            s = d.Value.ToString(fmt, CultureInfo.InvariantCulture)
        End If
        Return If(s.Length > len, s.Substring(0, len), s)
    End Function

    ''' <summary>PATINDEX: 1-based position of a LIKE pattern (with [..] classes), 0 when absent.</summary>
    Private Function PatIndex(pattern As String, s As String) As Integer
        If pattern Is Nothing OrElse s Is Nothing Then Return 0
        Dim rx As New StringBuilder
        Dim k As Integer = 0
        Do While k < pattern.Length
            Dim c As Char = pattern(k)
            If c = "%"c Then
                rx.Append(".*?")
            ElseIf c = "_"c Then
                rx.Append(".")
            ElseIf c = "["c AndAlso pattern.IndexOf("]"c, k) > k Then
                Dim e As Integer = pattern.IndexOf("]"c, k)
                rx.Append("[" & pattern.Substring(k + 1, e - k - 1).Replace("\", "\\") & "]")
                k = e
            Else
                rx.Append(Regex.Escape(c.ToString))
            End If
            k += 1
        Loop
        Dim core As String = rx.ToString
        If core.StartsWith(".*?") Then core = core.Substring(3) Else core = "^" & core
        If core.EndsWith(".*?") Then core = core.Substring(0, core.Length - 3) Else core &= "$"
        Dim m As Match = Regex.Match(s, core, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Return If(m.Success, m.Index + 1, 0)
    End Function

#End Region

#Region " Database upkeep "

    ''' <summary>The database files that sp_detach_db took off: not served until attached again.</summary>
    Friend ReadOnly Detached As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Private Const Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
    Private Const Arg As String = "('(?:[^']|'')*'|\[[^\]]*\]|@?\w+)"

    ''' <summary>sys.master_files as a SELECT: one data file (type 0) per database file of the folder.</summary>
    Private Function DatabaseFiles(folder As String) As String
        ' Only data files (type 0) appear here and ids 1 to 4 are not listed, whereas SQL Server's
        ' sys.master_files also holds each database's log file (type 1) and the system databases.
        Dim sb As New StringBuilder("SELECT 0 AS database_id, '' AS name, '' AS physical_name, 0 AS type WHERE 0")
        Dim id As Integer = 4   ' SQL Server's own databases come first
        For Each fn As String In Directory.GetFiles(folder, "*.db").OrderBy(Function(f) f)
            If Detached.Contains(Path.GetFullPath(fn)) Then Continue For
            id += 1
            sb.Append(" UNION ALL SELECT " & id.ToString & ", '" & Path.GetFileNameWithoutExtension(fn).Replace("'", "''") & "', '" &
                      Path.GetFullPath(fn).Replace("'", "''") & "', 0")
        Next
        Return sb.ToString
    End Function

    ''' <summary>Whether the batch is database upkeep (or declares the variables of one), for RunUpkeep.</summary>
    Friend Function IsUpkeep(sql As String) As Boolean
        Return Regex.IsMatch(sql, "^\s*(DECLARE|BACKUP|RESTORE)\b", Opts)
    End Function

    ''' <summary>
    ''' Runs a batch of database upkeep statement by statement, as SQL Server does. DECLARE and SET
    ''' give variables their values, EXEC(@v) runs the text a variable holds. BACKUP DATABASE copies
    ''' the database file into the back-up file and RESTORE DATABASE copies a back-up file over the
    ''' database file (SQLite's online backup; a back-up file holds one back-up, as WITH INIT).
    ''' ALTER DATABASE ... SET SINGLE_USER closes the pooled connections. sp_detach_db stops serving a
    ''' database file and leaves it in its folder; CREATE DATABASE ... FOR ATTACH serves it again, a
    ''' file from elsewhere copied in as &lt;name&gt;.db. Other statements run on SQLite.
    ''' </summary>
    Friend Function RunUpkeep(sql As String, conn As SqlConnection, vars As Dictionary(Of String, Object)) As Integer
        For Each stmt As String In Statements(sql)
            Dim m As Match = Regex.Match(stmt, "^(?:DECLARE\s+(@\w+)\s+[^=]+|SET\s+(@\w+)\s*)=(.*)$", Opts)
            If m.Success Then
                Using cmd As SqliteCommand = OnSqlite(conn, "SELECT " & m.Groups(3).Value, vars)
                    vars(m.Groups(1).Value & m.Groups(2).Value) = cmd.ExecuteScalar()
                End Using
                Continue For
            End If
            m = Regex.Match(stmt, "^EXEC(?:UTE)?\s*\(\s*(@\w+)\s*\)$", Opts)
            If m.Success Then
                ' Dynamic SQL runs in a scope of its own, without the batch's variables.
                RunUpkeep(CStr(vars(m.Groups(1).Value)), conn, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
                Continue For
            End If
            m = Regex.Match(stmt, "^BACKUP\s+DATABASE\s+" & Arg & "\s+TO\s+DISK\s*=\s*" & Arg & "(\s+WITH\s.*)?$", Opts)
            If m.Success Then
                Dim db As String = Value(m.Groups(1).Value, vars)
                If Not Served(conn.Folder, db) Then
                    Throw New SqlException("Database '" & db & "' does not exist. Make sure that the name is entered correctly.", 911, Nothing)
                End If
                CopyDatabase(DatabaseFile(conn.Folder, db), Value(m.Groups(2).Value, vars))
                Continue For
            End If
            ' WITH options such as MOVE are ignored here, so the back-up always lands on the
            ' database's own file in the folder.
            m = Regex.Match(stmt, "^RESTORE\s+DATABASE\s+" & Arg & "\s+FROM\s+DISK\s*=\s*" & Arg & "(\s+WITH\s.*)?$", Opts)
            If m.Success Then
                CopyDatabase(Value(m.Groups(2).Value, vars), DatabaseFile(conn.Folder, Value(m.Groups(1).Value, vars)))
                Continue For
            End If
            m = Regex.Match(stmt, "^ALTER\s+DATABASE\s+" & Arg & "\s+SET\s+(\w+)", Opts)
            If m.Success Then
                ' SINGLE_USER only clears the connection pools here and does not keep other
                ' connections out as SQL Server does; any other SET option is ignored.
                If m.Groups(2).Value.Equals("SINGLE_USER", StringComparison.OrdinalIgnoreCase) Then SqliteConnection.ClearAllPools()
                Continue For
            End If
            m = Regex.Match(stmt, "^EXEC(?:UTE)?\s+sp_detach_db\s+(?:@dbname\s*=\s*)?" & Arg & "$", Opts)
            If m.Success Then
                Dim db As String = Value(m.Groups(1).Value, vars)
                If Not Served(conn.Folder, db) Then
                    Throw New SqlException("The database '" & db & "' does not exist. Supply a valid database name.", 15010, Nothing)
                End If
                SqliteConnection.ClearAllPools()
                Detached.Add(DatabaseFile(conn.Folder, db))
                Continue For
            End If
            m = Regex.Match(stmt, "^CREATE\s+DATABASE\s+" & Arg & "\s+ON\s+\(\s*FILENAME\s*=\s*" & Arg & ".*\bFOR\s+ATTACH$", Opts)
            If m.Success Then
                Dim db As String = Value(m.Groups(1).Value, vars)
                Dim file As String = DatabaseFile(conn.Folder, db)
                Dim source As String = Path.GetFullPath(Value(m.Groups(2).Value, vars))
                If Served(conn.Folder, db) Then
                    Throw New SqlException("Database '" & db & "' already exists. Choose a different database name.", 1801, Nothing)
                End If
                If Not source.Equals(file, StringComparison.OrdinalIgnoreCase) Then IO.File.Copy(source, file, True)
                Detached.Remove(file)
                Continue For
            End If
            Using cmd As SqliteCommand = OnSqlite(conn, stmt, vars)
                cmd.ExecuteNonQuery()
            End Using
        Next
        Return -1
    End Function

    ''' <summary>The file of a database in the folder.</summary>
    Private Function DatabaseFile(folder As String, db As String) As String
        Return Path.GetFullPath(Path.Combine(folder, db & ".db"))
    End Function

    ''' <summary>Whether the database's file is there and not detached.</summary>
    Private Function Served(folder As String, db As String) As Boolean
        Return IO.File.Exists(DatabaseFile(folder, db)) AndAlso Not Detached.Contains(DatabaseFile(folder, db))
    End Function

    ''' <summary>The statements of a batch, split at the semicolons outside strings.</summary>
    Private Function Statements(sql As String) As List(Of String)
        Dim res As New List(Of String)
        Dim sb As New StringBuilder
        For Each t As Tok In Tokenize(sql & ";")
            If t.Kind = TokKind.Punct AndAlso t.Text = ";" Then
                If sb.ToString.Trim.Length > 0 Then res.Add(sb.ToString.Trim)
                sb.Clear()
            Else
                sb.Append(t.Text)
            End If
        Next
        Return res
    End Function

    ''' <summary>The text of a variable, 'text', [name] or name in an upkeep statement.</summary>
    Private Function Value(a As String, vars As Dictionary(Of String, Object)) As String
        If a.StartsWith("@") Then Return CStr(vars(a))
        If a.StartsWith("'") Then Return a.Substring(1, a.Length - 2).Replace("''", "'")
        If a.StartsWith("[") Then Return a.Substring(1, a.Length - 2)
        Return a
    End Function

    ''' <summary>A statement of an upkeep batch as a SQLite command, with the variables as its parameters.</summary>
    Private Function OnSqlite(conn As SqlConnection, stmt As String, vars As Dictionary(Of String, Object)) As SqliteCommand
        Dim cmd As SqliteCommand = conn.Inner.CreateCommand()
        cmd.CommandText = ToSqlite(stmt, conn.Folder)
        For Each kv As KeyValuePair(Of String, Object) In vars
            cmd.Parameters.AddWithValue(kv.Key, If(kv.Value, DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>Copies the SQLite database of one file over the one of another (made when missing).</summary>
    Private Sub CopyDatabase(source As String, target As String)
        Using src As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = source, .Mode = SqliteOpenMode.ReadOnly, .Pooling = False}.ToString),
              tgt As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = target, .Pooling = False}.ToString)
            src.Open()
            tgt.Open()
            src.BackupDatabase(tgt)
        End Using
    End Sub

#End Region

End Module
