' Builds a per-student report from the user's selection and, for each new student or record group,
' attaches one of several detail sub-reports chosen by ReportData.SubReportNo. ReportStart runs
' the selection once, ordered by student, and records for each group its student key, a comma list
' of its IHP or visit numbers and, for medications, a student-and-medication key. Detail_Format
' looks those lists up by the current row's key and skips keys it has already handled. It runs a
' second query for each new key and fills the student labels and sub-report only when that query
' finds rows. FetchData and PageHeader_Format share Cur_Stud_Name, and Parse_VisitDates gives the
' medication sub-report its date range.
Option Compare Text

Imports System.Data.SqlClient
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns


Public Class RptGeneric

  ''' <summary>
  ''' Created in ReportStart for every sub-report except 5 and 9. Detail_Format loads it with each
  ''' group's Visit_Special rows and uses what Load_col returns as the row count, where zero means
  ''' nothing is printed.
  ''' </summary>
  Dim spcls As Visit_Spcls
  Dim Cur_Stud_Name As String

  ''' <summary>
  ''' Parallel lists filled in row order by ReportStart: entry i of studCol is a student key and
  ''' entry i of vstCol is the comma list of that group's IHP or visit numbers, for example "4, 6,
  ''' 9".
  ''' </summary>
  Dim studCol As List(Of Int32)
  Dim vstCol As List(Of String)
  ''' <summary>
  ''' Filled only for sub-report 5, with one entry per group, kept parallel to vstCol. Student 42
  ''' with Med_Key 3 and Med_No 7 gives "42.307", the same key Detail_Format builds, so its index
  ''' leads to the group's visit list.
  ''' </summary>
  Dim mKyCol As List(Of String)   'used for Meds

  Private Sub RptGeneric_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

    Dim cmd As String
    Dim selNo As String
    Dim tblAbbr As String
    Dim ordTrm As String
    Dim cmdIdx As Int32
    Dim flds_dr As SqlDataReader = Nothing
    Dim Stud_Key As Int32
    Dim selStud As Int32
    Dim CrMed_No As Int32
    Dim PrMed_No As Int32
    Dim CrMed_Key As Int16
    Dim ColHasIt As Boolean
    Dim colNum As Int32

    Try

      Me.ShowRecordCount = False

      cmd = ReportData.GetSQLStatement(1)

      ' The selection's own sort is cut off so the order term chosen below can be appended
      ' instead.
      cmdIdx = cmd.IndexOf("Order By")
      If (cmdIdx > -1) Then cmd = cmd.Substring(0, cmdIdx).Trim

      ' Each order term starts with Student_Key so a student's rows arrive together; the grouping
      ' loop below only merges adjacent rows.
      If (ReportData.SubReportNo = 9) Then
        tblAbbr = Table_Abbr("IHPs")
        ordTrm = "Order By " + tblAbbr + ".Student_Key, " + tblAbbr + ".IHP_No"
      ElseIf (ReportData.SubReportNo = 5) Then
        tblAbbr = Table_Abbr("Visit_Meds")
        ordTrm = "Order By " + tblAbbr + ".Student_Key, " + tblAbbr + ".Med_Key, " +
                             tblAbbr + ".Med_No, " + tblAbbr + ".Visit_No asc"
        ' Keeps the where text so Detail_Format can later hand it to Parse_VisitDates for the
        ' medication date range.
        ReportData.BodyText = ReportData.sqlClause_Where_Delim
      ElseIf (ReportData.SubReportNo = 12) Then
        tblAbbr = Table_Abbr("Visit_Log")
        ordTrm = "Order By " + tblAbbr + ".Student_Key, " + tblAbbr + ".Visit_No"
        ' Sub-report 12 moves the teacher label and student name up to the first line and hides
        ' ID, birth date and gender.
        Me.lbl_Dtl2.Text = "Teacher Name:"
        Me.lbl_Dtl2.Top = Me.lbl_Dtl1.Top
        Me.lbl_StudName.Top = Me.lbl_StudID.Top
        Me.SubRptDtl.Top = Me.lbl_Dtl5.Top
        Me.lbl_Dtl1.Visible = False
        Me.lbl_StudID.Visible = False
        Me.lbl_Dtl4.Visible = False
        Me.lbl_DOB.Visible = False
        Me.lbl_Dtl5.Visible = False
        Me.lbl_Gender.Visible = False
      Else
        tblAbbr = Table_Abbr("Visit_Log")
        ordTrm = "Order By " + tblAbbr + ".Student_Key, " + tblAbbr + ".Visit_No"
      End If

      cmdIdx = cmd.IndexOf(" Distinct ")
      ' Only a Distinct near the start of the statement, as in a SELECT DISTINCT, is passed to
      ' DistinctWithSort together with the order term.
      If ((cmdIdx > -1) AndAlso (cmdIdx < 10)) Then cmd = DistinctWithSort(cmd, ordTrm)

      cmd += " " + ordTrm

      flds_dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, cmd)   'get list of row ids that meet selection criteria

      ' Sentinels, so the first row starts a new group unless its keys happen to equal them.
      Stud_Key = -999
      PrMed_No = -999
      Me.Cur_Stud_Name = ""

      Me.studCol = New List(Of Int32)                 'will contain student_keys
      Me.vstCol = New List(Of String)                 'will contain corresponding IHP_nos or Visit_nos
      Me.mKyCol = New List(Of String)                 'will contain student_keys.med_key.  Meds only

      If (flds_dr.HasRows = True) Then
        While flds_dr.Read
          selStud = drInt(flds_dr, "Student_Key")

          If (ReportData.SubReportNo = 5) Then      '   meds
            CrMed_Key = drShrt(flds_dr, "Med_Key")
            CrMed_No = drInt(flds_dr, "Med_No")
            ' Med_Key and Med_No are folded into one number, so Med_Key 3 and Med_No 7 give 307.
            ' PrMed_No is updated on every row, so the comparison is always with the row just
            ' read.
            ColHasIt = ((CrMed_Key * 100) + CrMed_No = PrMed_No)
            PrMed_No = (CrMed_Key * 100) + CrMed_No
          Else
            ColHasIt = True
          End If

          ' A row continues the last group only when the student is unchanged and, for
          ' medications, the medication is unchanged. Otherwise it opens a new entry in every list
          ' in use.
          If (ColHasIt = True) AndAlso (Stud_Key = selStud) Then
            colNum = Me.vstCol.Count - 1
            cmd = Me.vstCol(colNum)
            If (ReportData.SubReportNo = 9) Then selNo = drShrt(flds_dr, "IHP_No").ToString Else selNo = drShrt(flds_dr, "Visit_No").ToString
            ' A number is appended only when the group's text does not already contain it.
            If (cmd.Contains(selNo) = False) Then
              cmd += ", " + selNo
              Me.vstCol(colNum) = cmd
            End If
          Else
            Stud_Key = selStud
            Me.studCol.Add(selStud)
            If (ReportData.SubReportNo = 9) Then
              Me.vstCol.Add(drShrt(flds_dr, "IHP_No").ToString)
            Else
              Me.vstCol.Add(drShrt(flds_dr, "Visit_No").ToString)
              If (ReportData.SubReportNo = 5) Then
                Me.mKyCol.Add(Stud_Key.ToString + "." + ((CrMed_Key * 100) + CrMed_No).ToString)
              End If
            End If
          End If

        End While
      End If

      ' Sub-report 9 clears rpt_IHPnns, medications need neither, and every other sub-report gets
      ' a fresh Visit_Spcls.
      If (ReportData.SubReportNo = 9) Then
        rpt_IHPnns.Clear()
      ElseIf (ReportData.SubReportNo <> 5) Then
        Me.spcls = New Visit_Spcls
      End If

    Catch ex As Exception
      Err_Hndler(ex, ReportData.UserCancelled, "RptGeneric:ReportStart")
    Finally
      ' Runs on success and on error, so the reader is closed either way.
      DB_Access.CloseDataReader(flds_dr)
    End Try

  End Sub

  Private Sub RptGeneric_FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs) Handles MyBase.FetchData
    '  uses FetchData because it fires once before PageStart so that fields will be previously loaded for PhyTher
    '   and there is a PageStart per student.  Also, a ReportStart will not be raised until page data is fetched.

    Static past_1st As Boolean = False
    Dim firstName As String
    Dim lastName As String
    Dim midInit As String

    ' A Static local belongs to this report instance, so the name is read only on the first fetch
    ' and the first page header has a name to show.
    If (past_1st = False) Then
      past_1st = True

      Try
        lastName = drStr(dr, "Last_Name").Trim
        firstName = drStr(dr, "First_Name").Trim
        midInit = drStr(dr, "Middle_Initial").Trim
        Cur_Stud_Name = Bld_Name(lastName, firstName, midInit)

      Catch ex As Exception
        Err_Hndler(ex, ReportData.UserCancelled, "RptGeneric:FetchData")
      End Try
    End If

  End Sub

  Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.Format

    ' Shows whatever name FetchData or the latest printed Detail left in Cur_Stud_Name.
    lbl_StudentName.Text = Cur_Stud_Name

  End Sub

  Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

    Dim tempStr As String

    '   this routine must be called for every record read.   this is why NewPage & LayoutAtion values are reset below
    '   screening can only be done every-time

    Static vstCnt As Int32 = 0
    Static pvKeys As New List(Of String)
    Static cur_Stud_cnt As Int32
    Static cur_Stud_Key As Int32
    Dim wrkStr As String
    Dim iRow As Int32
    Dim Stud_Key As Int32
    Dim wrkStr2 As String
    Dim noClause As String = ""

    Try
      If (Me.dr Is Nothing) Then Return

      Stud_Key = drInt(dr, "Student_Key")
      ' The key is the student alone, or "student.IHP_No" for 9, or "student.combined medication
      ' number" for 5, matching the keys built in ReportStart.
      wrkStr = Stud_Key.ToString

      If (Me.ReportData.SubReportNo = 9) Then
        wrkStr += "." + drShrt(dr, "IHP_No").ToString
      ElseIf (Me.ReportData.SubReportNo = 5) Then
        wrkStr += "." + ((drShrt(dr, "Med_Key") * 100) + drInt(dr, "Med_No")).ToString
      End If

      ' A key that was already handled gets NextRecord only, so its student and detail are not
      ' printed again.
      If (pvKeys.Contains(wrkStr) = True) Then        '   if student/record already printed, don't print again
        Me.LayoutAction = LayoutAction.NextRecord
        Me.Detail.NewPage = NewPage.None
      Else
        vstCnt += 1
        pvKeys.Add(wrkStr)

        Me.LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
        ' IndexOf returns the student's first group, which is enough for every sub-report but 5;
        ' that one looks up mKyCol below instead.
        iRow = Me.studCol.IndexOf(Stud_Key)

        '  determine is specials exist for this student/visit or keep going.   go to next row of that if no specials
        If (iRow < 0) OrElse (iRow >= Me.vstCol.Count) Then
          ' iRow is then used as a row count, so zero here means the record is skipped.
          iRow = 0                                                '  if not found or out of range, nothing to print
        ElseIf (Me.ReportData.SubReportNo = 9) Then
          ' Each repeat of the same student moves one place along that student's comma list of IHP
          ' numbers.
          If (cur_Stud_Key = Stud_Key) Then
            cur_Stud_cnt += 1
          Else
            cur_Stud_Key = Stud_Key
            cur_Stud_cnt = 0
          End If
          ' With "4, 6, 9" and cur_Stud_cnt 1, this gives "6" and then "IHP_No = 6".
          noClause = Me.vstCol(iRow).Split(Chr(44))(cur_Stud_cnt).Trim
          noClause = "IHP_No = " + noClause
          wrkStr = "SELECT Count(*) FROM IHPs (Nolock)" +
            " Where Student_Key = " + Stud_Key.ToString +
            " And " + noClause
          wrkStr = DB_Access.ScalarResult(NA_Globals.DBType, wrkStr)
          iRow = ParseInt(wrkStr)

        ElseIf (Me.ReportData.SubReportNo = 5) Then     '   meds
          ' iRow briefly holds the group's index in mKyCol, which is also its index in vstCol,
          ' before it is overwritten with the count.
          iRow = mKyCol.IndexOf(wrkStr)
          noClause = "Visit_No In(" + Me.vstCol(iRow) + ")"

          wrkStr = "SELECT Count(*) FROM Visit_Meds as Vmd (Nolock) Left Join Visit_Log as VL (Nolock)"
          wrkStr += " On Vmd.Student_Key = VL.Student_Key"
          wrkStr += " And Vmd.Visit_No = VL.Visit_No"
          wrkStr += " And Vmd.Revision_No = VL.Revision_No"

          wrkStr += " Where Vmd.Student_Key = " + Stud_Key.ToString
          wrkStr += " And Vmd." + noClause
          wrkStr += " And Vmd.Med_Key > 0"

          wrkStr = DB_Access.ScalarResult(NA_Globals.DBType, wrkStr)
          iRow = ParseInt(wrkStr)

        Else
          noClause = "Visit_No In(" + Me.vstCol(iRow) + ")"

          wrkStr = "SELECT * FROM Visit_Special as VSp (Nolock) Left Join Visit_Log as VL (Nolock)"
          wrkStr += " On VSp.Student_Key = VL.Student_Key"
          wrkStr += " And VSp.Visit_No = VL.Visit_No"

          wrkStr += " Where VSp.Student_Key = " + Stud_Key.ToString
          wrkStr += " And Vsp." + noClause
          wrkStr += " And VSp.Visit_Type = '"
          If (Me.ReportData.SubReportNo = 0) Then
            wrkStr += "Asthma'"
          ElseIf (Me.ReportData.SubReportNo = 1) Then
            wrkStr += "Diabetes'"
          ElseIf (Me.ReportData.SubReportNo = 2) OrElse (Me.ReportData.SubReportNo = 12) Then
            wrkStr += "Blood Pressure'"
          ElseIf (Me.ReportData.SubReportNo = 3) Then
            wrkStr += "Pulse Ox'"
          ElseIf (Me.ReportData.SubReportNo = 4) Then
            ' Removing the last three characters "= '" leaves "VSp.Visit_Type " followed by
            ' "IN('Bowel', 'Urinary')".
            wrkStr = wrkStr.Substring(0, wrkStr.Length - 3) + "IN('Bowel', 'Urinary')"
          Else
            wrkStr += "Unknown'"
          End If

          ' The specials follow the selection's direction: ascending by visit date when it asks
          ' for that, otherwise newest visit first.
          If (Me.ReportData.OrderBy.ToLower.Contains("visit_date asc") = True) Then
            wrkStr += " Order By VL.Visit_Date Asc, VL.Revision_No desc, VL.Visit_Type"
          Else
            wrkStr += " Order By VL.Visit_No desc, VL.Revision_No desc, VL.Visit_Type"
          End If

          iRow = Me.spcls.Load_col(wrkStr)

        End If

        ' With no matching rows, the layout action becomes PrintSection alone, which the check
        ' after this block detects to pass "No_Sub".
        If (iRow = 0) Then
          Me.LayoutAction = LayoutAction.PrintSection
          Me.Detail.NewPage = NewPage.None
        Else
          ' The first new key prints without a page break. vstCnt counts empty groups too, so a
          ' later group still breaks even if every earlier one was empty.
          If (vstCnt > 1) Then Me.Detail.NewPage = NewPage.Before
          Me.lbl_StudID.Text = drStr(dr, "Student_ID").Trim

          tempStr = drStr(dr, "Last_Name").Trim
          wrkStr = drStr(dr, "First_Name").Trim
          wrkStr2 = drStr(dr, "Middle_Initial").Trim
          Me.Cur_Stud_Name = Bld_Name(tempStr, wrkStr, wrkStr2)

          Me.lbl_StudName.Text = " " + Me.Cur_Stud_Name + " "
          ' Birth dates before the threshold are blanked to twelve spaces, the same width used for
          ' a missing gender.
          If (drDat(dr, "Date_of_Birth") < #1/3/1900#) Then
            wrkStr = Space(12)
          Else
            wrkStr = " " + drDat(dr, "Date_of_Birth").ToString("M/dd/yy")
          End If
          Me.lbl_DOB.Text = wrkStr

          tempStr = drStr(dr, "Gender")
          If (tempStr = "M") OrElse (tempStr = "m") Then
            wrkStr = " Male "
          ElseIf (tempStr = "F") OrElse (tempStr = "f") Then
            wrkStr = " Female "
          Else                                                          '   if no gender, space out to accomodate bottom line
            wrkStr = Space(12)
          End If
          Me.lbl_Gender.Text = wrkStr

          ' noClause already holds "IHP_No = n" or "Visit_No In(...)". Only the table alias
          ' prefix differs for each sub-report.
          wrkStr = "Student_Key = " + Stud_Key.ToString
          If (Me.ReportData.SubReportNo = 9) Then
            wrkStr += " And " + noClause
          ElseIf (Me.ReportData.SubReportNo = 5) Then
            wrkStr += " And Vmd." + noClause
          Else
            wrkStr += " And spcl." + noClause
          End If

          SQL_Stmt_Set(Me.ReportData, wrkStr)

          ' The previous group's sub-report is dropped first, so a SubReportNo with no branch
          ' below leaves the control empty.
          Me.SubRptDtl.Report = Nothing
          If (ReportData.SubReportNo = 0) Then
            Dim sub_rpt As New RptAsthmaDtl
            sub_rpt.ReportData = Me.ReportData
            Me.SubRptDtl.Report = sub_rpt
          ElseIf (ReportData.SubReportNo = 1) Then
            Dim sub_rpt As New RptDiabetesDtl
            sub_rpt.ReportData = Me.ReportData
            Me.SubRptDtl.Report = sub_rpt
          ElseIf (ReportData.SubReportNo = 2) OrElse (ReportData.SubReportNo = 12) Then
            Dim sub_rpt As New RptBloodPressureDtl
            sub_rpt.ReportData = Me.ReportData
            Me.SubRptDtl.Report = sub_rpt
          ElseIf (ReportData.SubReportNo = 3) Then
            Dim sub_rpt As New RptPulseOxDtl
            sub_rpt.ReportData = Me.ReportData
            Me.SubRptDtl.Report = sub_rpt
          ElseIf (ReportData.SubReportNo = 4) Then
            Dim sub_rpt As New RptOutputDtl
            sub_rpt.ReportData = Me.ReportData
            Me.SubRptDtl.Report = sub_rpt
          ElseIf (ReportData.SubReportNo = 5) Then      '   meds
            Dim sub_rpt As New RptMedCntAudit
            sub_rpt.ReportData = Me.ReportData
            sub_rpt.Student_Key = Stud_Key
            ' Parse_VisitDates reads the where text that ReportStart stored in BodyText and
            ' returns the start and end of the Visit_Date range as strings.
            tempStr = ReportData.BodyText
            Parse_VisitDates(tempStr, wrkStr, wrkStr2)
            sub_rpt.Start_Date = CDate(wrkStr)
            sub_rpt.End_Date = CDate(wrkStr2)
            ' An end date later than today is replaced with the fixed early date on this line
            ' before being passed on.
            If (sub_rpt.End_Date > Date.Today) Then sub_rpt.End_Date = #1/1/1900#
            sub_rpt.Med_Key = drShrt(dr, "Med_Key")
            sub_rpt.Med_No = drInt(dr, "Med_No")

            Me.SubRptDtl.Report = sub_rpt

          ElseIf (Me.ReportData.SubReportNo = 9) Then
            Dim sub_rpt As New RptNicNocDtl
            sub_rpt.ReportData = Me.ReportData
            Me.SubRptDtl.Report = sub_rpt
          End If

        End If

      End If
      ' Only the no-rows case leaves LayoutAction equal to PrintSection alone, so only those
      ' records get "No_Sub".
      If (Me.LayoutAction = LayoutAction.PrintSection) Then SQL_Stmt_Set(Me.ReportData, "No_Sub")

      Do_Events()

    Catch ex As Exception
      Err_Hndler(ex, ReportData.UserCancelled, "RptGeneric:Detail")
    End Try
  End Sub

  ''' <summary>
  ''' Finds the first pipe-separated item that mentions VISIT_DATE, turns its condition into
  ''' inclusive from and to date strings, and returns them through the ByRef arguments.
  ''' </summary>
  Private Sub Parse_VisitDates(ByVal inpStr As String, ByRef fromDat As String, ByRef toDat As String)
    Dim dtStr As String
    Dim itm_P As Int32
    Dim parms() As String
    Dim dtSet As String
    Dim wrk() As String

    ' Defaults used when no Visit_Date condition is found: a fixed early start and an end of
    ' tomorrow.
    fromDat = "1/1/1970"
    toDat = Date.Today.AddDays(1).ToString("MM/dd/yy")

    wrk = StrDeb(inpStr).Split(Chr(124))
    For itm_P = 0 To wrk.GetUpperBound(0)                 '   get the filed and operator
      dtSet = wrk(itm_P).ToUpper
      If (dtSet.Contains("VISIT_DATE") = True) Then

        ' For "VL.VISIT_DATE BETWEEN 'A' AND 'B'", the text after BETWEEN splits on spaces into
        ' 'A', AND and 'B', so items 0 and 2 are the bounds once the quotes are removed.
        If (dtSet.Contains("BETWEEN") = True) Then
          dtStr = StrDeb(dtSet.Substring(7 + dtSet.IndexOf("BETWEEN")))
          parms = StrDeb(dtStr).Split(Chr(32))                    '   space
          fromDat = parms(0).Replace(Chr(39), "")
          toDat = parms(2).Replace(Chr(39), "")
          Exit For
        End If

        ' A strict ">" moves the start one day later so the result is an inclusive bound, while
        ' ">=" is used as written. Testing this before "=" keeps ">=" from being read as equality.
        If (dtSet.Contains(">") = True) Then
          dtStr = dtSet.Substring(1 + dtSet.IndexOf(">"))
          If (dtStr.StartsWith("=") = True) Then
            parms = StrDeb(dtStr.Substring(1)).Split(Chr(32))                    '   space
            fromDat = parms(0).Replace(Chr(39), "")
          Else
            parms = StrDeb(dtStr).Split(Chr(32))                    '   space
            fromDat = CDate(parms(0).Replace(Chr(39), "")).AddDays(1).ToString("MM/dd/yy")
          End If
          Exit For
        End If

        ' Works like the ">" case: a strict "<" ends one day earlier and "<=" is kept as written.
        If (dtSet.Contains("<") = True) Then
          dtStr = dtSet.Substring(1 + dtSet.IndexOf("<"))
          If (dtStr.StartsWith("=") = True) Then
            parms = StrDeb(dtStr.Substring(1)).Split(Chr(32))                    '   space
            toDat = parms(0).Replace(Chr(39), "")
          Else
            parms = StrDeb(dtStr).Split(Chr(32))                    '   space
            toDat = CDate(parms(0).Replace(Chr(39), "")).AddDays(-1).ToString("MM/dd/yy")
          End If
          Exit For
        End If

        ' A plain equality gives a one-day range with the same from and to dates.
        If (dtSet.Contains("=") = True) Then
          dtStr = dtSet.Substring(1 + dtSet.IndexOf("="))
          parms = StrDeb(dtStr).Split(Chr(32))                    '   space
          fromDat = parms(0).Replace(Chr(39), "")
          toDat = fromDat
        End If
        ' Only the first item that mentions VISIT_DATE is examined, even when none of its
        ' operators matched.
        Exit For
      End If
    Next

  End Sub

End Class
