Option Compare Text

Imports NAV4_DBAcc

Partial Public Class RptPulseOxDtl : Inherits NABaseSQLRpt
    Private Sub RptPulseOxDtl_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Dim nam As String = RptStuf.SQL_Stmt_Get(ReportData)
        Dim whereStr As String

        If nam.Length > 0 Then
            ' A source value of "No_Sub" leaves the statement empty.
            If nam = "No_Sub" Then
                SQL_Statement = ""
                Exit Sub
            Else
                ' The value is a condition on spcl, joined to the visit-type filter by AND.
                whereStr = " Where spcl." & nam & " AND"
            End If
        Else
            whereStr = " Where"
        End If

        Dim oSQL As String

        oSQL = "Select log.Student_Key, log.Visit_No, log.Visit_Date, log.School_No,"
        oSQL &= " log.Time_In, spcl.Measure_1, spcl.Measure_2, spcl.ExtraInfo, spcl.MoreData, spcl.Notes"
        oSQL &= " FROM Visit_Special as spcl (Nolock)"
        oSQL &= " Left Join Visit_Log as log (Nolock)"
        oSQL &= " On spcl.Student_Key = log.Student_Key"
        oSQL &= " AND spcl.Visit_No = log.Visit_No"
        oSQL &= " AND spcl.Revision_No = log.Revision_No"

        oSQL &= whereStr & " spcl.Visit_Type = 'Pulse Ox'"

        If ReportData.OrderBy.ToLower.Contains("visit_date asc") Then
            ' Revision_No descending puts the latest revision of a visit first, so the duplicate
            ' check below keeps that one.
            oSQL &= " Order By log.Visit_Date Asc, log.Time_In asc, log.Revision_No desc"
        Else
            oSQL &= " Order By log.Visit_Date desc, log.Time_In desc, log.Revision_No desc"
        End If

        SQL_Statement = oSQL
    End Sub

    ' A Field for duplication keys is defined for the Detail Section
    Dim dupKy As String

    ' This event is raised for each row of the DataSource.
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Try
            If (drSub Is Nothing) Then Exit Sub

            ' Certain times there can be multiple lines for each Sub-Report record
            ' Test If this record has the same key as the last one to avoid this 
            Dim txt As String = GenDB.drDat(drSub, "Visit_Date").ToString("yyyyMMdd") & GenDB.drShrt(drSub, "Time_In").ToString("0000")
            ' A repeated key skips the fields and Update_RevTbl, so each visit is logged once.
            If txt = dupKy Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
                Exit Sub
            End If
            dupKy = txt

            LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

            Dim dDate As Date = GenDB.drDat(drSub, "Visit_Date", #1/1/1900#)
            txt = "(no date)"
            Dim dDay As String = "(no day)"
            ' The default of 1/1/1900 and dates up to 1/3/1900 show as no date.
            If (dDate > #1/3/1900#) Then
                txt = dDate.ToString("dddd, MMM d, yyyy")
                Dim Ix As Integer = txt.IndexOf(","c)
                dDay = txt.Substring(0, Ix)
                ' The +2 skips the comma and the space after the weekday.
                txt = txt.Substring(Ix + 2)
            End If
            txt_Date.Text = txt
            txt_Day.Text = dDay

            Dim iLng As Integer = GenDB.drShrt(drSub, "Time_In", 0S)
            txt_Time.Text = SharedFns.FmtTime(iLng)

            iLng = GenDB.drInt(drSub, "Measure_1")
            txt = ""
            ' A zero or negative reading prints blank.
            If (iLng > 0) Then txt = iLng.ToString
            txt_Pre.Text = txt

            iLng = GenDB.drInt(drSub, "Measure_2")
            txt = ""
            If (iLng > 0) Then txt = iLng.ToString
            dDay = GenDB.drStr(drSub, "MoreData").Trim
            ' MoreData follows a slash, as in "98/RA", or stands alone if Measure_2 is blank.
            If (dDay.Length > 0) Then txt &= If(txt.Length > 0, "/", "") & dDay
            txt_Post.Text = txt

            txt_Resp.Text = GenDB.drStr(drSub, "ExtraInfo").Trim

            txt_Notes.Text = Share_Rpts.RemoveStarredText(GenDB.drStr(drSub, "Notes").Trim).Trim

            Share_Rpts.Update_RevTbl(GenDB.drInt(drSub, "Student_Key"), GenDB.drShrt(drSub, "Visit_No"),
                          GenDB.drShrt(drSub, "School_No"), ReportData)

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptAsthmaDtl:Detail")
        End Try
    End Sub
End Class
