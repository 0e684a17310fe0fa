' Formats a per-student report built on ActiveReports sections. The group header swaps the numeric
' student key for the student's name. The detail handler formats one student's header fields,
' gathers comment alert notes, and moves controls up to close the space left by empty notes and
' comment rows. It then attaches sub-reports, each filtered to that student's key. The fields gkey
' (last student printed) and gndx (count of detail Format calls) carry state from one call to the
' next. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB

Partial Public Class RptStudent
  Inherits NABaseRpt

  ''' <summary>
  ''' Runs once per detail row. Only the first row for a student key is printed and formatted. Later
  ''' rows with the same key only advance the record. catloc records the step reached, so the error
  ''' message can point to it.
  ''' </summary>
  Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
    Dim stbl As String
    Dim aty_List As String
    Dim offset As Single = 0.0F
    Dim grade As Short
    Dim x As Integer
    Dim catloc As Integer = 0       'Location identifier (for later reports); Used for focusing on problem reports

    Try
      ' A Return inside the Try still runs the Finally block, so gndx advances even when reading
      ' has stopped.
      If StopReading Then Return

      catloc = 1
      ' On the very first call, gDate is seeded from the recent start date. It is overwritten
      ' later by each date parsed from the record.
      If gndx = 0 Then
        catloc = 2
        gDate = SharedFns.Get_RecentStartDate
      End If

      catloc = 3
      Dim key As Integer = fldInt(Me, "Student_Key")
      If naTrace Then Logit.LogMulti("RptStudent:Format - Student Key = " & key.ToString)
      catloc = 4
      ' A further row for the same student only advances the record, printing nothing. Its
      ' sub-reports are cleared so they are attached only once per student.
      If gkey = key Then
        catloc = 5
        LayoutAction = LayoutAction.NextRecord
        Detail.NewPage = NewPage.None
        ImmunzDtl.Report = Nothing
        VisionDtl.Report = Nothing
        HearingDtl.Report = Nothing
        HtWtDtl.Report = Nothing
        SpinalDtl.Report = Nothing
        AcanthosisDtl.Report = Nothing
        DentalDtl.Report = Nothing
        HeadLiceDtl.Report = Nothing
        BloodPressDtl.Report = Nothing
        DrugDtl.Report = Nothing
        RptSubConts.Report = Nothing
        RptSubMeds.Report = Nothing
        RptSubProcs.Report = Nothing
        AlertDtl.Report = Nothing
        AllergyDtl.Report = Nothing
        IllnessDtl.Report = Nothing
        RptSubVsts.Report = Nothing
      Else
        catloc = 6
        ' The first row of a new student moves the layout, advances the record and prints the
        ' section. gkey then remembers the key for the next call.
        LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
        gkey = key
        ' The first student prints without a page break. Each later student starts on a new page.
        If gndx = 0 Then
          catloc = 7
          Detail.NewPage = NewPage.None
        Else
          catloc = 8
          Detail.NewPage = NewPage.Before
        End If

        catloc = 9
        ' The raw grade is read from Label7 before lbl_Grade is reformatted. This value, not the
        ' displayed text, is what Update_RevTbl receives.
        grade = CShort(ctlInt(Label7.Text))
        lbl_Grade.Text = " " & SharedFns.Convert_Grade(SharedFns.Calc_Grade(CShort(ctlInt(lbl_Grade.Text)))) & " "

        ' The teacher key held in the label is replaced by that teacher's full name.
        stbl = Teacherlst_All.Get_Teacher_Rec(ctlInt(lbl_Teacher.Text)).FullName
        lbl_Teacher.Text = " " & stbl & " "
        'Display student record Header info
        catloc = 10
        ' Any exception while reading the Medicaid number falls back to a fixed placeholder
        ' instead of failing the whole row.
        Try
          If ctlStr(lbl_Medicaid_No.Text).Length = 0 Then
            stbl = New String(" "c, 12)
          Else
            stbl = " " & ctlStr(lbl_Medicaid_No.Text) & " "
          End If
        Catch ex As Exception
          stbl = " _          "
        End Try
        lbl_Medicaid_No.Text = stbl

        catloc = 12
        gDate = ctlDat(lbl_Enrolled.Text)
        ' Dates before 1900 count as no date. Twelve spaces keep the field's boxed width. The
        ' "M/dd/yy" format gives an unpadded month, a two-digit day and a two-digit year.
        If gDate < #1/1/1900# Then
          stbl = New String(" "c, 12)
        Else
          stbl = " " & gDate.ToString("M/dd/yy") & " "
        End If
        lbl_Enrolled.Text = stbl

        catloc = 13
        ' With Option Compare Text the lowercase labels are redundant. Any other value leaves a
        ' blank of twelve spaces.
        Select Case ctlStr(lbl_Gender.Text)
          Case "M", "m"
            stbl = " Male "
          Case "F", "f"
            stbl = " Female "
          Case Else
            stbl = New String(" "c, 12)
        End Select
        lbl_Gender.Text = stbl

        catloc = 14
        gDate = ctlDat(lbl_DOB.Text)
        If gDate < #1/1/1900# Then
          stbl = New String(" "c, 12)
        Else
          ' Unlike the enrolled date, the birth date gets only a leading space.
          stbl = " " & gDate.ToString("M/dd/yy")
        End If
        lbl_DOB.Text = stbl

        catloc = 15
        'Remove starred text before displaying
        stbl = RemoveStarredText(txt_Notes.Text).Trim
        If stbl.Length = 0 Then
          lbl_Dtl10.Visible = False
          txt_Notes.Visible = False
          'Above two lines now done by setting the height also!
          lbl_Dtl10.Height = 0.0F
          txt_Notes.Height = 0.0F
          offset += 0.25F
        Else
          lbl_Dtl10.Visible = True
          txt_Notes.Visible = True
          lbl_Dtl10.Height = 0.188
          txt_Notes.Height = 0.188
        End If
        txt_Notes.Text = stbl

        'Retrieve comment alert data and display it
        stbl = ""
        ' Comment alerts are gathered only for sub-report set 0. For any other set stbl stays
        ' empty, so the comments row collapses as well.
        If ReportData.SubReportNo = 0 Then
          '.SubReportNo 0=scrn/reviews; 1=meds/pres; 2=visits/progr nts; 3=Not used currently
          aty_List = "Student_Key = " & key.ToString & " And Alert_Type = " & Prep_Fld("Comment")
          rpt_genAlrtz.Clear()
          ' Each non-confidential note of every loaded comment alert becomes one line of the form
          ' "date: text". Lines are joined with CRLF, and undated notes read "[no date]".
          If 0 < rpt_genAlrtz.Load_col(aty_List) Then
            Dim k As Integer
            For x = 0 To rpt_genAlrtz.Count - 1
              With rpt_genAlrtz(x)
                For k = 0 To .Notes.Count - 1
                  With .Notes(k)
                    If Not .Confidential Then
                      If .DateOfEntry < #1/1/1900# Then
                        aty_List = "[no date]"
                      Else
                        aty_List = .DateOfEntry.ToString("M/d/yy")
                      End If
                      aty_List &= ": " & RemoveStarredText(.Notes).Trim
                      If stbl.Length > 0 Then stbl &= CRLF
                      stbl &= aty_List
                    End If
                  End With
                Next
              End With
            Next
          End If
        End If
        If stbl.Length = 0 Then
          lbl_Dtl18.Visible = False
          txt_Comments.Visible = False
          'Above two lines now done by setting the height also!
          lbl_Dtl18.Height = 0.0F
          txt_Comments.Height = 0.0F
          offset += 0.25F
        Else
          lbl_Dtl18.Visible = True
          txt_Comments.Visible = True
          lbl_Dtl18.Height = 0.188
          txt_Comments.Height = 0.188
          ' When comments are shown but notes were hidden, the comments row moves up by the 0.25
          ' freed by the notes. If both are empty, offset reaches 0.5.
          If offset > 0.0F Then
            lbl_Dtl18.Top -= offset
            txt_Comments.Top -= offset
          End If
        End If
        txt_Comments.Text = stbl

        ' Each custom yes/no field shows " Yes " or " No " only when it is in use. Otherwise it is
        ' blanked so nothing prints.
        If uses_CustomYN_1 Then
          If ctlBool(lbl_CustomYN_1.Text) Then lbl_CustomYN_1.Text = " Yes " Else lbl_CustomYN_1.Text = " No "
        Else
          lbl_CustomYN_1.Text = ""
        End If
        catloc = 16
        If uses_CustomYN_2 Then
          If ctlBool(lbl_CustomYN_2.Text) Then lbl_CustomYN_2.Text = " Yes " Else lbl_CustomYN_2.Text = " No "
        Else
          lbl_CustomYN_2.Text = ""
        End If
        catloc = 17
        If uses_CustomYN_3 Then
          If ctlBool(lbl_CustomYN_3.Text) Then lbl_CustomYN_3.Text = " Yes " Else lbl_CustomYN_3.Text = " No "
        Else
          lbl_CustomYN_3.Text = ""
        End If
        If uses_CustomYN_4 Then
          If ctlBool(lbl_CustomYN_4.Text) Then lbl_CustomYN_4.Text = " Yes " Else lbl_CustomYN_4.Text = " No "
        Else
          lbl_CustomYN_4.Text = ""
        End If
        catloc = 18
        ' List values are stored with "~" separators and shown joined by "; ". For example "a~b"
        ' prints as " a; b ".
        If uses_Custom Then
          'replace all '~' char with ';_'
          txt_Custom.Text = " " & ctlStr(txt_Custom.Text).Trim.Replace("~", "; ") & " "
        Else
          txt_Custom.Text = ""
        End If

        catloc = 19
        If uses_Custom2 Then
          'replace all '~' char with ';_'
          txt_Insurance.Text = " " & ctlStr(txt_Insurance.Text).Trim.Replace("~", "; ") & " "
        Else
          txt_Insurance.Text = ""
        End If
        catloc = 20
        If uses_Custom2L Then
          'replace all '~' char with ';_'
          txt_Custom2.Text = " " & ctlStr(txt_Custom2.Text).Trim.Replace("~", "; ") & " "
        Else
          txt_Custom2.Text = ""
        End If
        If uses_Custom4 Then
          'replace all '~' char with ';_'
          txt_CustomList_4.Text = " " & ctlStr(txt_CustomList_4.Text).Trim.Replace("~", "; ") & " "
        Else
          txt_CustomList_4.Text = ""
        End If


        ' Custom dates follow the birth-date rule: before 1900 means a 12-space blank, and only a
        ' leading space is added.
        If uses_CustomDate Then
          gDate = ctlDat(lbl_CustomDate.Text)
          If gDate < #1/1/1900# Then
            stbl = New String(" "c, 12)
          Else
            stbl = " " & gDate.ToString("M/dd/yy")
          End If
          lbl_CustomDate.Text = stbl
        Else
          lbl_CustomDate.Text = ""
        End If

        If uses_CustomDate2 Then
          gDate = ctlDat(lbl_CustomDate_2.Text)
          If gDate < #1/1/1900# Then
            stbl = New String(" "c, 12)
          Else
            stbl = " " & gDate.ToString("M/dd/yy")
          End If
          lbl_CustomDate_2.Text = stbl
        Else
          lbl_CustomDate_2.Text = ""
        End If

        catloc = 21
        ' Update_RevTbl is called here and again after the sub-reports are attached, with the same
        ' key, review type, raw grade and report data.
        Update_RevTbl(key, ReportData.ReviewType, grade, ReportData)

        ' Every control laid out below the notes and comments rows is moved up by the total
        ' offset, so no gap is left where those rows were emptied.
        If offset > 0.0F Then
          'lbl_Dtl10, txt_Notes are hidden above (Visible = False).  Correct/Remove offset pos out of sight.
          With Label1
            .Top -= offset
          End With
          With Label2
            .Top -= offset
          End With
          With Label3
            .Top -= offset
          End With
          With Label4
            .Top -= offset
          End With
          With Label5
            .Top -= offset
          End With
          With Label6
            .Top -= offset
          End With
          With RptSubConts
            .Top -= offset
          End With
          With RptSubMeds
            .Top -= offset
          End With
          With RptSubProcs
            .Top -= offset
          End With
          With AlertDtl
            .Top -= offset
          End With
          With AllergyDtl
            .Top -= offset
          End With
          With IllnessDtl
            .Top -= offset
          End With
          With ImmunzDtl
            .Top -= offset
          End With
          With VisionDtl
            .Top -= offset
          End With
          With HearingDtl
            .Top -= offset
          End With
          With HtWtDtl
            .Top -= offset
          End With
          With SpinalDtl
            .Top -= offset
          End With
          With AcanthosisDtl
            .Top -= offset
          End With
          With DentalDtl
            .Top -= offset
          End With
          With HeadLiceDtl
            .Top -= offset
          End With
          With BloodPressDtl
            .Top -= offset
          End With
          With DrugDtl
            .Top -= offset
          End With
          With RptSubIHPs
            .Top -= offset
          End With
          With RptSubVsts
            .Top -= offset
          End With
        End If

        ' stbl becomes the filter "Student_Key = n". It reaches each sub-report through Tag. Each
        ' sub-report gets ReportData merged with a new data object of its own type.
        catloc = 22
        stbl = "Student_Key = " & key.ToString
        Dim srpt As New RptImmunzDtl
        srpt.ReportData = MergeRptData(New clsIImmunz, ReportData)
        srpt.Tag = stbl
        srpt.As_of_Date = Date.Today
        ImmunzDtl.Report = srpt
        catloc = 23
        Dim v_srpt As New RptVisionDtl
        v_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        v_srpt.Tag = stbl
        VisionDtl.Report = v_srpt
        catloc = 25
        Dim h_srpt As New RptHearingDtl
        h_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        h_srpt.Tag = stbl
        HearingDtl.Report = h_srpt
        catloc = 26
        Dim ht_srpt As New RptHtWtDtl
        ht_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        ht_srpt.Tag = stbl
        ' The height/weight sub-report is told not to display categories.
        ht_srpt.DisplayCategories = False
        HtWtDtl.Report = ht_srpt
        catloc = 27
        Dim sp_srpt As New RptScrnListTypeDtl
        sp_srpt.ScreeningType = "Spinal"
        sp_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        sp_srpt.Tag = stbl
        SpinalDtl.Report = sp_srpt
        catloc = 24
        Dim a_srpt As New RptAcanthosisDtl
        a_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        a_srpt.Tag = stbl
        AcanthosisDtl.Report = a_srpt
        catloc = 28
        Dim d_srpt As New RptScrnListTypeDtl
        d_srpt.ScreeningType = "Dental"
        d_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        d_srpt.Tag = stbl
        DentalDtl.Report = d_srpt
        catloc = 29
        ' The head lice screening is left out when sub-report set 1 is selected.
        If ReportData.SubReportNo <> 1 Then
          Dim h_l_srpt As New RptScrnListTypeDtl
          h_l_srpt.ScreeningType = "Head Lice"
          h_l_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
          h_l_srpt.Tag = stbl
          HeadLiceDtl.Report = h_l_srpt
        End If
        catloc = 30
        Dim bp_srpt As New RptBloodPressDtl
        bp_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        bp_srpt.Tag = stbl
        BloodPressDtl.Report = bp_srpt
        catloc = 301
        Dim dg_srpt As New RptDrugDtl
        dg_srpt.ReportData = MergeRptData(New clsIScreenings, ReportData)
        dg_srpt.Tag = stbl
        DrugDtl.Report = dg_srpt
        catloc = 302
        ' Contacts, medications, procedures, alerts, allergies, injuries/illnesses and the visit
        ' summary are attached only for sub-report set 0. These are the same controls that are
        ' cleared for repeated rows.
        If ReportData.SubReportNo = 0 Then
          catloc = 31
          Dim sc_srpt As New RptSubContacts
          sc_srpt.ReportData = MergeRptData(New clsIContacts, ReportData)
          ' The contacts filter names the key column Source_Key in place of Student_Key.
          sc_srpt.Tag = stbl.Replace("Student_Key", "Source_Key")
          RptSubConts.Report = sc_srpt
          catloc = 33
          Dim sr_srpt As New RptSubMedsLstSumry
          sr_srpt.ReportData = MergeRptData(New clsIMedsLst, ReportData)
          sr_srpt.Tag = stbl
          RptSubMeds.Report = sr_srpt
          catloc = 34
          Dim sl_srpt As New RptSubProcsLstSumry
          sl_srpt.ReportData = MergeRptData(New clsIProcsLst, ReportData)
          sl_srpt.Tag = stbl
          RptSubProcs.Report = sl_srpt
          catloc = 35
          Dim a_l_srpt As New RptSubAlerts
          a_l_srpt.ReportData = MergeRptData(New clsIAAI, ReportData)
          a_l_srpt.Tag = stbl
          AlertDtl.Report = a_l_srpt
          catloc = 36
          Dim al_l_srpt As New RptSubAllergy
          al_l_srpt.ReportData = MergeRptData(New clsIAAI, ReportData)
          al_l_srpt.Tag = stbl
          AllergyDtl.Report = al_l_srpt
          catloc = 37
          Dim ai_l_srpt As New RptSubInjIll
          ai_l_srpt.ReportData = MergeRptData(New clsIAAI, ReportData)
          ai_l_srpt.Tag = stbl
          IllnessDtl.Report = ai_l_srpt
          ' The visit log is loaded for this student before the visit summary is built.
          x = rpt_vsts.Get_Log(key)
          catloc = 38
          Dim v_l_srpt As New RptSubVisitSumry
          v_l_srpt.ReportData = MergeRptData(New clsIVisit_Sumry, ReportData)
          ' The visit summary receives the sub-report set number as its Tag, in place of a key
          ' filter.
          v_l_srpt.Tag = ReportData.SubReportNo.ToString
          RptSubVsts.Report = v_l_srpt
          catloc = 32
        End If
        'Update that the report user is actually viewing the student.  Need both ReviewType and grade.
        catloc = 40
        Update_RevTbl(key, ReportData.ReviewType, grade, ReportData)
        Do_Events()
      End If
      catloc = 41
      Return

    Catch ex As Exception
      ' The message carries gndx and catloc, so a failure can be traced to the student index and
      ' step. The catloc values are not in numeric order along the code path.
      Err_Hndler(ex, ReportData.UserCancelled, "RptStudent:Format (index=" & gndx.ToString & "; location=" & catloc.ToString & ")")

    Finally
      ' gndx advances on every path, including errors and early returns. This is why only the very
      ' first call sees zero.
      gndx += 1
    End Try
  End Sub

  ''' <summary>
  ''' Through the report's grouping, txt_FullName first holds the student key. A numeric value is
  ''' looked up and replaced with the student's full name.
  ''' </summary>
  Private Sub GrpHdr_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpHdr.Format
    Dim stbl As String

    If naTrace Then Logit.LogMulti("RptStudent:GrpHdr - Entering")
    stbl = txt_FullName.Text.Trim
    If stbl.Length > 0 AndAlso IsNumeric(stbl) Then
      'this control instance was returned based on the Grouping on the report
      studs.Clear()
      ' The name is replaced only when exactly one student matches. With zero or several matches
      ' the key text stays as it is.
      If 1 = studs.Load_col("Student_Key = " & stbl, False) Then
        txt_FullName.Text = studs(0).FullName
        stbl = txt_Student_ID.Text.Trim
        If stbl.Length > 0 Then
          txt_Student_ID.Text = " " & stbl & " "
        Else
          'This won't create a visual empty field, but it will 'create' either a blank field or no data value check box ea export mthd
          txt_Student_ID.Text = New String(CType(" ", Char), 20)
        End If
        If naTrace Then Logit.LogMulti("RptStudent:GrpHdr - Header text set")
      End If
    End If
  End Sub

End Class
