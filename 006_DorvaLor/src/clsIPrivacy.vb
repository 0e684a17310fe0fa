''' <summary>
''' Describes the privacy review over visits; Student_Key is the only selected field, and
''' ActiveReport creates an RptVisit_Privacy on first read. GetSQLStatement starts from
''' sqlClause_Where with no added filters, and type 0 counts distinct countColumn values. Type 1
''' makes the sort end with the main table's Visit_Date descending, then Time_In (T below is that
''' table's abbreviation). An empty sort becomes 'Order By T.Visit_Date desc, T.Time_In', and a sort
''' naming neither column gets both appended. A sort naming only one has that column's asc/desc
''' entries removed, trailing spaces and commas trimmed, and both appended; one naming both is
''' unchanged. So 'Order By S.Last_Name asc, T.Visit_Date asc' becomes 'Order By S.Last_Name asc,
''' T.Visit_Date desc, T.Time_In'. 'Order By T.Visit_Date desc' trims to 'Order By', so a space
''' rather than a comma precedes the keys. The checks ignore case; the removals match exact text.
''' </summary>
Public Class clsIPrivacy
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "Visit_Privacy"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "Privacy Review"
        RecordDescrip = "# of Visits to check"

        KeyName = clsRptList.Get_Next_Key()

        'select fields
        Select_String = "0.Student_Key"
        'FROM clause for SQL statement will be built from the tables involved in select/sortby/criteria fields;
        '  primary key table records will be returned on the main from clause

        FileName = RptStuf.AppPath_data & "Reports\rptVisit_Privacy.htm"
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            'don't need this test but good to get dependencies between classes back
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptVisit_Privacy
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim strSQL As String = sqlClause_Where
        Dim strSelect = ""

        Select Case typ
            Case 0
                strSelect = "Select Count(Distinct " & countColumn & ")"
            Case 1
                Dim strOrderBy = sqlClause_OrderBy
                Dim strTbl = Share_Rpts.Table_Abbr(MainTable)

                'v3.6.6 move time_in after the visit_date key
                If strOrderBy.Length > 0 Then
                    If Not strOrderBy.ToLower.Contains("time_in") AndAlso Not strOrderBy.ToLower.Contains("visit_date") Then
                        strOrderBy = strOrderBy & ", " & strTbl & ".Visit_Date desc, " & strTbl & ".Time_In"
                    ElseIf Not strOrderBy.ToLower.Contains("time_in") Then
                        strOrderBy = strOrderBy.Replace(strTbl & ".Visit_Date asc, ", "")
                        strOrderBy = strOrderBy.Replace(strTbl & ".Visit_Date desc, ", "")
                        strOrderBy = strOrderBy.Replace(" ," & strTbl & ".Visit_Date asc", "")
                        strOrderBy = strOrderBy.Replace(" ," & strTbl & ".Visit_Date desc", "")
                        strOrderBy = strOrderBy.Replace(strTbl & ".Visit_Date asc", "")
                        strOrderBy = strOrderBy.Replace(strTbl & ".Visit_Date desc", "")
                        strOrderBy = strOrderBy.TrimEnd(" "c, ","c)
                        strOrderBy = strOrderBy & If(strOrderBy.ToLower.EndsWith("order by"), " ", ", ") & strTbl & ".Visit_Date desc, " & strTbl & ".Time_In"
                    ElseIf Not strOrderBy.ToLower.Contains("visit_date") Then
                        strOrderBy = strOrderBy.Replace(strTbl & ".Time_In asc, ", "")
                        strOrderBy = strOrderBy.Replace(strTbl & ".Time_In desc, ", "")
                        strOrderBy = strOrderBy.Replace(" ," & strTbl & ".Time_In asc", "")
                        strOrderBy = strOrderBy.Replace(" ," & strTbl & ".Time_In desc", "")
                        strOrderBy = strOrderBy.Replace(strTbl & ".Time_In asc", "")
                        strOrderBy = strOrderBy.Replace(strTbl & ".Time_In desc", "")
                        strOrderBy = strOrderBy.TrimEnd(" "c, ","c)
                        strOrderBy = strOrderBy & If(strOrderBy.ToLower.EndsWith("order by"), " ", ", ") & strTbl & ".Visit_Date desc, " & strTbl & ".Time_In"
                    End If
                Else
                    strOrderBy = "Order By " & strTbl & ".Visit_Date desc, " & strTbl & ".Time_In"
                End If

                strSelect = strSelect & "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, strOrderBy)
                strSQL = strSQL & " " & strOrderBy
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        strSQL = strSelect & " " & sqlClause_From & " " & strSQL

        Return strSQL
    End Function

End Class
