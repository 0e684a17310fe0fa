' Builds a privacy report with one page per visit log entry and a detail subreport for each.
' DataInitialize rewrites the report's SQL, loads the visit logs and keeps only the highest
' revision for each student and visit pair in vsts. It also creates the subreport. Detail_Format
' then walks vsts with a counter that persists between calls. For each entry it fills the text
' boxes and hands the subreport the entry's student key and visit number. DataInitialize must
' therefore run before any Detail_Format call.
Imports GrapeCity.ActiveReports.Document.Section
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts
Public Class RptVisit_Privacy
    Inherits NABaseRpt
    Dim vsts As Visit_Logs
    Dim rpt As RptPrivacyDtl
    Private Sub RptVisit_Privacy_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        Try
            'load required data for report
            Dim s = ReportData.GetSQLStatement(1)
            ' The search for " From " is case-sensitive; if it is not found, the statement is used
            ' unchanged.
            Dim cnt As Integer = s.IndexOf(" From ")
            If cnt > -1 Then
                If s.Contains("vwHighest_Revno") Then
                    ' When the highest-revision view is part of the query, only the visit log
                    ' table's columns are selected, through its abbreviation.
                    s = "Select " & Table_Abbr("Visit_Log") & ".*" & s.Substring(cnt)
                Else
                    s = "Select *" & s.Substring(cnt)
                End If
            End If

            'load Visit_Log data using this selectstring
            Dim vls As New Visit_Logs
            vsts = New Visit_Logs
            cnt = vls.Load_col(s)

            'keep only highest revision_No for each Student_Key/Visit_No
            Dim keys As New List(Of String)
            Dim k As String
            Dim ndx As Integer
            Dim vsttmp As Visit_Log
            ' keys and vsts grow in step, so an index into keys is also the index of that pair's
            ' entry in vsts. For example, rows (5, 2, rev 1) and then (5, 2, rev 3) first add key
            ' "5_2" with a copy of the rev 1 row. The rev 3 row then replaces it.
            For Each v In vls
                k = v.Student_Key.ToString & "_"
                k += v.Visit_No.ToString
                ndx = keys.IndexOf(k)
                If ndx > -1 Then
                    If v.Revision_No > vsts.Item(ndx).Revision_No Then
                        vsts.Item(ndx) = v
                    End If
                Else
                    keys.Add(k)
                    vsttmp = New Visit_Log
                    Visit_Logs.Copy(v, vsttmp)
                    vsts.Add(vsttmp)
                    vsttmp = Nothing
                End If
            Next
            ReportData.callingForm.Progress = vsts.Count
            vls.Clear()
            vls = Nothing

            revs = New Visit_Reviews

            rpt = New RptPrivacyDtl
            PrivacyDtl.Report = rpt

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptVisit_Privacy:DataInitialize")
        End Try

    End Sub
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format

        Try
            ' The counter keeps its value across Format calls, so each call shows the next entry.
            Static row As Integer
            If row >= vsts.Count Then
                Me.StopReading = True
            Else
                ' A page break goes before every entry except the first, which puts each visit on
                ' its own page.
                If row > 0 Then
                    Me.Detail.NewPage = GrapeCity.ActiveReports.SectionReportModel.NewPage.Before
                End If


                Dim v = vsts.Item(row)

                'Student Name
                Dim s As String
                studlst_All.Clear()
                ' The name is looked up in order: the student list, then staff with " (staff)"
                ' appended, then the school number as "Administration". If none matches, the name
                ' is left blank.
                Dim ndx = studlst_All.Load_col("Student_Key = " & v.Student_Key.ToString)
                If ndx > 0 Then
                    s = studlst_All.Item(0).Student_Name
                Else
                    ndx = Teacherlst_All.Get_Index(v.Student_Key)
                    If ndx >= 0 Then
                        s = Teacherlst_All.Item(ndx).FullName
                        s += " (staff)"
                    ElseIf v.Student_Key = Lcl_School.School_No Then
                        s = "Administration"
                    Else
                        s = ""
                    End If
                End If
                txt_StudentName.Text = s

                'date
                'allow for invalid dates: should happen only for revnos > 1. 
                If v.Visit_Date < #1/3/1900# Then
                    txt_Date.Text = ""

                Else
                    txt_Date.Text = v.Visit_Date.ToString("M/dd/yy")
                End If

                'time in and out
                If v.Time_In < 1 Then
                    txt_TimeIn.Text = ""
                Else
                    txt_TimeIn.Text = FmtTime(CInt(v.Time_In))
                End If

                If v.Time_Out < 1 Then
                    txt_TimeOut.Text = ""
                Else
                    txt_TimeOut.Text = FmtTime(CInt(v.Time_Out))
                End If

                txt_VType.Text = v.Visit_Type
                ' These two values tell the subreport which visit's details to show.
                rpt.Student_Key = v.Student_Key
                rpt.Visit_No = v.Visit_No
                v = Nothing

            End If
            row += 1
            ' Checking again after advancing stops reading right after the last entry, with no
            ' extra empty pass.
            If row >= vsts.Count Then
                Me.StopReading = True
            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptVisit_Privacy:Detail")
        End Try

    End Sub

End Class
