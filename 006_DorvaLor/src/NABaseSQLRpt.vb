Imports System.ComponentModel
Imports NAV4_DBAcc


''' <summary>
''' Counts the query's rows first and opens a reader only when that count is above zero. The reader
''' stays in drSub across every FetchData call until ReportEnd closes it.
''' </summary>
Public Class NABaseSQLRpt
    Inherits GrapeCity.ActiveReports.SectionReport

    'Required by the ActiveReports designer
    Private ARcomponents As IContainer

    Private RptParms As GenericReport = Nothing
    Private lclTag As String = ""
    Private SQLstmt As String = ""
    Public drSub As SqlClient.SqlDataReader = Nothing

    'NOTE: The following procedure is required by the ActiveReports designer
    'It can be modified using the ActiveReports designer.
    'Do not modify it using the code editor!
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso ARcomponents IsNot Nothing Then
            ARcomponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the ActiveReports designer
    'It can be modified using the ActiveReports designer.
    'Do not modify it using the code editor!
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the ActiveReports designer.
        InitializeComponent()

    End Sub

    Public Property ReportData() As GenericReport
        Get
            Return RptParms
        End Get
        Set(ByVal Value As GenericReport)
            RptParms = Value
        End Set
    End Property

    Public Property SQL_Statement() As String
        Get
            Return SQLstmt
        End Get
        Set(ByVal Value As String)
            SQLstmt = Value.Trim()
        End Set
    End Property

    Public Property Tag() As String
        Get
            Return lclTag
        End Get
        Set(ByVal Value As String)
            lclTag = Value.Trim
        End Set
    End Property

    Private Shared Function TopLevelOrderByPos(ByVal sql As String) As Integer
        Dim depth As Integer = 0
        Dim inQuote As Boolean = False
        For i As Integer = 0 To sql.Length - 1
            Dim c As Char = sql(i)
            If c = "'"c Then
                inQuote = Not inQuote
            ElseIf Not inQuote Then
                If c = "("c Then
                    depth += 1
                ElseIf c = ")"c Then
                    depth -= 1
                ElseIf depth = 0 AndAlso (i = 0 OrElse Not Char.IsLetterOrDigit(sql(i - 1))) AndAlso
                        String.Compare(sql, i, "Order", 0, 5, StringComparison.OrdinalIgnoreCase) = 0 Then
                    Dim j As Integer = i + 5
                    Do While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                        j += 1
                    Loop
                    If j > i + 5 AndAlso String.Compare(sql, j, "By", 0, 2, StringComparison.OrdinalIgnoreCase) = 0 Then
                        Return i
                    End If
                End If
            End If
        Next
        Return -1
    End Function


    Public Sub NABaseRpt_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        Try
            ' With no statement, no fields are added and drSub stays Nothing, so FetchData ends
            ' the report at once.
            If Not (SQLstmt.Length > 0) Then Exit Sub

            'load SQL count to assure records exist
            Dim sPos As Integer = TopLevelOrderByPos(SQLstmt)
            Dim strCnt As String
            ' The count wraps the statement in a derived table, so everything from the first
            ' "Order By" outside any parentheses, in any casing, on is dropped. For example,
            ' "Select a From t Order By a" becomes "Select count(*) From (Select a From t ) as tmp".
            If sPos > -1 Then
                strCnt = SQLstmt.Substring(0, sPos)
            Else
                strCnt = SQLstmt
            End If
            strCnt = "Select count(*) From (" + strCnt + ") as tmp"
            Dim cntRslt As String = RptStuf.DB_Access.ScalarResult(RptStuf.NA_Globals.DBType, strCnt)
            ' The leading "0" means an empty count result still gives the text "0" instead of an
            ' empty string.
            strCnt = "0" + cntRslt.Trim

            Dim tmpCnt As Integer = SharedFns.ParseInt(strCnt)
            ' A count of zero or less leaves drSub as Nothing, so the report gets no fields and no
            ' rows.
            If tmpCnt <= 0 Then Exit Sub

            drSub = RptStuf.DB_Access.Run_SQL_Select(RptStuf.NA_Globals.DBType, SQLstmt)

            ' then load the SQL fields collection
            For sPos = 0 To drSub.FieldCount - 1
                ' FetchData finds each field by these same column names, so the two lists must
                ' match.
                Me.Fields.Add(drSub.GetName(sPos))
            Next

        Catch clsE As Exception
            Call RptStuf.Err_Hndler(clsE, ReportData.UserCancelled, "NABaseSQLRpt:DataInitialize [" + ReportData.ReportName + "]")
        End Try

    End Sub

    Public Sub NABaseRpt_FetchData(ByVal sender As Object, ByVal eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles Me.FetchData

        Try
            If (drSub Is Nothing) Then
                eArgs.EOF = True
            ElseIf drSub.IsClosed() Then
                eArgs.EOF = True
            ElseIf Not drSub.Read() Then
                eArgs.EOF = True
            Else
                Dim i As Integer
                For i = 0 To drSub.FieldCount - 1
                    ' Every value is stored as text, and a DBNull becomes an empty string.
                    Fields(drSub.GetName(i)).Value = drSub(i).ToString
                Next
                eArgs.EOF = False
            End If

            ' Runs once per fetch so the form keeps responding during long reports.
            Do_Events()

        Catch clsE As Exception
            Call RptStuf.Err_Hndler(clsE, ReportData.UserCancelled, "NABaseSQLRpt:FetchData [" + ReportData.ReportName + "]")
        End Try

    End Sub

    Public Sub NABaseRpt_ReportEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportEnd
        Try
            Do_Events()

            If Not (drSub Is Nothing) Then
                RptStuf.DB_Access.CloseDataReader(drSub)
                ' Clearing drSub makes any later FetchData report EOF instead of reading from a
                ' closed reader.
                drSub = Nothing
            End If

        Catch clsE As Exception
            Call RptStuf.Err_Hndler(clsE, ReportData.UserCancelled, "NABaseSQLRpt:ReportEnd [" + ReportData.ReportName + "]")
        End Try

    End Sub


End Class
