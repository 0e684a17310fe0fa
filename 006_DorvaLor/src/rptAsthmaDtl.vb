' Prints one line per asthma visit, showing its date, day, time, two measures and notes.
' ReportStart builds the SQL from the report's filter and sort choice, and Detail_Format then
' fills each detail row. Rows are ordered by date, time and descending revision, and Detail_Format
' skips any row whose date and time match the row before it, so only the highest revision of each
' visit prints. With Option Compare Text, string equality tests such as the "No_Sub" check are
' case-insensitive.
Option Compare Text

Public Partial Class RptAsthmaDtl

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Private Sub RptAsthmaDtl_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
    Dim lsWhere, lsSql As String
    lsSql = RptStuf.SQL_Stmt_Get(ReportData)
    If lsSql.Length > 0 Then
      ' A "No_Sub" filter leaves the statement empty and skips the query build.
      If lsSql = "No_Sub" Then
        SQL_Statement = ""
        Exit Sub
      End If
      ' A filter fragment F becomes " Where spcl.F AND", which the asthma condition below
      ' completes.
      lsWhere = " Where spcl." & lsSql & " AND"
    Else
      lsWhere = " Where"
    End If

    lsSql = "Select Distinct log.Student_Key, log.Visit_No, log.Revision_No, log.School_No,"
    lsSql &= " log.Visit_Date, log.Time_In, spcl.Measure_1, spcl.Measure_2, spcl.Notes"
    lsSql &= " FROM Visit_Special as spcl (Nolock)"
    lsSql &= " Left Join Visit_Log as log (Nolock)"
    lsSql &= " On spcl.Student_Key = log.Student_Key"
    lsSql &= " AND spcl.Visit_No = log.Visit_No"
    lsSql &= " AND spcl.Revision_No = log.Revision_No"
    lsSql &= lsWhere & " spcl.Visit_Type = 'Asthma'"
    'Sort order
    If ReportData.OrderBy.ToLower.Contains("visit_date asc") Then
      lsSql &= " Order By log.Visit_Date Asc, log.Time_In asc, log.Revision_No desc"
    Else
      lsSql &= " Order By log.Visit_Date desc, log.Time_In desc, log.Revision_No desc"
    End If
    SQL_Statement = lsSql

  End Sub

  Private msOldVstDt As String
  Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
    Try
      ' drSub holds the current row; without one, the section's LayoutAction is left unchanged.
      If drSub Is Nothing Then Exit Sub

      ' The key is the date plus the time padded to four digits, so a time of 930 adds "0930".
      Dim lsDt As String = NAV4_DBAcc.GenDB.drDat(drSub, "Visit_Date").ToString("yyyyMMdd") & _
          NAV4_DBAcc.GenDB.drShrt(drSub, "Time_In").ToString("0000")
      If msOldVstDt = lsDt Then
        Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
        Exit Sub
      Else
        msOldVstDt = lsDt
        Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
      End If

      Dim ldDte As Date = NAV4_DBAcc.GenDB.drDat(drSub, "Visit_Date", #1/1/1900#)
      Dim lsDay As String
      Dim lnPos As Integer
      ' A date no later than 1/3/1900, including the 1/1/1900 default, counts as missing.
      If ldDte > #1/3/1900# Then
        lsDt = ldDte.ToString("dddd, MMM d, yyyy")
        lnPos = lsDt.IndexOf(","c)
        ' Splits at the first comma: the weekday comes before it, and the text after the comma and
        ' space is kept.
        lsDay = lsDt.Substring(0, lnPos)
        lsDt = lsDt.Substring(lnPos + 2)
      Else
        lsDt = "(no date)" : lsDay = "(no day)"
      End If

      txt_Date.Text = lsDt : txt_Day.Text = lsDay
      lnPos = NAV4_DBAcc.GenDB.drShrt(drSub, "Time_In", 0)
      txt_Time.Text = NAV4_DBAcc.SharedFns.FmtTime(lnPos)

      lnPos = NAV4_DBAcc.GenDB.drInt(drSub, "Measure_1")
      ' Zero or negative measures show blank.
      If lnPos > 0 Then
        lsDt = lnPos.ToString
      Else
        lsDt = ""
      End If
      txt_Pre.Text = lsDt

      lnPos = NAV4_DBAcc.GenDB.drInt(drSub, "Measure_2")
      If lnPos > 0 Then
        lsDt = lnPos.ToString
      Else
        lsDt = ""
      End If
      txt_Post.Text = lsDt

      txt_Notes.Text = Share_Rpts.RemoveStarredText(NAV4_DBAcc.GenDB.drStr(drSub, "Notes").Trim).Trim
      Share_Rpts.Update_RevTbl(NAV4_DBAcc.GenDB.drInt(drSub, "Student_Key"), NAV4_DBAcc.GenDB.drShrt(drSub, "Visit_No"), _
                               NAV4_DBAcc.GenDB.drShrt(drSub, "School_No"), Me.ReportData)
    Catch ex As Exception
      RptStuf.Err_Hndler(ex, Me.ReportData.UserCancelled, "RptAsthmaDtl:Detail")
    End Try
  End Sub

End Class
