' Builds a count report of list items per school, with an all-schools summary when more than one
' school appears. The items can be visit notes, results, alerts, custom student fields and so on.
' ReportStart picks a per-student query template with XXX, YYY and ZZZ placeholders from the
' configured list type. DataInitialize walks the report's main query, ordered by school and
' student, and fills that template once per student or visit through GetListItems, which splits
' delimited values with ParseListItems. The tallies are sorted, ranked within each school, given
' campus total rows and packed into SumryData, which Detail_Format prints one record per pass.
' Option Compare Text makes the =, <> and Select Case string tests here ignore case.
Option Compare Text

Imports NAV4_DBAcc

Public Class RptCntsList
    ''' <summary>
    ''' Flat list of four-integer records: school number (0 for all schools), occurrences, rank
    ''' within the school counting from 0 (-1 for a campus total), and an index into schlItems.
    ''' Record n starts at index n * 4.
    ''' </summary>
    Dim SumryData As List(Of Integer)
    ''' <summary>
    ''' While reading, holds school-prefixed keys such as "012-Ice", parallel to the local count
    ''' list. After sorting it is rebuilt to hold plain item names and campus total labels, which
    ''' the fourth field of each SumryData record points to.
    ''' </summary>
    Dim schlItems As List(Of String)
    Dim dbtyp As Short = NA_Globals.DBType

    Dim rptNo As Integer
    Dim sqlStmt As String
    ''' <summary>
    ''' Upper-cased list type from settings. It picks the query template and, in ParseListItems,
    ''' whether stray text ends parsing.
    ''' </summary>
    Dim rptType As String
    ''' <summary>
    ''' True when one column value can hold several items, so GetListItems splits it with
    ''' ParseListItems instead of counting it whole.
    ''' </summary>
    Dim hasDelim As Boolean
    ''' <summary>
    ''' False only when the order setting is RANK; items are then sorted by descending count within
    ''' each school instead of by name.
    ''' </summary>
    Dim orderByItem As Boolean
    ''' <summary>
    ''' Detail_ctr is the index of the SumryData record being printed and list_ctr the school number
    ''' last printed; -1 means nothing printed yet.
    ''' </summary>
    Dim Detail_ctr As Integer = -1, list_ctr As Integer = -1

    Private Sub RptCntsList_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Dim cptn As String = ""
        Me.ShowRecordCount = False

        Me.sqlStmt = ""
        ' With Option Compare Text this test ignores case, so RANK in any spelling turns item
        ' ordering off.
        Me.orderByItem = ("RANK" <> My.Settings.CntsOrder.Trim.ToUpper)
        ' Sub-report 0 counts visit-based lists from the CntsList setting; any other number reads
        ' CntsListSI, and GetListItems then fills only the student placeholder.
        Me.rptNo = Me.ReportData.SubReportNo
        If Me.rptNo = 0 Then
            Me.rptType = My.Settings.CntsList.Trim.ToUpper
        Else
            Me.rptType = My.Settings.CntsListSI.Trim.ToUpper
        End If
        ' Each case sets the caption, a template whose XXX, YYY and ZZZ become student key, visit
        ' number and revision in GetListItems, and whether values are delimited. Every template
        ' returns its values in a column named lstItems, the name GetListItems reads.
        Select Case Me.rptType
            Case "OBSERVATIONS"
                cptn = "Observations"
                Me.sqlStmt = "Select Notes as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = True
            Case "EXPLANATIONS"
                cptn = "Student's Explanations"
                Me.sqlStmt = "Select Student_Explanation as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = True
            Case "VISITTYPES"
                cptn = "Visit Types"
                Me.sqlStmt = "Select Visit_Type as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = False
            Case "CONTACTED"
                cptn = "Contacted"
                Me.sqlStmt = "Select Contacted as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = False
            Case "RELEASETO"
                cptn = "Released to"
                Me.sqlStmt = "Select ReleaseTo as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = False
            Case "RESULTS"
                cptn = "Results"
                Me.sqlStmt = "Select VisitResult as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = True
            Case "REFERRINGTEACHER"
                cptn = "Referring Teacher"
                Me.sqlStmt = "Select SentFrom as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = False
            Case "STUDENTCOUNTS"
                Dim vl_Abbr As String = Table_Abbr("Visit_Log")
                Dim stu_Abbr As String = Table_Abbr("Students")
                cptn = "Student Counts"
                ' Builds "Last, First M" from the joined Students row, so each matching visit adds
                ' one occurrence under the student's name; only rows with Time_In between 1 and
                ' 2400 count.
                Me.sqlStmt = "Select " & stu_Abbr & ".Last_Name + ', ' + " & stu_Abbr & ".First_Name + ' ' + " & stu_Abbr & ".Middle_Initial as lstItems "
                Me.sqlStmt &= "From Visit_Log as " & vl_Abbr & " (Nolock)"
                Me.sqlStmt &= " Left Join Students as " & stu_Abbr & " (Nolock) On "
                Me.sqlStmt &= vl_Abbr & ".Student_Key = " & stu_Abbr & ".Student_Key"
                Me.sqlStmt &= " Where " & vl_Abbr & ".Student_Key = XXX"
                Me.sqlStmt &= " And " & vl_Abbr & ".Visit_No = YYY"
                Me.sqlStmt &= " And " & vl_Abbr & ".Revision_No = ZZZ"
                Me.sqlStmt &= " And " & vl_Abbr & ".Time_In Between 1 and 2400"
                Me.hasDelim = False
            Case "PRIVACYREASONS"
                cptn = "Privacy Reasons"
                Me.sqlStmt = "Select Reason as lstItems From Visit_Review (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                ' Review rows whose action is Close are left out.
                Me.sqlStmt &= " And Review_Action <> 'Close'"
                Me.hasDelim = True
            Case "PRIVACYVIEWER"
                cptn = "Privacy Viewer"
                Me.sqlStmt = "Select ForWhom as lstItems From Visit_Review (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Review_Action <> 'Close'"
                Me.hasDelim = True
            Case "TOTALVISITS"
                cptn = "Total Visits"
                ' Selects a constant, so every matching visit adds one occurrence of the single
                ' item Visits.
                Me.sqlStmt = "Select 'Visits' as lstItems From Visit_Log (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.sqlStmt &= " And Visit_No = YYY"
                Me.sqlStmt &= " And Revision_No = ZZZ"
                Me.hasDelim = False
            Case "ALERTS", "ALLERGIES", "CONTACT TYPES", "SCREENING TYPES", "EAP_IHP"
                ' These types reuse the report's own From and Where clauses, so the per-student
                ' query keeps the report's filters. A left join to the source table is added only
                ' when the report does not already list that table.
                Dim join_stmt As String = Me.ReportData.sqlClause_From
                Dim and_Stmt As String = Me.ReportData.sqlClause_Where
                Dim stu_Abbr As String = Table_Abbr("Students")
                Dim join_Abbr As String

                If Me.rptType = "ALERTS" Then
                    join_Abbr = Table_Abbr("AlertGeneral")
                    If Not Me.ReportData.TableList.Contains("AlertGeneral") Then
                        join_stmt &= " Left Join AlertGeneral as " & join_Abbr & " (Nolock) On "
                        join_stmt &= stu_Abbr & ".Student_Key = " & join_Abbr & ".Student_Key"
                    End If
                    cptn = "Alerts"
                    ' Stores the alert-type filter back on ReportData, where later readers of
                    ' sqlClause_Where see it. and_Stmt was copied before this change, which is why
                    ' the same filter is appended to the local statement again.
                    Me.ReportData.sqlClause_Where = and_Stmt & " And " & join_Abbr & ".Alert_Type = 'Alert'"
                    Me.sqlStmt = "Select " & join_Abbr & ".AlertAllergy as lstItems " & join_stmt
                    Me.sqlStmt &= " " & and_Stmt & " And " & join_Abbr & ".Student_Key = XXX"
                    Me.sqlStmt &= " And " & join_Abbr & ".Alert_Type = 'Alert'"
                    Me.hasDelim = False
                ElseIf Me.rptType = "ALLERGIES" Then
                    join_Abbr = Table_Abbr("AlertGeneral")
                    If Not Me.ReportData.TableList.Contains("AlertGeneral") Then
                        join_stmt &= " Left Join AlertGeneral as " & join_Abbr & " (Nolock) On "
                        join_stmt &= stu_Abbr & ".Student_Key = " & join_Abbr & ".Student_Key"
                    End If
                    cptn = "Allergies"
                    Me.ReportData.sqlClause_Where = and_Stmt & " And " & join_Abbr & ".Alert_Type = 'Allergy'"
                    Me.sqlStmt = "Select " & join_Abbr & ".AlertAllergy as lstItems " & join_stmt
                    Me.sqlStmt &= " " & and_Stmt & " And " & join_Abbr & ".Student_Key = XXX"
                    Me.sqlStmt &= " And " & join_Abbr & ".Alert_Type = 'Allergy'"
                    Me.hasDelim = False
                ElseIf Me.rptType = "CONTACT TYPES" Then
                    join_Abbr = Table_Abbr("Contact_Keys")
                    If Not Me.ReportData.TableList.Contains("Contact_Keys") Then
                        join_stmt &= " Left Join Contact_Keys as " & join_Abbr & " (Nolock) On "
                        ' Contact_Keys links to the student through Source_Key, so the student
                        ' placeholder below is matched against Source_Key as well.
                        join_stmt &= stu_Abbr & ".Student_Key = " & join_Abbr & ".Source_Key"
                    End If
                    cptn = "Contact types"

                    Me.sqlStmt = "Select " & join_Abbr & ".Contact_Type as lstItems " & join_stmt
                    Me.sqlStmt &= " " & and_Stmt & " And " & join_Abbr & ".Source_Key = XXX"
                    Me.hasDelim = False
                ElseIf Me.rptType = "SCREENING TYPES" Then
                    join_Abbr = Table_Abbr("Screenings")
                    If Not Me.ReportData.TableList.Contains("Screenings") Then
                        join_stmt &= " Left Join Screenings as " & join_Abbr & " (Nolock) On "
                        join_stmt &= stu_Abbr & ".Student_Key = " & join_Abbr & ".Student_Key"
                    End If
                    cptn = "Screening types"

                    ' Distinct makes a student count once per screening type, however many
                    ' screenings of that type they have.
                    Me.sqlStmt = "Select Distinct " & join_Abbr & ".Screening_Type as lstItems " & join_stmt
                    Me.sqlStmt &= " " & and_Stmt & " And " & stu_Abbr & ".Student_Key = XXX"
                    Me.hasDelim = False
                ElseIf Me.rptType = "EAP_IHP" Then
                    ' Both halves of the Union use the same join text. IHP numbers 1 to 999 are
                    ' labelled IHP: and numbers above 999 EAP:. Union drops duplicate rows, so
                    ' each name counts once per student and label.
                    Dim saveJoin As String = join_stmt
                    join_Abbr = Table_Abbr("IHPs")
                    If Not Me.ReportData.TableList.Contains("IHPs") Then
                        saveJoin &= " Left Join IHPs as " & join_Abbr & " (Nolock) On "
                        saveJoin &= stu_Abbr & ".Student_Key = " & join_Abbr & ".Student_Key"
                    End If
                    Me.sqlStmt = "Select 'IHP: ' + " & join_Abbr & ".IHP_Name as lstItems " & saveJoin
                    Me.sqlStmt &= " " & and_Stmt & " And " & stu_Abbr & ".Student_Key = XXX"
                    Me.sqlStmt &= " And " & join_Abbr & ".IHP_Name Is Not Null"
                    Me.sqlStmt &= " And " & join_Abbr & ".IHP_No Between 1 and 999"
                    Me.sqlStmt &= " Union"
                    Me.sqlStmt &= " Select 'EAP: ' + " & join_Abbr & ".IHP_Name as lstItems " & saveJoin
                    Me.sqlStmt &= " " & and_Stmt & " And " & stu_Abbr & ".Student_Key = XXX"
                    Me.sqlStmt &= " And " & join_Abbr & ".IHP_Name Is Not Null"
                    Me.sqlStmt &= " And " & join_Abbr & ".IHP_No > 999"
                    cptn = "EAPs and IHPs"
                    Me.hasDelim = False
                End If
            Case "CUSTOMLIST1"
                ' The caption comes from the lists table, while the counted column is a fixed
                ' Students column.
                cptn = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom2", "").Trim
                Me.sqlStmt = "Select Insurance_Type as lstItems From Students (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.hasDelim = True
            Case "CUSTOMLIST2"
                cptn = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom", "").Trim
                Me.sqlStmt = "Select Custom as lstItems From Students (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.hasDelim = True
            Case "CUSTOMLIST3"
                cptn = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom2_List", "").Trim
                Me.sqlStmt = "Select Custom2 as lstItems From Students (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.hasDelim = True
            Case "CUSTOMLIST4"
                cptn = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Custom4", "").Trim
                Me.sqlStmt = "Select Custom4 as lstItems From Students (Nolock)"
                Me.sqlStmt &= " Where Student_Key = XXX"
                Me.hasDelim = True
            ' Unrecognised types fall back to one Visit_Meds interventions row for the main
            ' report, or to alerts for a sub-report.
            Case Else
                If Me.rptNo = 0 Then
                    cptn = "Interventions"
                    Me.sqlStmt = "Select Top 1 Interventions as lstItems From Visit_Meds (Nolock)"
                    Me.sqlStmt &= " Where Student_Key = XXX"
                    Me.sqlStmt &= " And Visit_No = YYY"
                    Me.sqlStmt &= " And Revision_No = ZZZ"
                    Me.hasDelim = True
                Else
                    cptn = "Alerts"
                    Me.sqlStmt = "Select AlertAllergy as lstItems From AlertGeneral (Nolock)"
                    Me.sqlStmt &= " Where Student_Key = XXX And Alert_Type = 'Alert'"
                    Me.hasDelim = False
                End If
        End Select

        ' SumryData and both counters are reset here, so each run starts empty before
        ' DataInitialize fills the data.
        Me.lbl_Hdr2.Text = "   " & cptn
        Me.SumryData = New List(Of Integer)
        Detail_ctr = -1
        list_ctr = -1
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        ' Both counters are reset in ReportStart for each run. A value of -1 means nothing has
        ' been printed yet.
        Try
            ' Moving to the next record comes first, so when the separator branch steps back, the
            ' same record is printed on the following pass.
            Detail_ctr += 1
            ReportData.callingForm.Progress = Detail_ctr + 1

            ' Ends the report once the current record's last field would fall past the end of
            ' SumryData. With no records, the first pass (index 0 * 4 + 3) already stops.
            If (Detail_ctr * 4) + 3 >= Me.SumryData.Count Then
                Me.StopReading = True
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            ElseIf Detail_ctr <> 0 AndAlso SumryData(Detail_ctr * 4) <> list_ctr Then
                list_ctr = Me.SumryData(Detail_ctr * 4)
                Detail_ctr -= 1
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                txt_School_No.Text = ""
                txt_NumFound.Text = ""
                txt_Rank.Text = ""
                txt_ListItem.Text = ""
            Else
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                list_ctr = Me.SumryData(Detail_ctr * 4)
                ' School 0 marks the all-schools records built in DataInitialize.
                If Me.SumryData(Detail_ctr * 4) = 0 Then
                    txt_School_No.Text = "All"
                Else
                    txt_School_No.Text = Me.SumryData(Detail_ctr * 4).ToString
                End If
                txt_NumFound.Text = Me.SumryData((Detail_ctr * 4) + 1).ToString("###,##0")
                ' Ranks are stored from 0, so 1 is added: stored ranks 0, 0, 2 print as 1, 1, 3. A
                ' campus total has rank -1, which becomes 0, and the ### format prints 0 as blank,
                ' so total rows show no rank.
                txt_Rank.Text = (Me.SumryData((Detail_ctr * 4) + 2) + 1).ToString("###")
                ' The fourth field is an index into schlItems, which holds the plain item name or
                ' the campus total label.
                txt_ListItem.Text = schlItems(Me.SumryData((Detail_ctr * 4) + 3))
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "CntsList:Format")
        End Try
    End Sub

    Private Sub RptCntsList_DataInitialize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DataInitialize
        'This data structure holds the summary data.
        '   Each entry = schoolNbr, # Occurrences, Rank of List-Item, Pointer to List-Item.
        '       If schoolNbr = 0 -> 'All Schools' total.
        '    For each listed item the pointer index is stored in the table. Also the # Occurrences is saved in an Int List; ItmCnts.
        Try
            ' prevSchl is reused: first as the last item index, then as the inner ranking index,
            ' then as the number of items in the current campus while totals are built.
            Dim prevSchl As Integer
            Dim itmCnts As List(Of Integer)

            ' schlCnts gathers each distinct school number seen; schlItemCnts holds the count for
            ' the key at the same index of schlItems.
            Dim schlCnts As New List(Of Integer)
            Dim schlItemCnts As New List(Of Integer)
            Me.schlItems = New List(Of String)

            Dim itmList As New List(Of String)
            ' Keys already handled. The query orders revisions descending, so only the first row
            ' per visit, its highest revision, reaches GetListItems.
            Dim seenKeys As New List(Of String)
            Dim prevItm As String
            Dim schlSortd() As String
            Dim sPtrArry() As Integer
            Dim sql_Stmt As String
            Dim abbr As String
            Dim idx As Integer
            Dim itm As String
            Dim ctr As Integer
            Dim schlStart As Integer
            Dim curSchl As Integer
            Dim totCnt As Integer

            sql_Stmt = Me.ReportData.GetSQLStatement(1)
            ' For visit lists the school filter and ordering move to Visit_Log. Any existing Order
            ' By is cut off and replaced, so rows arrive grouped by school, student and visit,
            ' highest revision first.
            If Me.rptNo = 0 Then
                'Need to pull out relevant data for interventions/observations
                abbr = Table_Abbr("Visit_Log")
                sql_Stmt = sql_Stmt.Replace(Table_Abbr("Students") & ".School_No", abbr & ".School_No")
                idx = sql_Stmt.IndexOf("Order By", StringComparison.InvariantCultureIgnoreCase)
                If idx > -1 Then
                    sql_Stmt = sql_Stmt.Substring(0, idx)
                End If
                sql_Stmt &= "Order By " & abbr & ".School_No, " & abbr
                sql_Stmt &= ".Student_Key, " & abbr & ".Visit_No, " & abbr & ".Revision_No desc"
            Else
                ' Student-based lists need one pass per student, ordered by school and student.
                abbr = Table_Abbr("Students")
                idx = sql_Stmt.IndexOf("Order By", StringComparison.InvariantCultureIgnoreCase)
                If idx > -1 Then
                    sql_Stmt = sql_Stmt.Substring(0, idx)
                End If
                sql_Stmt &= "Order By " & abbr & ".School_No, " & abbr
                sql_Stmt &= ".Student_Key"
            End If

            Me.dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, sql_Stmt, CommandType.Text, 300)
            If dr.HasRows Then
                While dr.Read
                    ctr += 1
                    Me.ReportData.callingForm.Progress = ctr
                    ' idx holds this row's school number for the rest of the iteration.
                    idx = GenDB.drShrt(dr, "School_No")
                    If Not schlCnts.Contains(idx) Then
                        schlCnts.Add(idx)
                    End If

                    Dim studKy As Integer = GenDB.drInt(dr, "Student_Key")
                    Dim vstNo As Integer
                    If Me.rptNo = 0 Then
                        vstNo = GenDB.drShrt(dr, "Visit_No")
                        itm = studKy.ToString & "|" & vstNo.ToString
                    Else
                        itm = studKy.ToString
                    End If
                    If Not seenKeys.Contains(itm) Then
                        seenKeys.Add(itm)
                        Dim rev As Integer
                        If Me.rptNo = 0 Then
                            rev = GenDB.drShrt(dr, "Revision_No")
                        Else
                            rev = -1
                        End If
                        ' rev -1 is passed for student-based lists; GetListItems fills the
                        ' revision placeholder only for sub-report 0.
                        itmList = Me.GetListItems(studKy, vstNo, rev)
                        If itmList.Count > 0 Then
                            For vstNo = 0 To itmList.Count - 1
                                ' A key is the school number in three digits, a hyphen and the
                                ' item: school 12 with item Ice gives "012-Ice", so the same item
                                ' in two schools gets two keys. vstNo and rev are reused here as
                                ' loop index and search result.
                                itm = idx.ToString("000") & "-" & itmList(vstNo)
                                rev = schlItems.IndexOf(itm)
                                If rev = -1 Then
                                    schlItems.Add(itm)
                                    schlItemCnts.Add(1)
                                Else
                                    schlItemCnts(rev) += 1
                                End If
                                Do_Events()
                            Next
                        End If
                    End If
                End While
            End If
            ' itmList is reused below to keep the keys in their unsorted order.
            itmList.Clear()

            ' Add to the schlItm array sorted by # of occurrence List-Items; then sort by school no.
            prevSchl = schlItems.Count - 1
            ' prevSchl is the last item index. With no items it is -1, the arrays are empty and
            ' the loops below do nothing.
            ReDim sPtrArry(prevSchl)
            ReDim schlSortd(prevSchl)
            For idx = 0 To prevSchl
                If Me.orderByItem Then
                    schlSortd(idx) = schlItems(idx)
                Else
                    ' Rank ordering puts 1000000 minus the count between the school prefix and the
                    ' item, so higher counts sort first within a school. Count 5 gives
                    ' "012-999995-Ice" and count 12 gives "012-999988-…". The number keeps six
                    ' digits for counts up to 900000, so string order follows count order.
                    schlSortd(idx) = schlItems(idx).Substring(0, 4) & (1000000 - schlItemCnts(idx)).ToString("#####0") & "-" & schlItems(idx).Substring(4)
                End If
                itmList.Add(schlItems(idx))   'Save unsorted items here.
            Next
            ' Sorting is skipped for a single item; sPtrArry then keeps its zero value, the right
            ' index for that item.
            If prevSchl > 0 Then
                ' Need this info to print itemized list at the end of the report.
                Call SharedFns.Sort_strs(schlSortd, sPtrArry)
            End If
            Do_Events()

            ' Get total count of the List-Items; Add # Occurrences of the same List-Item. 
            itmCnts = New List(Of Integer)
            schlItems.Clear()
            For idx = 0 To prevSchl
                ' sPtrArry maps each sorted position to the original index, so itmList and schlItemCnts
                ' are read through it.
                itm = itmList(sPtrArry(idx))
                ' Reads the three-digit school prefix back from the key. The pointer is the index
                ' the plain item name is about to get in schlItems.
                Me.SumryData.Add(SharedFns.ParseInt(itm.Substring(0, 3), 0))     'SchoolNo
                Me.SumryData.Add(schlItemCnts(sPtrArry(idx)))            '# Occurrences
                ' itmCnts keeps the counts in this sorted order, matching the positions of
                ' schlSortd before it is sorted again below.
                itmCnts.Add(schlItemCnts(sPtrArry(idx)))
                Me.SumryData.Add(0)                                 'Rank of List-Item - filled in below.
                Me.SumryData.Add(schlItems.Count)                   'Pointer to schlItems list.
                itm = itm.Substring(4)
                schlItems.Add(itm)
                ' schlSortd now holds the plain item names in the same order, ready for the
                ' all-schools merge.
                schlSortd(idx) = itm
                Do_Events()
            Next

            ' With several schools the plain names are sorted again, so equal names from different
            ' schools sit together. Each run of equal names, compared without case, becomes one
            ' school-0 record whose count is their sum.
            If schlCnts.Count > 1 Then
                ReDim sPtrArry(prevSchl)
                Call SharedFns.Sort_strs(schlSortd, sPtrArry)
                ' Starting value for the comparison, so the first name opens a new record unless
                ' it equals this text.
                itm = "ZYXYZ"

                For idx = 0 To prevSchl
                    prevItm = schlSortd(idx)
                    If String.Compare(itm, prevItm, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        ' Count - 3 is the occurrence field of the record added last, so a
                        ' repeated name adds its count there.
                        Me.SumryData(Me.SumryData.Count - 3) += itmCnts(sPtrArry(idx))
                    Else
                        Me.SumryData.Add(0)
                        Me.SumryData.Add(itmCnts(sPtrArry(idx)))
                        Me.SumryData.Add(0)
                        Me.SumryData.Add(schlItems.Count)
                        schlItems.Add(prevItm)
                    End If
                    itm = prevItm
                Next
                ctr = schlItems.Count
            Else
                ctr = 1
            End If
            ReportData.callingForm.Progress = ctr

            ' Records of one school are contiguous, with the all-schools group last. A record's
            ' rank is the number of records in its group with a strictly higher count, so ties
            ' share a rank: counts 7, 7, 3 get 0, 0, 2.
            ctr = (Me.SumryData.Count \ 4) - 1
            schlStart = 0
            For idx = 0 To ctr
                ' schlStart moves to the first record of each new school group.
                If Me.SumryData(schlStart * 4) <> Me.SumryData(idx * 4) Then
                    schlStart = idx
                End If
                For prevSchl = schlStart To ctr
                    If Me.SumryData(schlStart * 4) <> Me.SumryData(prevSchl * 4) Then
                        Exit For
                    End If
                    If Me.SumryData((idx * 4) + 1) < Me.SumryData((prevSchl * 4) + 1) Then
                        Me.SumryData((idx * 4) + 2) += 1
                    End If
                Next
            Next

            If Me.SumryData.Count > 0 Then
                totCnt = 0      'count total counts.
                prevSchl = 0    'prevSchl counts occurrences of the same school#.
                curSchl = Me.SumryData(0)

                ' Adds a total record after each real school's group: school, summed occurrences,
                ' rank -1 and a label with the number of distinct items. With one school the total
                ' is appended at the end; the all-schools group gets none. The For bound is
                ' computed once, before any insert.
                For idx = 0 To ctr + schlCnts.Count - CInt(IIf(schlCnts.Count > 1, 1, 0))
                    If (idx * 4) >= Me.SumryData.Count Then
                        If schlCnts.Count = 1 Then
                            schlItems.Add("Total for campus [" & prevSchl.ToString & "]")
                            Me.SumryData.Add(curSchl)
                            Me.SumryData.Add(totCnt)
                            Me.SumryData.Add(-1)
                            Me.SumryData.Add(schlItems.Count - 1)
                        End If
                        Exit For
                    End If
                    If Me.SumryData(idx * 4) = curSchl Then
                        prevSchl += 1
                        totCnt += Me.SumryData((idx * 4) + 1)
                    Else
                        schlItems.Add("Total for campus [" & prevSchl.ToString & "]")
                        ' Four inserts at one position, made in reverse, leave the fields in
                        ' record order. idx then skips the inserted total to the record that
                        ' opened the new school.
                        Me.SumryData.Insert(idx * 4, schlItems.Count - 1)
                        Me.SumryData.Insert(idx * 4, -1)
                        Me.SumryData.Insert(idx * 4, totCnt)
                        Me.SumryData.Insert(idx * 4, curSchl)
                        prevSchl = 1
                        idx += 1
                        curSchl = Me.SumryData(idx * 4)
                        totCnt = Me.SumryData((idx * 4) + 1)
                    End If
                Next
            End If
            Do_Events()

            DB_Access.CloseDataReader(dr)

            ' The header query asks for twice as many rows as there are records, at least 1. Each
            ' record takes one Detail pass, and a separator adds at most one more before it.
            ctr = Me.SumryData.Count \ 4
            If ctr < 1 Then
                ctr = 1
            Else
                ctr *= 2
            End If
            sql_Stmt = "Select top " & ctr.ToString & " Student_Key,"
            If Me.rptNo = 0 Then
                sql_Stmt &= " School_No, School_No, School_No"
                sql_Stmt &= " From Students (Nolock)"
            Else
                sql_Stmt &= " School_No From Students (Nolock)"
            End If
            ctr = Me.ReportData.RetrieveData(1, sql_Stmt)
            ' dr now refers to the report's recordset; the summary reader was closed above.
            dr = Me.ReportData.Recordset   'Grab Header Data
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptCntsList:DataInitialize")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the template for one student and, for sub-report 0, one visit and revision, then runs
    ''' it. Returns the trimmed, non-empty values, with delimited values split into items. On an
    ''' error the items gathered so far are returned; the reader is closed either way.
    ''' </summary>
    Private Function GetListItems(studKy As Integer, vstNo As Integer, revNo As Integer) As List(Of String)
        Dim sql As String = Me.sqlStmt
        Dim lstItem As String = ""
        Dim drItem As SqlClient.SqlDataReader = Nothing

        GetListItems = New List(Of String)
        Try
            Do_Events()

            sql = sql.Replace("XXX", studKy.ToString)
            If Me.rptNo = 0 Then
                sql = sql.Replace("YYY", vstNo.ToString)
                sql = sql.Replace("ZZZ", revNo.ToString)
            End If

            lstItem = ""
            drItem = DB_Access.Run_SQL_Select(NA_Globals.DBType, sql, CommandType.Text, 300)
            If drItem.HasRows Then
                While drItem.Read
                    lstItem = GenDB.drStr(drItem, "lstItems").Trim
                    If lstItem.Length > 0 Then
                        If Me.hasDelim Then
                            ' A value starting with neither [ nor ~ is treated as one ~-delimited
                            ' item: "Ice" becomes "~Ice" and yields Ice. Sub-report 10 always gets
                            ' the prefix, so even bracketed text stays one item.
                            If Me.rptNo = 10 OrElse (Not lstItem.StartsWith("[") AndAlso Not lstItem.StartsWith("~")) Then
                                lstItem = "~" & lstItem
                            End If
                            Call GetListItems.AddRange(ParseListItems(lstItem))
                        Else
                            GetListItems.Add(lstItem)
                        End If
                    End If
                    Do_Events()
                End While
            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptCntsList:GetListItems")
        Finally
            DB_Access.CloseDataReader(drItem)
        End Try
    End Function

    ''' <summary>
    ''' Splits text written as [item] or between ~ marks: "[Ice][Rest]" and "~Ice~Rest" both give
    ''' Ice and Rest. Other characters are skipped one at a time, except for the three visit note
    ''' types or a remainder under 2 characters, where they end parsing.
    ''' </summary>
    Private Function ParseListItems(ByVal strData As String) As List(Of String)
        Dim idx As Integer

        ParseListItems = New List(Of String)
        strData = strData.Trim
        Do While strData.Length > 0
            If strData.StartsWith("[") Then
                ' FindClosingParen gives the index of the matching ], or -1, which stops parsing
                ' and drops the rest.
                idx = FindClosingParen(strData, 0, """", "[]")
                If idx = -1 Then Exit Do

                ' Grab substring between brackets[], excluding.
                ParseListItems.Add(strData.Substring(1, idx - 1))

                ' Stops when ] is the last character; otherwise parsing continues after it.
                If idx >= strData.Length - 1 Then Exit Do
                strData = strData.Substring(idx + 1).Trim
            ElseIf strData.StartsWith("~") Then
                ' Finds the next ~ after the opening one; with none, the item runs to the end of
                ' the text.
                idx = strData.IndexOf("~"c, 1)
                If idx = -1 Then
                    idx = strData.Length
                End If
                ' Grab substring between delimiters, excluding.
                ParseListItems.Add(strData.Substring(1, idx - 1))

                ' A trailing ~ ends parsing, so "~Ice~" stops after Ice. Otherwise the closing ~
                ' is kept as the opening mark of the next item.
                If idx >= strData.Length - 1 Then Exit Do
                strData = strData.Substring(idx).Trim
            Else
                ' Text between bracketed items is skipped a character at a time, so "[A], [B]"
                ' yields A then B.
                If (strData.Length < 2) OrElse "INTERVENTIONS,OBSERVATIONS,EXPLANATIONS".Contains(Me.rptType) Then
                    Exit Do
                Else
                    strData = strData.Substring(1)
                End If
            End If
        Loop
    End Function
End Class
