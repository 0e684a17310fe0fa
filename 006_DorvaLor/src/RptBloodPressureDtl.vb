' Builds the query for blood-pressure visits and prints one detail line per distinct visit date
' and time. ReportStart joins Visit_Special to Visit_Log, adds an optional filter from RptStuf,
' and stores the text in SQL_Statement, or blanks it. Detail_Format relies on that sort order to
' keep only the first row of each date and time.
Option Compare Text
Imports GrapeCity.ActiveReports.SectionReportModel
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports NAV4_DBAcc


Partial Public Class RptBloodPressureDtl
    Inherits NABaseSQLRpt

    Private Sub RptBloodPressureDtl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ' "N/A" or "No_Sub" blank the statement, other text is prefixed with spcl. and joined by
        ' AND, and empty text leaves only the blood-pressure condition.
        Dim Xtra As String = RptStuf.SQL_Stmt_Get(ReportData)
        If Xtra = "N/A" Then
            SQL_Statement = "" : Return
        ElseIf Xtra.Length > 0 Then
            If Xtra = "No_Sub" Then SQL_Statement = "" : Return
            Xtra = " Where spcl." & Xtra & " AND"
        Else : Xtra = " Where"
        End If
        Dim sSQL As String = "Select log.Student_Key, log.Visit_No, log.Visit_Date, log.Time_In, log.School_No,"
        sSQL &= " spcl.Measure_1, spcl.Measure_2, spcl.Notes, spcl.ExtraInfo"
        sSQL &= " FROM Visit_Special as spcl (Nolock)"
        sSQL &= " Left Join Visit_Log as log (Nolock)"
        sSQL &= " On spcl.Student_Key = log.Student_Key"
        sSQL &= " AND spcl.Visit_No = log.Visit_No"
        sSQL &= " AND spcl.Revision_No = log.Revision_No"
        sSQL &= Xtra & " spcl.Visit_Type = 'Blood Pressure'"
        ' Within one date and time, Revision_No desc puts the highest revision first, which is the
        ' row Detail_Format keeps.
        If ReportData.OrderBy.ToLower.Contains("visit_date asc") Then
            sSQL &= " Order By log.Visit_Date Asc, log.Time_In asc, log.Revision_No desc"
        Else : sSQL &= " Order By log.Visit_Date desc, log.Time_In desc, log.Revision_No desc"
        End If
        SQL_Statement = sSQL
    End Sub

#Region " GrpHdrFtr Events "
    ''' <summary>
    ''' Date-and-time key of the last printed row, kept between Format calls to detect consecutive
    ''' duplicates.
    ''' </summary>
    Dim uniQ_changeID As String
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try
            If drSub Is Nothing Then Return
            ' For example, 2024-03-05 with Time_In 930 gives 202403050930.
            Dim sDate As String = drDat(drSub, "Visit_Date").ToString("yyyyMMdd") & drShrt(drSub, "Time_In").ToString("0000")
            ' Skip this row without printing; only rows adjacent in sort order are compared.
            If sDate = uniQ_changeID Then Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord : Return
            uniQ_changeID = sDate : Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
            Dim sDay As String
            Dim dDate As Date = drDat(drSub, "Visit_Date", #1/1/1900#)
            ' Dates at or before 1/3/1900, including the 1/1/1900 default, show placeholders.
            If dDate > #1/3/1900# Then
                ' For example, Tuesday, Mar 5, 2024 splits into Tue and Mar 5, 2024.
                sDate = dDate.ToString("dddd, MMM d, yyyy")
                Dim iBrk As Integer = sDate.IndexOf(","c)
                sDay = sDate.Substring(0, iBrk)
                sDate = sDate.Substring(iBrk + 2)
                If sDay.Length > 3 Then sDay = sDay.Substring(0, 3)
            Else : sDate = "(no date)" : sDay = "(no day)"
            End If
            txt_Date.Text = sDate : txt_Day.Text = sDay
            Dim iTime As Integer = drShrt(drSub, "Time_In", CShort(0))
            txt_Time.Text = FmtTime(iTime)
            Dim iSYS As Integer = drInt(drSub, "Measure_1")
            ' The reading shows as 120 / 80 only when both measures are positive, otherwise blank.
            If iSYS > 0 Then
                sDate = iSYS.ToString
                iSYS = drInt(drSub, "Measure_2")
                If iSYS > 0 Then sDate &= " / " & iSYS.ToString Else sDate = ""
            Else : sDate = ""
            End If
            txt_Pre.Text = sDate
            sDate = drStr(drSub, "ExtraInfo").Trim()
            ' Appending two colons ensures at least three parts, so 118/76:150 yields 118/76, 150
            ' and an empty third value; a part equal to 0 shows blank.
            Dim aBP() As String = (sDate & "::").Split(":"c)
            sDate = aBP(0).Trim
            If sDate = "0" Then sDate = ""
            txt_BP.Text = sDate
            sDate = aBP(1).Trim
            If sDate = "0" Then sDate = ""
            txt_Wt.Text = sDate
            sDate = aBP(2).Trim
            If sDate = "0" Then sDate = ""
            txt_Resp.Text = sDate
            txt_Notes.Text = RemoveStarredText(drStr(drSub, "Notes").Trim).Trim

            Dim StdNum As Integer = drInt(drSub, "Student_Key")
            Dim VstNum As Integer = drShrt(drSub, "Visit_No")
            Dim SclNum As Short = drShrt(drSub, "School_No")
            ' Called once per printed row with that row's student, visit and school.
            Update_RevTbl(StdNum, VstNum, SclNum, ReportData)
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptAsthmaDtl:Detail")
        End Try
    End Sub

#End Region

End Class
