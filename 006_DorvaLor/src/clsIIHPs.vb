' Configures two IHP reports. clsIIHPs joins the IHPs table and writes its own SQL: the user's
' filter from SQL_Stmt_Get, plus a required student last name and an IHP_No from 1 to 999. Typ 0
' counts distinct students, and typ 1 selects distinct rows ordered by the user's ordering or else
' by IHP_No descending. clsIIHPsSumry is a student list with teacher names that relies on the base
' query.
Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIIHPs
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "IHPs"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 9
        Title = "IHP Report"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("IHPs")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " _
            & "0.Date_of_Birth, 0.Gender, 1.IHP_No"
        FileName = AppPath_data & "Reports\rptIHPs.htm"
        ReviewFlag = 1
        ReviewType = -61
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptGeneric
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim stmt As String
        Dim ordr As String = ""
        Dim tbla As String = Table_Abbr(MainTable)
        stmt = SQL_Stmt_Get(Me)
        ' With no user filter the clause starts fresh with Where; either way the next condition
        ' can follow directly.
        If stmt.Length > 0 Then
            stmt &= " And "
        Else
            stmt = "Where "
        End If
        stmt &= tbla & ".Last_Name Is Not NULL"
        ' Rows whose IHP_No is outside 1..999, including 0 or null, are left out of both the count
        ' and the data query.
        stmt &= " And " & Table_Abbr("IHPs") & ".IHP_No Between 1 and 999"
        Select Case typ
            Case 0 'Count Query Call
                stmt = "Select Count(Distinct " & tbla &
                    ".Student_Key) " & sqlClause_From & " " & stmt
            Case 1 'Join Query
                Dim abbr = Table_Abbr("IHPs")
                ordr = "Select Distinct " &
                    DistinctWithSort(Select_String, sqlClause_OrderBy) & " " & sqlClause_From
                ' A user ordering replaces the IHP_No default rather than adding to it, unlike the
                ' Visit_Date handling in clsIDiabetes.
                If sqlClause_OrderBy.Length > 0 Then
                    stmt &= " " & sqlClause_OrderBy
                Else
                    stmt &= " Order By " & abbr & ".IHP_No desc"
                End If
                stmt = ordr & " " & stmt
        End Select
        ' Any other typ returns just the Where clause.
        Return stmt
    End Function
End Class
Public Class clsIIHPsSumry
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "IHPsSumry"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 1
        Title = "EAPs/IHPs Summary"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " _
                & "0.Date_of_Birth, 0.Yr_Started_K, 0.School_No, 1.Last_Name as TLast_Name, " _
                & "1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
        FileName = AppPath_data & "Reports\rptIHPsSumry.htm"
        ReviewFlag = 1
        ReviewType = -61
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptGenStudLst
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class
