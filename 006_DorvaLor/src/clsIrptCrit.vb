Public Class clsIrptCrit
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "rptCrit"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "Report criteria"
        RecordDescrip = "# of Criteria"

        KeyName = clsRptList.Get_Next_Key()

        'select fields
        Select_String = ""
        'FROM clause for SQL statement will be built from the tables involved in select/sortby/criteria fields;
        '  primary key table records will be returned on the main from clause

        FileName = RptStuf.AppPath_data & "Reports\rptCrit.htm"
    End Sub

    ''' <summary>Gets or sets the active report.</summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            'don't need this test but good to get dependencies between classes back
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptrptCrit
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim strSQL As String

        'get the # of ReportCriteria; if part of the criteria is a value for a comment, add 1
        Dim numCriteria As Integer = ReportCriteria.Count()
        ' NameAddr adds one criterion when it is longer than 5 characters after trimming, shorter
        ' than 12 as it stands, and parses as a date. A 10-character date qualifies.
        If NameAddr.Trim.Length > 5 AndAlso NameAddr.Length < 12 AndAlso IsDate(NameAddr) Then numCriteria += 1

        If typ = 0 Then
            ' The count is returned as a literal; no table is read.
            strSQL = "Select " & numCriteria.ToString
        Else
            ' Fetches any numCriteria Students rows, giving the layout one row per criterion. Zero
            ' criteria gives no rows, and fewer students than criteria gives fewer rows.
            strSQL = "Select Top " & numCriteria.ToString & " Student_Key from Students"
        End If

        Return strSQL
    End Function

End Class
