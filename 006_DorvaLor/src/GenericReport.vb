Option Compare Text

Imports System.IO
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns

''' <summary>
''' Holds one report's criteria, SQL clauses and output settings. It builds count and select
''' statements, runs them, and runs and exports the report. It owns the data reader in Recordset,
''' and Dispose closes it.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> Public Class GenericReport
    Implements IDisposable

#Region " Class Property Variable Declarations "

    Private lclcallingForm As Object
    Private activeRpt As NABaseRpt
    Private rptyp As NAV4_DBAcc.INAReport.INARptType
    Private subtyp As NAV4_DBAcc.INAReport.INARptSubType
    Private lvl As Short
    Private rptnam As String
    Private ttl As String
    Private sdescrip As String
    Private rdescrip As String
    Private srts As Integer
    Private inp As String
    Private ky As String
    Private cops As Integer
    Private prtWid As Single
    Private flgs As Integer
    Private cre8FlatFile As Boolean
    Private allowFFcreation As Boolean
    Private tbl As String
    Private tblLst As Collection(Of String)
    Private SQL As String
    Private sqlSelect As String
    Private sqlorder As String
    Private recSet As SqlClient.SqlDataReader
    Private rptCrit As sqlItems
    Private sqlClause_Sel, sqlClause_Frm, _
            sqlClause_Whr, sqlClause_OrdrBy As String
    Private addr As String
    Private body As String

    Private dest As NAV4_DBAcc.INAReport.INADestination
    Private expFmt As NAV4_DBAcc.INAReport.INARptFormat
    Private FN As String
    Private revFlag As Integer
    Private revWho As String
    Private revReason As String
    Private revType As Integer
#End Region

#Region " Initialization "

    ''' <summary>
    ''' init is public and can be called again. It replaces ActiveReport, TableList and
    ''' ReportCriteria with new objects.
    ''' </summary>
    Public Sub New()
        init()
    End Sub

    Public Sub init()
        activeRpt = New NABaseRpt
        rptyp = INAReport.INARptType.None
        subtyp = INAReport.INARptSubType.None
        lvl = 0
        rptnam = ""
        ttl = ""
        sdescrip = ""
        rdescrip = ""
        srts = 2107
        inp = ""
        ky = ""
        cops = 1
        prtWid = 7.5
        flgs = 0
        cre8FlatFile = False
        allowFFcreation = False
        SQL = ""
        sqlSelect = ""
        sqlorder = ""
        ' This table becomes entry 0 of TableList, which "0." prefixes in Select_String resolve
        ' to. Setting MainTable later does not update TableList.
        tbl = "Students"
        tblLst = New Collection(Of String)
        tblLst.Add(tbl)
        recSet = Nothing
        rptCrit = New sqlItems
        sqlClause_Sel = ""
        sqlClause_Frm = ""
        sqlClause_Whr = ""
        sqlClause_OrdrBy = ""
        addr = ""
        body = ""
        dest = INAReport.INADestination.naViewer
        expFmt = INAReport.INARptFormat.Html
        '
        '** we will use "rptxxx.htm" for report filenames as a default for the time
        ' being.  The filename must be specified at report generation time.
        '
        If Directory.Exists(RptStuf.AppPath_data & "Reports") Then
            FN = RptStuf.AppPath_data & "Reports\rptXXX.htm"
        ElseIf Directory.Exists(RptStuf.AppPath_data) Then
            Try
                Directory.CreateDirectory(RptStuf.AppPath_data & "Reports")
                FN = RptStuf.AppPath_data & "Reports\rptXXX.htm"
            Catch e As Exception
                ' A failure to create the folder is not reported. The default file simply lands in
                ' the data folder.
                FN = RptStuf.AppPath_data & "rptXXX.htm"
            End Try
        Else
            FN = RptStuf.AppPath_pgm & "rptXXX.htm"
        End If
        ' review stuff
        revFlag = 0
        revWho = ""
        revReason = ""
        revType = -999
    End Sub

#End Region

#Region " Generic Report Properties "

    '*******************************************************************************
    '** Read-only "pass-throughs" to the active report properties.
    '*******************************************************************************
    Public Overridable Property ActiveReport() As NABaseRpt
        Get
            Return activeRpt
        End Get
        Set(ByVal value As NABaseRpt)
            activeRpt = value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the allowed input types (selection), entered as a cs-list of types.
    '** If more than [INPUTTYPES] types are defined, then the string; "ALL" will be 
    '** substituted. "tables" should be contained in [INPUTTYPES] 
    '*******************************************************************************
    Public Property AllowedInput() As String
        Get
            Return inp
        End Get
        Set(ByVal Value As String)
            inp = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds a numeric value equal to the total allowable sort types.
    '** (currently: BY SCHL/SECT/NAME, BY SCHL/NAME/SECT, BY SCH/SECT/LNAME/FNAME,
    ''* BY LNAME/FNAME/SCHL/SECT)
    '*******************************************************************************
    Public Property AllowedSorts() As Integer
        Get
            Return srts
        End Get
        Set(ByVal Value As Integer)
            srts = Value
        End Set
    End Property

    '*******************************************************************************
    '** When set to TRUE indicates that report is enabled for flat-file output.
    '** When used by reports, if TRUE the report will present the option to save
    '** report in a flat-file (CSV, XLS) format.
    '*******************************************************************************
    Public Property allowFlatFileCreation() As Boolean
        Get
            Return allowFFcreation
        End Get
        Set(ByVal Value As Boolean)
            allowFFcreation = Value
        End Set
    End Property

    '*******************************************************************************
    '** Used to store 'body/text' messages for reports such as the Checklist.
    '*******************************************************************************
    Public Property BodyText() As String
        Get
            Return body
        End Get
        Set(ByVal value As String)
            body = value
        End Set
    End Property

    '*******************************************************************************
    '** Holds a reference to the calling form (a PrtRpt; its Progress, numRecs and Cancelled are
    '** reached late-bound, so a report runs without loading the window's type)
    '*******************************************************************************
    Public Property callingForm() As Object
        Get
            Return lclcallingForm
        End Get
        Set(ByVal Value As Object)
            lclcallingForm = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the "column" used by SQL Statement to retrieve report data
    '*******************************************************************************
    Public ReadOnly Property countColumn() As String
        Get
            Dim col As String
            '
            Select Case MainTable.ToUpper
                Case "STUDENTS"
                    col = Table_Abbr("Students") & ".Student_Key"

                Case "VISIT_LOG"
                    Dim vl As String = Table_Abbr("Visit_Log")

                    ' Count(Distinct) takes a single expression, so the key columns are joined as
                    ' text with a '|' separator. Student 12, visit 3 gives "12|3", which stays
                    ' distinct from student 1, visit 23 ("1|23").
                    col = "Convert(varchar(10), " & vl & ".Student_Key) + '|' + " & _
                                            "Convert(varchar(5), " & vl & ".Visit_No)"

                Case "SCREENINGS"
                    Dim sc As String = Table_Abbr("Screenings")
                    ' Style 112 renders the date as eight digits (yyyymmdd), so all four parts
                    ' join as text. One counted record is one student, type, day and measure.
                    col = "Convert(varchar(10), " & sc & ".Student_Key) + '|' + " & _
                            sc & ".Screening_Type" & " + '|' + " & _
                            "Convert(varchar(8), " & sc & ".Screening_Date, 112)" & _
                            " + '|' + " & sc & ".Screening_Measure"

                Case "TEACHERS"
                    col = Table_Abbr("Teachers") & ".Teacher_Key"

                Case "LISTS"
                    Dim sc As String = Table_Abbr("Lists")

                    col = "Convert(varchar(3), " & sc & ".School_No) + '|' + " & _
                                sc & ".Section_Name + '|' + " & _
                                sc & ".Key_Name"
                Case "IMMUNNOTICE"
                    col = Table_Abbr("ImmunNotice") & ".Student_Key"

                Case Else
                    col = "*"

            End Select
            '
            Return col
        End Get
    End Property

    '*******************************************************************************
    '** If TRUE the report will be saved in a flat file (CSV, XLS report format).
    '*******************************************************************************
    Public Property createFlatFile() As Boolean
        Get
            Return cre8FlatFile
        End Get
        Set(ByVal Value As Boolean)
            cre8FlatFile = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the intended destination of the report. For list of constants
    '** see [INAReport.INADestination]
    '*******************************************************************************
    Public Property Destination() As NAV4_DBAcc.INAReport.INADestination
        Get
            Return dest
        End Get
        Set(ByVal Value As NAV4_DBAcc.INAReport.INADestination)
            dest = Value
        End Set
    End Property

    '*******************************************************************************
    '** When report is saved to a disk file this property hold the export 
    '** format to be used.
    '*******************************************************************************
    Public Property ExportFmt() As NAV4_DBAcc.INAReport.INARptFormat
        Get
            Return expFmt
        End Get
        Set(ByVal Value As NAV4_DBAcc.INAReport.INARptFormat)
            expFmt = Value
        End Set
    End Property

    '*******************************************************************************
    '** When report is saved to a disk file this property holds a filename which ia
    '** set either by entry of a default value or in response to the Selct File dialog
    '*******************************************************************************
    Public Property FileName() As String
        Get
            Return FN
        End Get
        Set(ByVal Value As String)
            FN = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Protected Friend Property Flags() As Integer
        Get
            Return flgs
        End Get
        Set(ByVal Value As Integer)
            flgs = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the "name" of the "master" key used by the report.
    '*******************************************************************************
    Public Property KeyName() As String
        Get
            Return ky
        End Get
        Set(ByVal Value As String)
            ky = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the "Main (sort key)" table name used when generating report data.
    '*******************************************************************************
    Public Property MainTable() As String
        Get
            Return tbl
        End Get
        Set(ByVal Value As String)
            tbl = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the name/address (block) to be printed at TOP of report.
    '*******************************************************************************
    Public Property NameAddr() As String
        Get
            Return addr
        End Get
        Set(ByVal Value As String)
            addr = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the number of copies to be printed.
    '*******************************************************************************
    Public Property NoCopies() As Integer
        Get
            Return cops
        End Get
        Set(ByVal Value As Integer)
            cops = Value
        End Set
    End Property

    '*******************************************************************************
    '** Paassthrough property used to hold a SQL ">Order By< clause.
    '*******************************************************************************
    Public Property OrderBy() As String
        Get
            Return sqlorder
        End Get
        Set(ByVal Value As String)
            sqlorder = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the printed WIDTH of the report.
    '*******************************************************************************
    Public Property PrintWidth() As Single
        Get
            Return prtWid
        End Get
        Set(ByVal Value As Single)
            prtWid = Value
        End Set
    End Property

    '*******************************************************************************
    ' generation (scales 0 - 100). Includes passthrough to "Caller's" Progress
    '*******************************************************************************
    Public Property Progress() As Integer
        Get
            ' Progress and UserCancelled pass through to callingForm, so they throw a
            ' NullReferenceException until callingForm is set.
            Progress = callingForm.Progress
        End Get
        Set(ByVal Value As Integer)
            callingForm.Progress = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Public Property RecordDescrip() As String
        Get
            Return rdescrip
        End Get
        Set(ByVal Value As String)
            rdescrip = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the data returned by the SQL Query (if any)
    '*******************************************************************************
    Public Property Recordset() As SqlClient.SqlDataReader
        Get
            Return recSet
        End Get
        Set(ByVal Value As SqlClient.SqlDataReader)
            recSet = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Public Property ReportCriteria() As sqlItems
        Get
            Return rptCrit
        End Get
        Set(ByVal Value As sqlItems)
            rptCrit = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Public Property ReportName() As String
        Get
            Return rptnam
        End Get
        Set(ByVal Value As String)
            rptnam = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Public Property ReportSubType() As NAV4_DBAcc.INAReport.INARptSubType
        Get
            Return subtyp
        End Get
        Set(ByVal Value As NAV4_DBAcc.INAReport.INARptSubType)
            subtyp = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Public Property ReportType() As NAV4_DBAcc.INAReport.INARptType
        Get
            Return rptyp
        End Get
        Set(ByVal Value As NAV4_DBAcc.INAReport.INARptType)
            rptyp = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    ' ReviewFlag 0: no privacy review; 1: PrtRpt requires who and why; Option: offered, not required.
    ' ReviewType is the Visit_Review type a run is logged under; the growth charts use -14.
    Public Enum ReviewFlagsEnum
        [Option] = 2
    End Enum
    Public Enum ReviewTypesEnum
        ReportBMI = -14
    End Enum

    Protected Friend Property ReviewFlag() As Integer
        Get
            Return revFlag
        End Get
        Set(ByVal Value As Integer)
            revFlag = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Protected Friend Property ReviewReason() As String
        Get
            Return revReason
        End Get
        Set(ByVal Value As String)
            revReason = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Protected Friend Property ReviewType() As Integer
        Get
            Return revType
        End Get
        Set(ByVal Value As Integer)
            revType = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Protected Friend Property ReviewWho() As String
        Get
            Return revWho
        End Get
        Set(ByVal Value As String)
            revWho = Value
        End Set
    End Property

    '*******************************************************************************
    '** Presents the SELECT string (see corresponding Get/Set Select_String 
    '** property) as a string array
    '*******************************************************************************
    Public ReadOnly Property Select_List() As String()
        Get
            Return sqlSelect.Replace(" ", "").Split(CChar(","))
        End Get
    End Property

    '*******************************************************************************
    '** This property holds the "SELECT columns" (<tablename.columnname>) of the 
    '** SQL Query/DB Search for the report.
    '*******************************************************************************
    Public Property Select_String() As String
        Get
            Return sqlSelect
        End Get
        Set(ByVal Value As String)
            '
            '** This is so we can handle several "formats" for specifying 
            ' the table abbreviation/name in the [Select_String]
            '
            For I As Integer = 0 To tblLst.Count - 1
                ' Numeric prefixes are table positions: with the default list, "0.Last_Name"
                ' becomes Table_Abbr("Students") & ".Last_Name". The rewrite happens once, at
                ' assignment, so TableList must be complete before Select_String is set. Later
                ' TableList changes do not rewrite it.
                Value = Value.Replace(I.ToString & ".", Table_Abbr(tblLst(I)) & ".")
            Next
            sqlSelect = Value
        End Set
    End Property

    '*******************************************************************************
    '** Holds the Report's name
    '*******************************************************************************
    Public Property ShortDescrip() As String
        Get
            Return sdescrip
        End Get
        Set(ByVal Value As String)
            sdescrip = Value
        End Set
    End Property

    '*******************************************************************************
    '** This Property holds the value of the <FROM> clause of the SQL Query.
    '*******************************************************************************
    Public Property sqlClause_From() As String
        Get
            Return sqlClause_Frm
        End Get
        Set(ByVal Value As String)
            sqlClause_Frm = Value
        End Set
    End Property

    '*******************************************************************************
    '** This property holds the value of the <ORDER BY> clause of the SQL Query.
    '*******************************************************************************
    Public Property sqlClause_OrderBy() As String
        Get
            Return sqlClause_OrdrBy
        End Get
        Set(ByVal Value As String)
            sqlClause_OrdrBy = Value
        End Set
    End Property

    '*******************************************************************************
    '** This property holds the value of the <SELECT> clause of the SQL Query.
    '*******************************************************************************
    Public Property sqlClause_Select() As String
        Get
            Return sqlClause_Sel
        End Get
        Set(ByVal Value As String)
            sqlClause_Sel = Value
        End Set
    End Property

    '*******************************************************************************
    '** This property holds the value of the <WHERE> clause of the SQL Query.
    '*******************************************************************************
    Public Property sqlClause_Where() As String
        Get
            ' The WHERE text is stored with "|" delimiters. This getter removes every bare "|" but
            ' keeps "<|" and "|>" by parking them as "<@" and "@>" first. Example: "A|=|1 <|x|>"
            ' comes back as "A=1 <|x|>". Any "<@" or "@>" already in the text also comes back as
            ' "<|" or "|>".
            Return sqlClause_Whr.Replace("<|", "<@").Replace("|>", "@>").Replace("|", "").Replace("<@", "<|").Replace("@>", "|>")
        End Get
        Set(ByVal Value As String)
            sqlClause_Whr = Value
        End Set
    End Property

    '*******************************************************************************
    '** This property holds the value of the <WHERE> clause of the SQL Query as
    '** delimted ("|" + <0x80>) string.
    '*******************************************************************************
    Public ReadOnly Property sqlClause_Where_Delim() As String
        Get
            Return sqlClause_Whr
        End Get
    End Property

    '*******************************************************************************
    '** Holds the SQL Query for the report (or sub-report).
    '*******************************************************************************
    Public Property sqlStmt() As String
        Get
            Return SQL
        End Get
        Set(ByVal Value As String)
            SQL = Value
        End Set
    End Property

    '*******************************************************************************
    '** Identifies the "Level" of a sub-report
    '*******************************************************************************
    Public Property SubReportNo() As Short
        Get
            Return lvl
        End Get
        Set(ByVal Value As Short)
            lvl = Value
        End Set
    End Property

    '
    '** the following Property is used to hold an array of table names acccessed
    ' when generating a report
    '
    Public Property TableList() As Collection(Of String)
        Get
            Return tblLst
        End Get
        Set(ByVal Value As Collection(Of String))
            tblLst = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Public Property Title() As String
        Get
            Return ttl
        End Get
        Set(ByVal Value As String)
            ttl = Value
        End Set
    End Property

    '*******************************************************************************
    '*******************************************************************************
    Public Property UserCancelled() As Boolean
        Get
            ' This reads the calling form, so callingForm must be set first.
            Return callingForm.Cancelled
        End Get
        Set(ByVal Value As Boolean)
            callingForm.Cancelled = Value
        End Set
    End Property

    '~~~~~~~~~~~~~~~~~~~~
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
        Return
    End Sub 'Dispose
    '~~~~~~~~~~~~~~~~~~~~
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            ' Dispose managed resources.
            DB_Access.CloseDataReader(recSet)
            Recordset = Nothing
        End If
        ' Release unmanaged resources.
        ' If disposing equals false, the method has been called by the
        ' runtime from inside the finalizer and you should not reference
        ' other objects. Only unmanaged resources can be disposed.

    End Sub 'Dispose

#End Region

#Region " Report Composer "

    '*******************************************************************************
    '*******************************************************************************
    Public Overridable Function GetSQLStatement(ByVal typ As Integer) As String
        ' TYPe: 0 = count statement
        '       1 = actual recordset retrieval

        Return GetSQLStatement(typ, True)

    End Function

    ''' <summary>
    ''' typ 0 builds a single-value count. Any other value builds the row retrieval, with DISTINCT
    ''' when useDistinct is True.
    ''' </summary>
    Public Overridable Function GetSQLStatement(ByVal typ As Integer, _
                                        ByVal useDistinct As Boolean) As String
        ' TYPe: 0 = count statement
        '       1 = actual recordset retrieval
        '
        Dim s As String = "Select "
        '
        '** construct the SELECT portion of the search statement
        '
        If typ = 0 Then
            '
            '** Finally, get the COUNT(*) portion of the select statement
            ' This enables us to get the "number of records" in the recordset
            '
            If countColumn = "*" Then
                s &= "Count(*)"
            Else
                s &= "Count(Distinct " & countColumn & ")"
            End If
        Else
            '
            '** IF the Report "Select_String" is used in a "distinct" string
            '** then all SORT columns referenced in the ORDER BY clause MUST be
            '
            If useDistinct Then
                ' With SELECT DISTINCT, SQL Server requires every ORDER BY item to appear in the
                ' select list. That is why the ORDER BY clause is handed in with the select
                ' string.
                s &= "Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
            Else
                s &= Select_String
            End If
        End If
        '
        '** New stuff added 05-10-2007
        '
        If sqlClause_From Is Nothing OrElse sqlClause_From.Length = 0 Then
            ' Without a FROM clause the result is "", not a partial statement. Callers must treat
            ' "" as "nothing to run".
            Return ""
        End If
        '
        ' continue with "old" stuff
        '
        Dim qClause As String = SQL_Stmt_Get(Me)
        '
        If qClause.Trim.Length <> 0 AndAlso Not qClause.StartsWith("Where") Then
            ' The criteria text may arrive with or without its leading "Where". The prefix is
            ' added only when missing, and a blank result means no filter.
            qClause = "Where " & qClause
        End If
        s &= " " & sqlClause_From & " " & qClause
        '
        'Finally, tack on the sort arguments
        '
        If typ = 1 AndAlso sqlClause_OrderBy.Length > 0 Then
            s &= " " & sqlClause_OrderBy
        End If
        Return s

    End Function

    '*******************************************************************************
    '*******************************************************************************
    Public Function RetrieveData(ByVal typ As Integer) As Integer
        Return RetrieveData(typ, "")
    End Function

    ''' <summary>
    ''' Returns the count for typ 0, 1 when a non-count query found rows, 0 when nothing matched,
    ''' and -1 on an error the handler chose not to rethrow. A non-blank SelectStmt is used as given
    ''' instead of a generated statement.
    ''' </summary>
    Public Function RetrieveData(ByVal typ As Integer, _
                                  ByVal SelectStmt As String) As Integer
        ' Static locals in a non-Shared VB method are kept per instance. This cache lives as long
        ' as this report object, across calls.
        Static prev_SQL As String = ""
        Static prvRslt As Integer = 0
        Dim sqlTxt As String
        Dim procStp As Integer = 0
        '
        '** the typ value is passed in TO this routine
        '** VALUES:
        ' 0 = count; 1 = Count & Select; 2 = select only
        '** NOTE: the PASSED IN [SelectStmt] string ALWAYS overrides what
        ' is passed in on the [typ] parameter.
        '
        Try
            '
            '** IF we have not passed in a SELECT statement (and have none previously),
            '** then generate the SQL statement; otherwise use the PASSED IN SELECT   
            '
            If SelectStmt.Trim.Length = 0 Then
                ' typ is passed straight through. GetSQLStatement treats every non-zero typ as a
                ' row retrieval.
                sqlTxt = GetSQLStatement(typ)
            Else
                ' A passed statement is run as is. For typ 0 it must return the count in its first
                ' column.
                sqlTxt = SelectStmt.Trim
            End If
            procStp = 1
            '
            '** Check the PREVIOUS sql statement and return that result
            ' instead of re-running the query
            '
            If typ = 0 AndAlso prev_SQL = sqlTxt Then
                Return prvRslt
            Else
                prev_SQL = sqlTxt
            End If
            '
            '** at this point we need to close the existing DATAREADER.
            ' This ensures that we don't trample over the current connection.
            '** Make sure that any existing Data_Reader is closed before
            ' we run the data acquisition query; since this is first
            ' time through, there shouldn't be a reader open.
            '
            DB_Access.CloseDataReader(recSet)
            recSet = Nothing
            '
            prvRslt = 0
            '
            '** The [recSet] object will contain the recordset returned by the 
            ' search method.  It should be noted that the recordset is being
            ' sorted; not by a SORT statement, but by "indexing" the DataSet 
            ' to a "use case".  In short, more than one index exists to enable 
            ' different sort/presentation orders.
            '
            recSet = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlTxt)
            procStp = 2

            ' With no rows the result stays 0. For non-count calls the reader is not closed in
            ' Finally, so callers must go by the 0 result, not by Recordset being Nothing.
            If recSet IsNot Nothing AndAlso recSet.HasRows Then
                procStp = 3

                If typ = 0 Then
                    procStp = 4

                    If recSet.Read Then
                        procStp = 5

                        ' A NULL count is taken as 0.
                        If IsDBNull(recSet.Item(0)) Then
                            prvRslt = 0
                        Else
                            prvRslt = ParseInt(recSet.Item(0).ToString, 0)
                        End If
                    End If
                Else
                    procStp = 6
                    ' Non-count calls return 1 to mean "rows available". The reader is left open
                    ' and unread for the caller, which then owns it until the next RetrieveData or
                    ' Dispose.
                    prvRslt = 1
                End If
            End If

            procStp = 7
        Catch e As Exception
            ' This -1 is returned when HandleError does not ask for a rethrow.
            prvRslt = -1
            If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.All, _
                  235132, "Error while retrieving report data (location = " & procStp.ToString & ").", _
                                e, "No remedy is available.", "GenericReport:RetrieveData [" & ReportName & "]") Then
                Throw
            End If
        Finally
            '
            '** if a count only was wanted OR an error occurred, then
            '** close the recordset/reader
            '
            If typ = 0 OrElse prvRslt = -1 Then
                DB_Access.CloseDataReader(recSet)
                recSet = Nothing
            End If
        End Try
        Return prvRslt

    End Function

    '*******************************************************************************
    '*******************************************************************************
    Public Function Submit() As NABaseRpt
        Return Submit(ActiveReport, lclcallingForm)
    End Function

    ''' <summary>
    ''' Runs the report with this object as its data source, then exports it when the destination
    ''' includes ToDisk. The report is returned even when nothing was exported.
    ''' </summary>
    Public Function Submit(ByVal rpt As NABaseRpt, _
                         ByRef callingFrm As Object) As NABaseRpt
        Dim filnamstr As String

        Try
            ' ReportData is set before Run so the report reads its criteria and reader from this
            ' object while generating.
            rpt.ReportData = Me
            rpt.ReportData.callingForm = callingFrm
            '
            rpt.ReportData.callingForm.Progress = 0
            '
            rpt.UserData = ky
            '** get the number of copies and make it part of the report document
            rpt.Document.Printer.PrinterSettings.Copies = CShort(cops)
            '
            Try
                rpt.Run(True)
            Catch e As Exception
                ' Call report to produce empty document.  This is necessary to
                ' prevent the attempted access of ActiveReports internal variables
                ' before the report document had been created.
                If callingFrm.Cancelled Then
                    Return rpt
                Else
                    Throw
                End If
            End Try

            filnamstr = ""
            ' Destination is tested as a bit flag, so ToDisk may be combined with other
            ' destinations.
            If (dest And INAReport.INADestination.ToDisk) = INAReport.INADestination.ToDisk Then
                '
                '** get the filename entered by user
                '
                filnamstr = FN.Trim
                ' A blank file name shows a message and writes nothing, but the report is still
                ' returned.
                If filnamstr.Length = 0 Then
                    ShowMsg("Please enter the file name under which" & _
                            CRLF & "you wish to save this report.", _
                                "Filename Missing")
                Else

                    ' Formats not listed here write no file and show no message.
                    Select Case expFmt
                        Case INAReport.INARptFormat.Rtf
                            Dim outFmt As GrapeCity.ActiveReports.Export.Word.Section.RtfExport = _
                                New GrapeCity.ActiveReports.Export.Word.Section.RtfExport
                            outFmt.Export(rpt.Document, filnamstr)

                        Case INAReport.INARptFormat.Text
                            Dim outFmt As GrapeCity.ActiveReports.Export.Xml.Section.TextExport = _
                                New GrapeCity.ActiveReports.Export.Xml.Section.TextExport
                            outFmt.Export(rpt.Document, filnamstr)

                        Case INAReport.INARptFormat.Html
                            Dim outFmt As GrapeCity.ActiveReports.Export.Html.Section.HtmlExport = _
                                New GrapeCity.ActiveReports.Export.Html.Section.HtmlExport
                            outFmt.Export(rpt.Document, filnamstr)

                        Case INAReport.INARptFormat.Pdf
                            Dim outFmt As GrapeCity.ActiveReports.Export.Pdf.Section.PdfExport = _
                                New GrapeCity.ActiveReports.Export.Pdf.Section.PdfExport
                            outFmt.Export(rpt.Document, filnamstr)

                        Case INAReport.INARptFormat.Excel
                            Dim outFmt As GrapeCity.ActiveReports.Export.Excel.Section.XlsExport = _
                                New GrapeCity.ActiveReports.Export.Excel.Section.XlsExport
                            outFmt.Export(rpt.Document, filnamstr)

                        Case INAReport.INARptFormat.Tiff
                            Dim outFmt As GrapeCity.ActiveReports.Export.Image.Tiff.Section.TiffExport = _
                                New GrapeCity.ActiveReports.Export.Image.Tiff.Section.TiffExport
                            outFmt.Export(rpt.Document, filnamstr)

                    End Select

                End If  ' [Filnam.Length > 0]

            End If

        Catch e As Exception
            ' When HandleError returns False the error is swallowed and rpt is returned, just as
            ' on success.
            If DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.All, _
                      235151, "Error while submitting report.", _
                            e, "No remedy is available.", "GenericReport:Submit[" & ReportName & "]") Then
                Throw
            End If
        End Try

        Return rpt

    End Function

#End Region

End Class

#Region " Report Property Classes "

'*******************************************************************************
'* Class Name: sqlItem Revision: 0.1
'*******************************************************************************
Public Class sqlItem
    '
    ' Instance variables
    '
    Private lclType As sqlItemType = sqlItemType.Unspecified
    Private lclLevel As Integer = -1
    Private lclDataType As sqlItemDataType = sqlItemDataType.Unspecified
    Private lclDataLength As Short = 0
    Private lclDisplayText As String = ""
    Private lclTableName As String = ""
    Private lclColumnName As String = ""
    Private lclValidOperators As String
    Private lclComparators As String = "="
    Private lclReverse As Boolean = False
    Private lclRestrict As Boolean = False

    Private lclDataSelected As String = ""
    Private lclTranslate As Boolean = False
    Private lclSortOrder As Integer = 0
    Private lclSortDirection As String = ""
    Private lclAdditionalClause As String = ""
    Private lclIndex As Integer
    Private lclUniqKey As Integer = -1

    Sub New(ByVal indx As Integer)
        lclIndex = indx
        ' This is set in the constructor body, which runs after the field initializers and before
        ' the With initializer in Copy. The Comparators setter therefore always has the list. The
        ' "=" default on lclComparators is assigned directly and is not filtered.
        lclValidOperators = "=~<>:-%[{^&|;"
    End Sub

    '*******************************************************************************
    '** additionalClause holds any additional SQL statements that need to be appended
    '** to the <WHERE> clause...derived items for example.
    '** It is a read-Write property.
    '*******************************************************************************
    Public Property AdditionalClause() As String
        Get
            Return lclAdditionalClause
        End Get
        Set(ByVal Value As String)
            lclAdditionalClause = Value
        End Set
    End Property

    '*******************************************************************************
    '** ColumnName holds the SQL Column Name for the table variable. It is a
    '** read-Write property.
    '*******************************************************************************
    Public Property ColumnName() As String
        Get
            Return lclColumnName
        End Get
        Set(ByVal Value As String)
            lclColumnName = Value
        End Set
    End Property

    '*******************************************************************************
    '** Comparators isused as a "filter" for constructing the SQL <<WHERE>>
    '** clauses. This gives rise to the varoius lt, gt, eq, etc. operators.
    '*******************************************************************************
    Public Property Comparators() As String
        Get
            Return lclComparators
        End Get
        Set(ByVal Value As String)
            Dim i As Integer

            lclComparators = ""                     ' initialize

            For i = 0 To Value.Length - 1
                ' Characters outside the valid set are dropped silently, keeping order and
                ' duplicates: "<=x=" becomes "<==". An input with no valid characters leaves "".
                If lclValidOperators.Contains(Value.Substring(i, 1)) Then
                    lclComparators &= Value.Substring(i, 1)
                End If
            Next

        End Set
    End Property

    '*******************************************************************************
    ' If this data item (sqlITEM) was "selected" (has been chosen by the
    '** user) and contains "search data".
    '*******************************************************************************
    Public Property DataSelected() As String
        Get
            DataSelected = lclDataSelected
        End Get
        Set(ByVal Value As String)
            lclDataSelected = Value
        End Set
    End Property

    '*******************************************************************************
    ' DataLength holds the characters (datatype = [ABC]) or rounding of decimal
    ' places (numeric fields). It is expressed as a SHORT; but is usually limited 
    ' to [0 thru 99], unless ABC type indicates (0 = no limit).
    '*******************************************************************************
    Public Property DataLength() As Short
        Get
            Return lclDataLength
        End Get
        Set(ByVal Value As Short)
            lclDataLength = Value
        End Set
    End Property

    '*******************************************************************************
    ' DataType holds (enumerates) the data type of the sqlItem
    '*******************************************************************************
    Public Enum sqlItemDataType
        Unspecified = -1
        StringItem    ' 0		enter string data
        StringList    ' 1		\;\/QC;AE..., etc.
        NumericItem   ' 2		1,2,3,4,5, ... 
        NumericRange  ' 3		lo;hi	(generates two bound variables)
        NumericList   ' 4		1;2;3;4;5;...
        DateItem      ' 5		(yyyymmdd)
        DateRange     ' 6		lo;hi	(generates two bound variables)
        TimeItem      ' 7		(hhmmss)
        TimeRange     ' 8		lo;hi	(generates two bound variables)
        BooleanValue  ' 9		1 or 0
        NumericCodes  '10		09,10,11,12,08,R1,U1,... etc.
        ''' <summary>
        ''' StringList1 takes the next implicit value, 11. New members go at the end so stored
        ''' numbers keep their meaning.
        ''' </summary>
        StringList1
        ' The names RenneFen's criteria use for the types above
        none = Unspecified
        noType = Unspecified
        DT_Unknown = Unspecified
        charData = StringItem
        text = StringItem
        [String] = StringItem
        DT_String = StringItem
        dtText = StringItem
        DT_Guid = StringItem
        timeBit = StringList
        charList = StringList
        lookup = StringList
        stringList2 = StringList1
        lookup2 = StringList1
        numeric = NumericItem
        longInteger = NumericItem
        GenNumber = NumericItem
        dbInteger = NumericItem
        dtInteger = NumericItem
        isInteger = NumericItem
        DB_Int = NumericItem
        DT_Numeric = NumericItem
        shortDate = DateItem
        date_ = DateItem
        dtDate = DateItem
        DateType = DateItem
        dateTime = DateItem
        DT_Date = DateItem
        time = TimeItem
        simpleTime = TimeItem
        DT_Time = TimeItem
        yesNo = BooleanValue
        [boolean] = BooleanValue
        DT_Logical = BooleanValue
    End Enum

    '*******************************************************************************
    Public Property DataType() As sqlItemDataType
        Get
            Return lclDataType
        End Get
        Set(ByVal Value As sqlItemDataType)
            lclDataType = Value
        End Set
    End Property

    '*******************************************************************************
    ' DisplayText holds the text that is displayed on the aWEB site for user input
    '*******************************************************************************
    Public Property DisplayText() As String
        Get
            Return lclDisplayText
        End Get
        Set(ByVal Value As String)
            lclDisplayText = Value
        End Set
    End Property

    '*******************************************************************************
    ' INDEX identifies the respective sqlItem index within the global (.. others?)
    ' sqlItems collection. It is an INTEGER datatype (and PRIVATEly set, and therefore) 
    ' is assigned a value by the sqlItem class at construction time; therefore,
    ' for all "legitimate" sqlITEMS, INDEX will always contain a VALID value.
    '*******************************************************************************
    Public Property Index() As Integer
        Get
            Return lclIndex
        End Get
        Set(ByVal Value As Integer)
            lclIndex = Value
        End Set
    End Property

    '*******************************************************************************
    ' LEVEL is used to differentiate the visibility level of sqlITEMS. Higher level
    ' numbers may be reserved for "SuperUser" levels (system/admin support devlpmt)
    ' or indicate "DEMO" (unaccessible). It is an INTEGER datatype.
    '*******************************************************************************
    Public Property Level() As Integer
        Get
            Return lclLevel
        End Get
        Set(ByVal Value As Integer)
            lclLevel = Value
        End Set
    End Property

    '*******************************************************************************
    ' RESTRICT is a boolean parameter defined as: filter/REMOVE the selected 
    ' values from the ALL possible values.  eg: REMOVE the selected codes. 
    'TRUE indicates that the selected data is be used as a REMOVE filter vs. its
    ' normal use: as a "filter" (where column IN (passeddata)).
    '*******************************************************************************
    Public Property Restrict() As Boolean
        Get
            Restrict = lclRestrict
        End Get
        Set(ByVal Value As Boolean)
            lclRestrict = Value
        End Set
    End Property

    '*******************************************************************************
    ' REVERSE is a boolean parameter defined as: "use (the normal "sense") as entered
    ' or use the "reverse logic". TRUE indicates that the normal "sense" of the 
    ' selection criteria is NOT(selectionCriteria).
    '*******************************************************************************
    Public Property Reverse() As Boolean
        Get
            Reverse = lclReverse
        End Get
        Set(ByVal Value As Boolean)
            lclReverse = Value
        End Set
    End Property

    '*******************************************************************************
    ' sortDirection holds the string "ascending" / "descending" to indicate the 
    ' sort order; refering back to lclSortOrder contains a numeric value indicating
    ' the sort order (0 = none; 1, 2, ... use as collating sequence)
    ' It is a String (although represents a distinct datatype) and is limited
    ' VARIABLE range numerals. It is also a Read-Write property.
    '*******************************************************************************
    Public Property SortDirection() As String
        Get
            Return lclSortDirection
        End Get

        Set(ByVal Value As String)

            ' Any other non-blank value becomes "ascending", and a whitespace-only value becomes
            ' "". A value of Nothing throws on ToUpper.
            If Value.ToUpper = "ASCENDING" Then
                lclSortDirection = "ascending"
            ElseIf Value.ToUpper = "DESCENDING" Then
                lclSortDirection = "descending"
            ElseIf Value.Trim.Length = 0 Then
                lclSortDirection = ""
            Else
                lclSortDirection = "ascending"
            End If
            '
        End Set
        '
    End Property

    '*******************************************************************************
    ' SortOrder identifies the collated sort sequence (multiple sort columns)
    ' It is expressed as an INTEGER and is usually limited to [0 thru 99],  but
    ' maybe set higher if so desired. The limit is enforced at the Global level.
    '*******************************************************************************
    Public Property SortOrder() As Integer
        Get
            Return lclSortOrder
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range values are clamped, not rejected: 150 becomes 99 and -3 becomes 0.
            If Value < 0 Then
                Value = 0
            ElseIf Value > 99 Then
                Value = 99
            End If
            lclSortOrder = Value
        End Set
    End Property

    '*******************************************************************************
    ' TableName holds the table Name (for the table variable). It is read-write
    '*******************************************************************************
    Public Property TableName() As String
        Get
            Return lclTableName
        End Get
        Set(ByVal Value As String)
            lclTableName = Value
        End Set
    End Property

    '*******************************************************************************
    ' TEXT property is the serialization of the various properties that define
    ' the sqlItem
    '*******************************************************************************
    Public Property Text() As String
        Get
            Dim sepchar As Char = Chr(9)

            ' Fields are tab-separated "code:value" pairs, so no value may contain a tab or it
            ' splits into extra fields. P is written before O, but the setter does not depend on
            ' order. Enums are written as their numbers, so the member order of both enums is part
            ' of the stored form.
            Text = "A:" & CInt([Type]).ToString _
                     & sepchar & "B:" & Level.ToString _
                     & sepchar & "C:" & CInt(DataType).ToString _
                     & sepchar & "D:" & DataLength.ToString _
                     & sepchar & "E:" & DisplayText() _
                     & sepchar & "F:" & TableName() _
                     & sepchar & "G:" & ColumnName() _
                     & sepchar & "H:" & Comparators() _
                     & sepchar & "I:" & If(Reverse, "1", "0") _
                     & sepchar & "J:" & If(Restrict, "1", "0") _
                     & sepchar & "K:" & DataSelected() _
                     & sepchar & "L:" & If(Translate, "1", "0") _
                     & sepchar & "M:" & SortOrder.ToString _
                     & sepchar & "N:" & SortDirection _
                     & sepchar & "P:" & AdditionalClause _
                     & sepchar & "O:" & Index.ToString
        End Get
        Set(ByVal Value As String)
            Dim tmp() As String = Value.Split(Chr(9))
            Dim cde, Data As String

            For i As Integer = 0 To tmp.GetUpperBound(0)
                '
                cde = tmp(i).Trim
                ' Tokens shorter than two characters are skipped. A bare "K:" sets an empty value.
                Select Case cde.Length
                    Case 0, 1
                        Continue For
                    Case 2
                        Data = ""
                    Case Else
                        ' Values are trimmed, so leading or trailing spaces in DisplayText,
                        ' DataSelected and the like do not survive a round trip.
                        Data = cde.Substring(2).Trim
                End Select
                '
                Select Case cde.Substring(0, 2).ToUpper
                    Case "A:"
                        ' Unparsable text falls back to -1, which is Unspecified.
                        [Type] = ParseInt(Data, -1)
                    Case "B:"
                        Level = ParseInt(Data, -1)
                    Case "C:"
                        DataType = ParseInt(Data, -1)
                    Case "D:"
                        ' CShort throws an OverflowException for values above 32767 or below
                        ' -32768.
                        DataLength = CShort(ParseInt(Data, 0))
                    Case "E:"
                        DisplayText() = Data
                    Case "F:"
                        TableName() = Data
                    Case "G:"
                        ColumnName() = Data
                    Case "H:"
                        Comparators() = Data
                    Case "I:"
                        Reverse = (Data = "1")
                    Case "J:"
                        Restrict = (Data = "1")
                    Case "K:"
                        DataSelected() = Data
                    Case "L:"
                        Translate = (Data = "1")
                    Case "M:"
                        SortOrder = ParseInt(Data, 0)
                    Case "N:"
                        SortDirection = Data
                    Case "O:"
                        ' "O:" overwrites the index given to the constructor.
                        Index = ParseInt(Data, -1)
                    Case "P:"
                        AdditionalClause = Data
                End Select
                '
            Next

        End Set
    End Property

    '*******************************************************************************
    ' Translate is a boolean parameter defined as: perform a REVERSE LOOKUP on the
    ' value of the selected codes to "translate" the data stored in the DB  into
    ' another value in order to query the database. (eg: use "U" for the selected
    ' value and translate to 'STUDENTS' as the column value, rather than performing 
    ' a COLUMN = 'U').  TRUE indicates that the translation is to be peformed.
    '*******************************************************************************
    Public Property Translate() As Boolean
        Get
            Return lclTranslate
        End Get
        Set(ByVal Value As Boolean)
            lclTranslate = Value
        End Set
    End Property

    '*******************************************************************************
    ' TYPE identifies the specific type of sqlItem being instantiated. It is 
    ' an INTEGER datatype and it is strongly suggested that it is limited to a 
    ' VARIABLE range from 0-99.
    '*******************************************************************************
    Public Enum sqlItemType
        Unspecified = -1
        Header      '0    (should not be selectable)
        Direct      '1	  (item found in db table/column)
        Derived     '2	  (need to derive additional columns from item in db table/column)
        Internal    '3	  (no filters, always in SELECT/ORDER BY clause)
        ''' <summary>
        ''' Unspecified is -1 and the rest count up from 0. Text stores these numbers, so do not
        ''' reorder.
        ''' </summary>
        sqlClause   '4    (can only be used to PREPEND an SQL Clausee)
        ' The names RenneFen's criteria use for the types above
        SQL = Direct
        Main_Test = Direct
        Compare = Direct
        colm = Direct
        ConstVal = Direct
        isString_List = Direct
        Criterion = Direct
        Argument = Direct
        SqlFieldItem = Direct
        RC4Student = Direct
        BoolCheckBox = Direct
        SQL_Code = sqlClause
    End Enum

    '*******************************************************************************
    '*******************************************************************************
    Public Property [Type]() As sqlItemType
        Get
            Return lclType
        End Get
        Set(ByVal Value As sqlItemType)
            lclType = Value
        End Set
    End Property

    '*******************************************************************************
    '** UniqKey is a DB unique identifier for an sqlITEM
    '*******************************************************************************
    Public Property UniqKey() As Integer
        Get
            Return lclUniqKey
        End Get
        Set(ByVal Value As Integer)
            lclUniqKey = Value
        End Set
    End Property

    '*******************************************************************************
    ' Returns a copy of this sqlItem (the UniqKey is not copied).
    '*******************************************************************************
    Public Function Copy() As sqlItem

        ' The copy's Comparators and SortOrder pass through their setters again. The values are
        ' already normalized, so they arrive unchanged. UniqKey keeps its -1 default.
        Return New sqlItem(lclIndex) With {.Type = lclType, .Level = lclLevel, _
              .DataType = lclDataType, .DataLength = lclDataLength, _
              .DisplayText = lclDisplayText, .TableName = lclTableName, _
              .ColumnName = lclColumnName, .Comparators = lclComparators, _
              .Reverse = lclReverse, .Restrict = lclRestrict, .DataSelected = lclDataSelected, _
              .Translate = lclTranslate, .SortOrder = lclSortOrder, _
              .SortDirection = lclSortDirection, .AdditionalClause = lclAdditionalClause}

    End Function

End Class

#End Region
