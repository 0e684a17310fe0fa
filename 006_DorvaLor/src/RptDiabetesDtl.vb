' Builds a SQL query for diabetes-type special visits joined to their visit log rows, then formats
' each returned row into the report's detail section. The report-start handler sets SQL_Statement
' from a filter supplied by RptStuf and the requested sort order. Detail_Format then reads the
' current row through drSub, prints one row per visit and fills the date, time, blood-sugar,
' ketone and notes boxes. Get_Meds reuses the one Visit_Meds list made at report start to append
' medication lines to the notes. Option Compare Text makes string equality here case-insensitive,
' including the "No_Sub" check and the group-key comparison.
Option Compare Text

Imports NAV4_DBAcc

Public Class RptDiabetesDtl

  ''' <summary>
  ''' Created in ReportStart and shared by every Get_Meds call, which clears it before each load, so
  ''' it must exist before Detail_Format runs.
  ''' </summary>
  Private vMeds As Visit_Meds

  Private Sub RptDiabetesDtl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
    Dim sSql As String, sqlWhere As String

    Try
      vMeds = New Visit_Meds()

      sqlWhere = RptStuf.SQL_Stmt_Get(ReportData)
      ' An empty filter leaves " Where" so the Visit_Type test follows directly; a real filter
      ' gets a "spcl." prefix and a trailing AND, so it must name a Visit_Special column.
      If sqlWhere.Length > 0 Then
        If sqlWhere = "No_Sub" Then
          SQL_Statement = ""
          ' Leaving SQL_Statement empty and returning early means the report has no query to run.
          Exit Sub
        Else : sqlWhere = " Where spcl." & sqlWhere & " AND"
        End If
      Else : sqlWhere = " Where"
      End If

      sSql = "Select log.Student_Key, log.Visit_No, log.Revision_No, log.Visit_Date, log.School_No,"
      sSql &= " log.Time_In, spcl.Measure_1, spcl.Measure_2, spcl.ExtraInfo, spcl.Notes, spcl.MoreData"
      sSql &= " FROM Visit_Special as spcl (Nolock)"
      ' The left join keeps Visit_Special rows with no matching log row; their log columns come
      ' back null, which is why Detail_Format reads them with defaults.
      sSql &= " Left Join Visit_Log as log (Nolock)"
      sSql &= " On spcl.Student_Key = log.Student_Key"
      sSql &= " AND spcl.Visit_No = log.Visit_No"
      sSql &= " AND spcl.Revision_No = log.Revision_No"
      sSql &= sqlWhere & " spcl.Visit_Type = 'Diabetes'"

      ' Because of ToLower, any OrderBy containing "visit_date asc" in any case gives ascending
      ' order; every other value gives descending.
      If ReportData.OrderBy.ToLower.Contains("visit_date asc") Then
        sSql &= " Order By log.Visit_Date Asc, log.Time_In asc, log.Student_Key, log.Visit_No, log.Revision_No desc"
      Else : sSql &= " Order By log.Visit_Date desc, log.Time_In desc, log.Student_Key, log.Visit_No, log.Revision_No desc"
      End If

      SQL_Statement = sSql

    Catch ex As Exception
      RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptDiabetesDtl:ReportStart")
    End Try
  End Sub

  'Write the VisitSpecial data to the report.
  Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
    Static prevKey As String
    Dim tmp As String, wrkStr As String, indx As Integer
    Dim stud_Key As Integer, vst_No As Short, rev_No As Short, schlNo As Short
    Dim dtVD As Date

    Try
      If drSub Is Nothing Then Exit Sub

      ' To break the group ("Detail") for each new VisitSpecial...
      tmp = drDat(drSub, "Visit_Date").ToString("yyyyMMdd") & drShrt(drSub, "Time_In").ToString("0000") & "|" & drInt(drSub, "Student_Key").ToString() & "|" & drShrt(drSub, "Visit_No").ToString()
      ' Rows sharing a visit date, Time_In, Student_Key and Visit_No are skipped without printing. Because every sort
      ' order ends with Revision_No desc, the row kept is the highest revision. The key is
      ' yyyyMMdd plus a four-digit time (830 becomes 0830), then Student_Key and Visit_No.
      If prevKey = tmp Then
        LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord
      Else
        prevKey = tmp
        LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection Or GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord

        'Split the day of the week into its own column...
        dtVD = drDat(drSub, "Visit_Date", #1/1/1900#)
        ' Dates up to the third day of 1900, including the default used when Visit_Date is null,
        ' print as placeholders.
        If dtVD > #1/3/1900# Then
          tmp = dtVD.ToString("dddd, MMM d, yyyy")
          ' The format yields the weekday, a comma and a space, then the rest; the first comma
          ' ends the weekday and indx + 2 skips the comma and space.
          indx = tmp.IndexOf(","c)
          wrkStr = tmp.Substring(0, indx)
          tmp = tmp.Substring(indx + 2)
        Else
          tmp = "(no date)"
          wrkStr = "(no day)"
        End If

        'Date & day-of-week...
        txt_Date.Text = tmp
        txt_Day.Text = wrkStr

        'Time In...
        indx = drShrt(drSub, "Time_In", 0)
        txt_Time.Text = SharedFns.FmtTime(indx)

        'Blood-Sugars...
        txt_BloodSugar.Text = BloodSugar2Text(drInt(drSub, "Measure_1"))
        txt_BloodSugar2.Text = BloodSugar2Text(drInt(drSub, "Measure_2"))

        tmp = drStr(drSub, "ExtraInfo") ' Ketones is a single string.
        txt_Ketones.Text = tmp

        tmp = RemoveStarredText(drStr(drSub, "Notes").Trim()).Trim
        wrkStr = drStr(drSub, "MoreData").Trim ' Carbs are now/were stored in MoreData.
        If wrkStr.Length > 0 Then ' We add carbs to Notes.
          ' MoreData is parsed with a fallback of 0, so a non-numeric carbs value still adds a
          ' Carbs entry.
          wrkStr = FmtNumber(ParseDbl(wrkStr, 0), True)
          tmp = "[Carbs: " & wrkStr & "] " & tmp
          tmp = tmp.Trim ' If tmp has only Carbs, we need a Trim again.
        End If

        'Meds...
        stud_Key = drInt(drSub, "Student_Key", 0)
        vst_No = drShrt(drSub, "Visit_No", 0)
        rev_No = drShrt(drSub, "Revision_No", 0)
        wrkStr = Get_Meds(stud_Key, vst_No, rev_No)
        ' Notes and meds are joined by CRLF only when both exist; with empty notes, the meds text
        ' stands alone.
        If tmp.Length > 0 AndAlso wrkStr.Length > 0 Then
          tmp &= RptStuf.CRLF & wrkStr
        Else
          If wrkStr.Length > 0 Then
            tmp = wrkStr
          End If
        End If

        txt_Notes.Text = tmp

        ' The keys are read again without defaults, together with School_No, so Update_RevTbl is
        ' called once per printed visit.
        stud_Key = drInt(drSub, "Student_Key") : vst_No = drShrt(drSub, "Visit_No") : schlNo = drShrt(drSub, "School_No")
        Update_RevTbl(stud_Key, vst_No, schlNo, ReportData)
      End If

    Catch ex As Exception
      RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptDiabetesDtl:Detail")
    End Try
  End Sub


  Private Function Get_Meds(stud_Ky As Integer, vst_No As Short, rev_No As Short) As String
    Dim meds As String = "", txt As String = "", med As String

    Try
      vMeds.Clear()
      ' Only medications whose code from MedsLst_All is non-empty are listed, one per line.
      If vMeds.Get_Meds(stud_Ky, vst_No, rev_No) > 0 Then
        For Each m As Visit_Med In vMeds
          txt = RptStuf.MedsLst_All.Get_Code(m.Med_Key).Trim
          If txt.Length > 0 Then
            txt &= ", " & m.Strength & " [" & m.Dosage
            ' A Med_Time outside 1 to 2400 counts as missed; for example 0 prints as missed, while
            ' 930 prints as administered at FmtTime(930).
            If m.Med_Time < 1 OrElse m.Med_Time > 2400 Then
              med = "[Medication Missed: " & txt & "]]"
            Else : med = "[Medication administered: " & txt & " @ " & SharedFns.FmtTime(m.Med_Time) & "]]"
            End If
            If meds.Length > 0 Then meds &= RptStuf.CRLF
            meds &= med
          End If
        Next
      End If

    Catch ex As Exception
      RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptDiabetesDtl:Get_Meds")
    End Try

    ' After an error, whatever lines were built before it are still returned.
    Return meds
  End Function

End Class
