' Builds a per-school summary of students who lack contact records, have immunization problems, or
' have particular screening outcomes, and prints it as one counter per detail row. ReportStart
' reads the selected counters and the date range from settings and turns each selected item into a
' slot offset. DataInitialize walks the student query and fills SumryData with one 88-slot block
' per school, plus a combined block when there is more than one school; Chk_Recs adds the
' screening tallies to the same list. Detail_Format then steps through SumryData one slot per call
' and prints a labelled row, with its count and percentage, only for counters that are switched
' on. Option Compare Text makes the string = comparisons and Select Case matches below ignore
' case.
Option Compare Text
Imports NAV4_DBAcc

''' <summary>
''' Each school block in SumryData holds 88 integers. Slot 0 is the school number, slot 1 the
''' student count and slot 2 the no-contact counter. Slots 3 to 5 are the immunization counters and
''' slot 6 the immunization total. Slots 7 to 87 form nine screening groups of nine slots each: a
''' group's base plus 0 to 7 are its status counters, and base plus 8 is its total. For example,
''' hearing referrals at the second school sit at 1*88 + 16 + 2 = 106.
''' </summary>
Public Class RptIncompCnts

   ' **************************************************************************************
   '   Filename:  RptIncompCnts.vb
   '    Abstract: Report on incomplete contacts & immunizations
   ' **************************************************************************************
   Dim SumryData As List(Of Integer)   ' School Nos & record counts to be find
   Dim unqs As List(Of Integer)  '     List of School summary rows counted
   ''' <summary>
   ''' Reused for every student: DataInitialize clears and reloads it once per student, so it only
   ''' ever holds the current student's rows.
   ''' </summary>
   Dim Imms As Immunizations     '     For immunization records
   ''' <summary>
   ''' Reused the same way as Imms; every Chk_Recs call for one student scans the same loaded list.
   ''' </summary>
   Dim Scrns As Screenings       '     For Screening records
   ''' <summary>
   ''' Passed to every query and row-existence check, so all reads go to the same data source.
   ''' </summary>
   Dim dbtyp As Short = NA_Globals.DBType   '     Expand for multiple data sources
   ''' <summary>
   ''' Reference date for grade calculation and for deciding which deferral dates have passed; it
   ''' defaults to today when the setting is blank or unparsable.
   ''' </summary>
   Dim asofDate As Date          '     Date as of
   ''' <summary>
   ''' Together with toDate, this forms the inclusive window that Chk_Recs applies to screening
   ''' dates.
   ''' </summary>
   Dim fromDate As Date          '     Start of no screening check
   Dim toDate As Date            '     End of no screening check
   ''' <summary>
   ''' Slot offset of the no-contact counter. It becomes 2 when the first settings section is
   ''' non-blank; otherwise it stays 0, which means off.
   ''' </summary>
   Dim contsNoRecs As Integer = 0   '  No contact recs found
   '
   Dim immsNoRecs As Integer = 0    '  No immunization recs found
   ''' <summary>
   ''' These three hold slot offsets 3, 4 and 5 once enabled. Zero disables each, since slot 0 holds
   ''' the school number and can never be a counter.
   ''' </summary>
   Dim immsNonComp As Integer = 0   '  Non-comply immunization recs
   Dim immsNextDue As Integer = 0   '  Next Due immunizations passed
   ''' <summary>
   ''' Slot 6 counts the students whose immunizations were examined. It is never printed as a row of
   ''' its own.
   ''' </summary>
   Dim immsTtl As Integer = 6       '  No. Immunization fields
   ''' <summary>
   ''' Set in ReportStart; when false, no immunization rows are loaded for any student.
   ''' </summary>
   Dim anyImms As Boolean = False   '  Any immunization counts?
   '
   Dim scrVision As Integer = 0
   ''' <summary>
   ''' When selected, each screening-type field holds the base slot of its group (7, 16, 25 and so
   ''' on up to 79, spaced by 9); zero means not selected.
   ''' </summary>
   Dim scrHearing As Integer = 0
   Dim scrSpinal As Integer = 0
   Dim scrHtWt As Integer = 0
   Dim scrAcanth As Integer = 0
   Dim scrHeadLice As Integer = 0
   Dim scrDental As Integer = 0
   Dim scrBloodPress As Integer = 0
   Dim scrDrug As Integer = 0
   ''' <summary>
   ''' Status fields hold an offset within a type's group, from 0 to 7, so -1 rather than 0 marks
   ''' them off. Note that scrNoRecs set to 0 is a live value.
   ''' </summary>
   Dim scrNoRecs As Integer = -1
   Dim scrOpen As Integer = -1
   Dim scrRefer As Integer = -1
   Dim scrFailed As Integer = -1
   Dim scrRescreen As Integer = -1
   Dim scrReferOpen As Integer = -1
   Dim scrFailedOpen As Integer = -1
   Dim scrRescreenOpen As Integer = -1
   ''' <summary>
   ''' Offset of each group's total slot, one past the last status offset.
   ''' </summary>
   Dim scrTtl As Integer = 8        '  No. screening fields
   ''' <summary>
   ''' True only when at least one screening type and at least one status are both selected.
   ''' </summary>
   Dim anyScrns As Boolean = False
   '
   Private Sub RptContacts_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
      ' Runs before data loading. Every offset set here decides which counters DataInitialize
      ' fills and which rows Detail_Format prints.
      ShowRecordCount = False
      '
      '  Parse the Data selection
      '
      Dim ndx As Integer
      ' The settings text has up to three '|' sections. Any non-blank first section turns on the
      ' no-contact counter. The second lists the space-separated codes NR, NC and ND. The third
      ' holds screening types and statuses separated by ';'.
      Dim slctn As String = My.Settings.IncompCnts_Data.Trim()
      Dim crts() As String = slctn.Split("|")
      ' -- config data --
      '
      Dim crtAr() As String
      If crts.Length > 0 Then 'sections
         If crts(0).Trim().Length > 0 Then contsNoRecs = 2
         If crts.Length > 1 Then
            ' Tokens are split on single spaces, so repeated spaces give empty tokens; these match
            ' no case and are ignored. Codes may be typed in any case because of ToUpper.
            crtAr = crts(1).Trim.Split(" ")
            For ndx = 0 To crtAr.Length - 1
               Select Case crtAr(ndx).ToUpper
                  Case "NR" : immsNoRecs = 3
                  Case "NC" : immsNonComp = 4
                  Case "ND" : immsNextDue = 5
               End Select
            Next
            '
            If crts.Length > 2 Then
               ' The third section is read only when the second one exists, even if the second is
               ' blank. The part before ';' lists type letters and the part after lists status
               ' codes; for example 'V H;R O' selects vision and hearing, each with referred and
               ' open.
               Dim scrnParts() As String = crts(2).Split(";")
               If scrnParts.Length > 0 Then
                  crtAr = scrnParts(0).Trim.Split(" ")
                  For ndx = 0 To crtAr.Length - 1
                     Select Case crtAr(ndx).ToUpper
                        ' Each letter stores its group's base slot. The bases are nine apart, so
                        ' the nine groups fill slots 7 to 87 without overlap.
                        Case "V" : scrVision = 7
                        Case "H" : scrHearing = 16
                        Case "S" : scrSpinal = 25
                        Case "W" : scrHtWt = 34
                        Case "A" : scrAcanth = 43
                        Case "L" : scrHeadLice = 52
                        Case "D" : scrDental = 61
                        Case "B" : scrBloodPress = 70
                        Case "R" : scrDrug = 79
                     End Select
                  Next
                  '
                  If scrnParts.Length > 1 Then
                     ' Status codes are read only when a ';' is present. Without one, no status is
                     ' selected, and anyScrns ends up false even if types were listed.
                     crtAr = scrnParts(1).Trim.Split(" ")
                     For ndx = 0 To crtAr.Length - 1
                        Select Case crtAr(ndx).ToUpper
                           ' These values are offsets added to a type's base in Chk_Recs. The 'R'
                           ' here means referred, while 'R' in the type list means drug; the two
                           ' lists are parsed separately, so the letters do not clash.
                           Case "NR" : scrNoRecs = 0
                           Case "O" : scrOpen = 1
                           Case "R" : scrRefer = 2
                           Case "F" : scrFailed = 3
                           Case "RE" : scrRescreen = 4
                           Case "RO" : scrReferOpen = 5
                           Case "FO" : scrFailedOpen = 6
                           Case "REO" : scrRescreenOpen = 7
                        End Select
                     Next
                  End If
               End If
            End If
         End If
      End If
      ' --
      anyImms = (immsNoRecs > 0 OrElse immsNonComp > 0 OrElse immsNextDue > 0)
      anyScrns = (scrVision > 0 OrElse scrHearing > 0 OrElse scrSpinal > 0 OrElse
                  scrHtWt > 0 OrElse scrAcanth > 0 OrElse scrHeadLice > 0 OrElse
                  scrDental > 0 OrElse scrBloodPress > 0 OrElse scrDrug > 0)
      ' Screening work needs both a type and a status. With only one of the two selected, anyScrns
      ' is false and no screenings are loaded for any student.
      anyScrns = anyScrns AndAlso
                 (scrNoRecs > -1 OrElse scrOpen > -1 OrElse scrRefer > -1 OrElse
                  scrFailed > -1 OrElse scrRescreen > -1 OrElse scrReferOpen > -1 OrElse
                  scrFailedOpen > -1 OrElse scrRescreenOpen > -1)
      '
      slctn = My.Settings.IncompCnts_Dates.Trim()
      ' The dates setting has two sections: the first is the as-of date and the second is
      ' 'from-to' for screenings. Any blank or unparsable part falls back to a default.
      Dim sects() As String = slctn.Split("|")
      '
      If sects.Length = 0 Then
         asofDate = Date.Today
         fromDate = NAV4_DBAcc.SharedFns.Get_RecentStartDate
         toDate = asofDate
      Else
         ' -- as of date --
         If sects(0).Trim.Length = 0 Then
            asofDate = Date.Today
         Else
            ' IsDate and CDate parse according to the current culture's date rules, so the stored
            ' text must match that format.
            If IsDate(sects(0).Trim) Then
               asofDate = CDate(sects(0).Trim)
            Else
               asofDate = Date.Today
            End If
         End If
         ' -- screening dates --
         If sects.Length > 1 Then
            ' Because '-' separates the two ends of the range, each date must be written with some
            ' other separator, such as '/'.
            Dim datas() As String = sects(1).Trim.Split("-")
            If datas.Length = 0 Then
               fromDate = NAV4_DBAcc.SharedFns.Get_RecentStartDate
               toDate = asofDate
            Else
               If datas(0).Trim.Length = 0 Then
                  ' A missing or invalid start date falls back to Get_RecentStartDate.
                  fromDate = NAV4_DBAcc.SharedFns.Get_RecentStartDate
               Else
                  If IsDate(datas(0).Trim) Then
                     fromDate = CDate(datas(0).Trim)
                  Else
                     fromDate = NAV4_DBAcc.SharedFns.Get_RecentStartDate
                  End If
               End If
               ' The end date has two different defaults. A blank or bad end after the '-' gives
               ' today, while having no '-' at all gives the as-of date.
               If datas.Length > 1 Then
                  If datas(1).Trim.Length = 0 Then
                     toDate = Date.Today
                  Else
                     If IsDate(datas(1).Trim) Then
                        toDate = CDate(datas(1).Trim)
                     Else
                        toDate = Date.Today
                     End If
                  End If
               Else
                  toDate = asofDate
               End If
            End If
         Else
            ' With no second section, the screening window runs from Get_RecentStartDate to the
            ' as-of date.
            fromDate = NAV4_DBAcc.SharedFns.Get_RecentStartDate
            toDate = asofDate
         End If
      End If
      '
      SumryData = New List(Of Integer)
      unqs = New List(Of Integer)
      ' Collections are created fresh for each run; Imms and Scrns are then reused for every
      ' student.
      Imms = New Immunizations
      Scrns = New Screenings
      ImmReqs = New ImmRex()
      '
      If immsNonComp > 0 AndAlso ImmReqs.Count = 0 Then
         ' Requirements are loaded only when the non-compliance counter is on, from a file chosen
         ' by the local school's state. An empty file name leaves ImmReqs without entries.
         Dim immcfgfn As String = Get_ImmReqs_FN(Lcl_School.State)
         If immcfgfn.Length > 0 Then ImmReqs.FromFile(immcfgfn)
      End If
      '
   End Sub
   '
   Private Sub RptIncompCnts_DataInitialize(sender As Object, e As EventArgs) _
               Handles Me.DataInitialize
      '
      Dim cnt As Integer
      ' These variables are reused for several purposes: sch holds the gender during the loop and
      ' later a table prefix, and sql holds query fragments and finally the error context.
      Dim sch As String
      Dim sql As String
      ' -- next 4 for summary data
      Dim school As Integer      '         Schools
      Dim schNdx As Integer      '         School sort order
      Dim indi As Integer        '         Indicator in row
      Dim stdnt As Integer       '         Student record selected
      Dim schls As List(Of Integer)    '   Schools counted
      Dim stdnts As List(Of Integer)   '   Students counted
      '
      Dim rdr As SqlClient.SqlDataReader = Nothing
      '
      Try
         ' Closes the report-level reader dr, which is reassigned from ReportData.Recordset at the
         ' end of this method.
         RptStuf.DB_Access.CloseDataReader(dr)
         '
         cnt = 0 : schNdx = -1
         schls = New List(Of Integer)
         stdnts = New List(Of Integer)
         ' Statement 1 is the report's student query. It is run here row by row and rebuilt below
         ' into a per-school count.
         sql = ReportData.GetSQLStatement(1)
         rdr = RptStuf.DB_Access.Run_SQL_Select(dbtyp, sql, CommandType.Text, 300)
         If rdr.HasRows Then
            '
            Do While rdr.Read  '  ** Students **
               ' Progress shows the number of rows read, which includes rows that are skipped
               ' below as repeats of an earlier student.
               Do_Events()
               cnt += 1
               ReportData.callingForm.Progress = cnt
               stdnt = GenDB.drInt(rdr, "Student_Key")
               ' -- set summary data by school --
               If Not stdnts.Contains(stdnt) Then
                  stdnts.Add(stdnt)
                  school = GenDB.drShrt(rdr, "School_No")
                  ' A new school appends an 88-slot block: the school number followed by 87 zeros.
                  ' Counters always go to block schNdx, the most recently added school, so the
                  ' query must return each school's students together; otherwise counts land in
                  ' another school's block.
                  If Not schls.Contains(school) Then
                     schls.Add(school)
                     schNdx += 1   '  Go to next school equivalent
                     SumryData.Add(school)  '  Add school number
                     For indi = 1 To 87
                        SumryData.Add(0)   '  Add counters Ttl + each indicator
                     Next
                  End If   '  -- End of adding new school counter fields --
                  '
                  ' ** Now set the appropriate counters **
                  ' - no contact records -
                  '
                  If contsNoRecs > 0 Then
                     ' The student is counted in slot 2 when no row in Contact_Keys has a
                     ' Source_Key equal to the student key.
                     sql = "Source_Key = " & stdnt.ToString
                     If Not RptStuf.DB_Access.RowsExist(dbtyp,
                                                       "Contact_Keys", sql) Then _
                        SumryData(schNdx * 88 + contsNoRecs) += 1
                  End If
                  '
                  If anyImms Then   '  ** Immunization counters **
                     ' When the report's BodyText is non-blank, it is appended as an extra SQL
                     ' condition that narrows which immunization rows are loaded.
                     Dim immRestrict As String = ReportData.BodyText.Trim()
                     Dim unrst As Boolean = (immRestrict.Length = 0) 'unrestricted
                     Do_Events()
                     Imms.Clear()
                     If immRestrict.Length = 0 Then
                        Imms.Get_Immuns(stdnt)
                     Else
                        sql = "Student_Key = " & stdnt.ToString
                        sql &= " And " & immRestrict
                        Imms.Load_col(sql)
                     End If
                     '
                     If immsNoRecs > 0 AndAlso Imms.Count = 0 Then
                        SumryData(schNdx * 88 + immsNoRecs) += 1
                     Else
                        SumryData(schNdx * 88 + immsTtl) += 1   '  Total counter
                        If immsNonComp > 0 Then
                           ' The start year is read into school as scratch. A zero year sends
                           ' grade -9 to ChkImms; any other year is turned into a grade as of
                           ' asofDate.
                           school = GenDB.drShrt(rdr, "Yr_Started_K")
                           If school = 0 Then
                              indi = -9   '    Always Non-compliant
                           Else
                              indi = SharedFns.Calc_Grade(school, asofDate)
                           End If
                           sch = GenDB.drStr(rdr, "Gender")
                           Dim birth As Date = GenDB.drDat(rdr, "Date_of_Birth")
                           Dim enrol As Date = GenDB.drDat(rdr, "Enrolled")
                           ' ChkImms returns text, and any non-empty result counts the student as
                           ' non-compliant exactly once.
                           sql = ChkImms(Imms, sch, birth, indi, enrol,
                                         asofDate, immRestrict)
                           If sql.Length > 0 Then SumryData(schNdx * 88 + immsNonComp) += 1
                        End If
                        If immsNextDue > 0 Then
                           Dim ndData As New List(Of Integer)  '     Immun codes already counted
                           ' This counts distinct overdue immunization codes per student, not
                           ' students. For example, two overdue records with the same code add 1,
                           ' while two different codes add 2.
                           For indi = 0 To Imms.Count - 1
                              ' When restricted, a record is considered only if its code's text
                              ' appears somewhere in the restriction string; it is a plain
                              ' substring test.
                              With Imms(indi)
                                 ' -- check if restricted and correct immun -- 
                                 If Not unrst AndAlso Not immRestrict.Contains(.Immuniz_Code.ToString) Then Continue For
                                 '
                                 If .Deferral_Date > #1/3/1900# AndAlso
                                       .Deferral_Date < asofDate AndAlso
                                       Not ndData.Contains(.Immuniz_Code) Then
                                    ' Reached only when the deferral date falls after the literal
                                    ' floor date and strictly before asofDate. Recording the code
                                    ' stops the same code's later records from adding again.
                                    ndData.Add(.Immuniz_Code)  '   Mark found
                                    SumryData(schNdx * 88 + immsNextDue) += 1
                                 End If
                              End With
                           Next
                        End If
                     End If
                  End If
                  '
                  If anyScrns Then
                     Do_Events()
                     Scrns.Clear()
                     ' Loads all of the student's screenings once; each Chk_Recs call then scans
                     ' them for its own type.
                     Scrns.Get_Scrns(stdnt)
                     ' The offset is the block start plus the type's base. For example, school
                     ' index 2 with spinal gives 2*88 + 25 = 201, and its referred slot is 203.
                     If scrVision > 0 Then Chk_Recs("Vision", schNdx * 88 + scrVision)
                     If scrHearing > 0 Then Chk_Recs("Hearing", schNdx * 88 + scrHearing)
                     If scrSpinal > 0 Then Chk_Recs("Spinal", schNdx * 88 + scrSpinal)
                     If scrHtWt > 0 Then Chk_Recs("Ht/Wt", schNdx * 88 + scrHtWt)
                     If scrAcanth > 0 Then Chk_Recs("Acanthosis", schNdx * 88 + scrAcanth)
                     If scrHeadLice > 0 Then Chk_Recs("Head Lice", schNdx * 88 + scrHeadLice)
                     If scrDental > 0 Then Chk_Recs("Dental", schNdx * 88 + scrDental)
                     If scrBloodPress > 0 Then Chk_Recs("Blood Press", schNdx * 88 + scrBloodPress)
                     If scrDrug > 0 Then Chk_Recs("Drug", schNdx * 88 + scrDrug)
                  End If
                  '
               End If
            Loop
         End If
         ' - id prefix -
         sch = Table_Abbr("Students") & "."
         ' Rebuilds statement 1 as a per-school count. It keeps everything from ' From ' onward,
         ' puts a School_No count select in front, strips the Order By, and adds Group By and
         ' Order By on School_No.
         sql = ReportData.GetSQLStatement(1)
         ' The table prefix is used only when it appears within the first 20 characters of the
         ' original select; this needs the statement to be at least 20 characters long.
         If Not sql.Substring(0, 20).Contains(sch) Then sch = ""
         ' -
         sql = sql.Substring(sql.IndexOf(" From "))
         sql = "Select " & sch & "School_No, count(" & sch & "School_No) as cnt " & sql
         sql = sql.Substring(0, sql.IndexOf(" Order By ", System.StringComparison.InvariantCultureIgnoreCase))
         sql &= " Group By " & sch & "School_No"
         sql &= " Order By " & sch & "School_No"
         ' The student reader is closed before rdr is reused for the count query.
         RptStuf.DB_Access.CloseDataReader(rdr)
         rdr = RptStuf.DB_Access.Run_SQL_Select(dbtyp, sql, CommandType.Text, 300)
         If rdr.HasRows Then
            Do While rdr.Read
               school = GenDB.drShrt(rdr, "School_No")
               indi = GenDB.drInt(rdr, "cnt")
               ' Each count goes to slot 1 of the matching block. A school absent from schls,
               ' meaning none of its students were read above, is ignored, and a zero count leaves
               ' slot 1 at 0.
               If indi > 0 Then
                  school = schls.IndexOf(school)
                  If school > -1 Then SumryData(school * 88 + 1) = indi
               End If
            Loop
         End If
         '
         Do_Events()
         ' More than one block (over 90 entries, where one block is 88) adds a combined block
         ' after the last school. Its slot 0 stays 0, which Detail_Format prints as 'All', and
         ' slots 1 to 87 are the sums over all schools. For example, three schools fill 264 slots,
         ' and the sum block takes slots 264 to 351.
         If SumryData.Count > 90 Then
            For school = 0 To 87
               SumryData.Add(0)
            Next
            For school = 0 To schNdx
               For indi = 1 To 87
                  SumryData((schNdx + 1) * 88 + indi) +=
                     SumryData(school * 88 + indi)
               Next
            Next
         Else
            school = 1
         End If
         ' After the summing loop, school equals schNdx + 1, which is the number of schools; with
         ' a single block it is set to 1.
         ReportData.callingForm.Progress = school
         Do_Events()
         '  Add student data
         school = SumryData.Count  '   Does not select dups
         If school < 1 Then school = 1  '   Make sure it's > 0
         sql = "Select top " & school.ToString & " School_No, Student_Key,"
         sql &= " Last_Name, First_Name, Middle_Initial,"
         sql &= " Student_ID, Yr_Started_K,"
         sql &= " Date_of_Birth, Enrolled"
         sql &= " From Students (Nolock)"
         '
         school = ReportData.RetrieveData(1, sql)
         '  Reset to avoid addln sql call retrieve empty recordset
         Do_Events()
         dr = ReportData.Recordset
         '
      Catch ex As Exception
         ' The number of rows read so far is added to the error context, to help locate the row
         ' that failed.
         sql = "(Counter=" & cnt.ToString & ")"
         Err_Hndler(ex, ReportData.UserCancelled, "RptIncompCnts:DataInitialize" & sql)
      Finally
         ' Closes whichever reader is open, including after an exception.
         RptStuf.DB_Access.CloseDataReader(rdr)
      End Try
      '
   End Sub
   '
   Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
      '
      Static dataIndex As Integer = 0  '  Next data point from sorted data
      ' Static locals keep their values between Format calls, so together they act as a cursor
      ' into SumryData at pgeIndex * 88 + dataIndex.
      Static pgeIndex As Integer = 0     ' dataIndex > 88 (form feed)
      Dim lbl As String
      Dim recCnt As Integer = 0
      '
      Try
         ' Every call advances one slot. Past 88, the cursor moves to the next block, and progress
         ' shows the block number counting from 1. The very first call of block 0 only prints the
         ' section, so block 0 gets no blank separator row.
         dataIndex += 1
         Do_Events()
         If dataIndex > 88 Then
            pgeIndex += 1   '  Move to next data page
            dataIndex = 1
            ReportData.callingForm.Progress = pgeIndex + 1
         End If
         '
         If dataIndex = 1 AndAlso pgeIndex = 0 Then
            ' -
            Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
         ElseIf pgeIndex * 88 + dataIndex >= SumryData.Count Then
            ' Reaching the end of SumryData stops reading. For example, with one school Count is
            ' 88, so the call at dataIndex 88 ends the report.
            StopReading = True
            Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
         Else
            '
            ' h/b full data print
            Dim prt As Boolean = False
            ' At slot 2, the block's school number and student total go into the header boxes; a
            ' school number of 0 marks the combined block.
            If dataIndex = 2 Then
               If SumryData(pgeIndex * 88) = 0 Then
                  txt_School_No.Text = "All"
               Else
                  txt_School_No.Text = SumryData(pgeIndex * 88).ToString
               End If
               txt_TotStuds.Text = SumryData(pgeIndex * 88 + 1).ToString
            End If
            lbl = ""
            Select Case dataIndex
               Case 1 : ' - school & tot students always printed
                  ' On blocks after the first, this prints a blank separator row, with the school
                  ' boxes cleared, before the block's counters.
                  txt_School_No.Text = ""
                  txt_TotStuds.Text = ""
                  prt = True
                  lbl = ""
               ' Contact and immunization rows all divide by the block's total students in slot 1,
               ' including the non-compliant and next-due rows.
               Case 2 : If contsNoRecs > 0 Then
                     prt = True
                     lbl = "No contact records"
                     recCnt = SumryData(pgeIndex * 88 + 1)
                  End If
               Case 3 : If immsNoRecs > 0 Then
                     prt = True
                     lbl = "No immunization records"
                     recCnt = SumryData(pgeIndex * 88 + 1)
                  End If
               Case 4 : If immsNonComp > 0 Then
                     prt = True
                     lbl = "Non-compliant students"
                     recCnt = SumryData(pgeIndex * 88 + 1)
                  End If
               Case 5 : If immsNextDue > 0 Then
                     prt = True
                     lbl = "Next due immunizations passed"
                     recCnt = SumryData(pgeIndex * 88 + 1)
                  End If
               ' Each screening group's first row (no screenings) is measured against all
               ' students. Its status rows divide by the group's total slot, base + 8; for
               ' example, vision statuses in block p use slot p*88 + 15.
               Case 7, 8, 9, 10, 11, 12, 13, 14 : If scrVision > 0 Then
                     If dataIndex = 7 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Vision: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 8 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Vision: open"
                        recCnt = SumryData(pgeIndex * 88 + scrVision + scrTtl)
                     ElseIf dataIndex = 9 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Vision: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrVision + scrTtl)
                     ElseIf dataIndex = 10 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Vision: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrVision + scrTtl)
                     ElseIf dataIndex = 11 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Vision: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrVision + scrTtl)
                     ElseIf dataIndex = 12 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Vision: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrVision + scrTtl)
                     ElseIf dataIndex = 13 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Vision: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrVision + scrTtl)
                     ElseIf dataIndex = 14 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Vision: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrVision + scrTtl)
                     End If
                  End If
               ' Hearing group: base 16, statuses in slots 16 to 23, denominator in slot 24.
               Case 16, 17, 18, 19, 20, 21, 22, 23 : If scrHearing > 0 Then
                     If dataIndex = 16 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Hearing: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 17 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Hearing: open"
                        recCnt = SumryData(pgeIndex * 88 + scrHearing + scrTtl)
                     ElseIf dataIndex = 18 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Hearing: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrHearing + scrTtl)
                     ElseIf dataIndex = 19 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Hearing: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrHearing + scrTtl)
                     ElseIf dataIndex = 20 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Hearing: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrHearing + scrTtl)
                     ElseIf dataIndex = 21 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Hearing: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHearing + scrTtl)
                     ElseIf dataIndex = 22 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Hearing: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHearing + scrTtl)
                     ElseIf dataIndex = 23 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Hearing: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHearing + scrTtl)
                     End If
                  End If
               ' Spinal group: base 25, statuses in slots 25 to 32, denominator in slot 33.
               Case 25, 26, 27, 28, 29, 30, 31, 32 : If scrSpinal > 0 Then
                     If dataIndex = 25 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Spinal: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 26 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Spinal: open"
                        recCnt = SumryData(pgeIndex * 88 + scrSpinal + scrTtl)
                     ElseIf dataIndex = 27 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Spinal: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrSpinal + scrTtl)
                     ElseIf dataIndex = 28 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Spinal: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrSpinal + scrTtl)
                     ElseIf dataIndex = 29 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Spinal: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrSpinal + scrTtl)
                     ElseIf dataIndex = 30 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Spinal: referred + open "
                        recCnt = SumryData(pgeIndex * 88 + scrSpinal + scrTtl)
                     ElseIf dataIndex = 31 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Spinal: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrSpinal + scrTtl)
                     ElseIf dataIndex = 32 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Spinal: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrSpinal + scrTtl)
                     End If
                  End If
               ' Height and weight group: base 34, statuses in slots 34 to 41, denominator in slot
               ' 42.
               Case 34, 35, 36, 37, 38, 39, 40, 41 : If scrHtWt > 0 Then
                     If dataIndex = 34 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Ht/Wt: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 35 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Ht/Wt: open"
                        recCnt = SumryData(pgeIndex * 88 + scrHtWt + scrTtl)
                     ElseIf dataIndex = 36 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Ht/Wt: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrHtWt + scrTtl)
                     ElseIf dataIndex = 37 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Ht/Wt: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrHtWt + scrTtl)
                     ElseIf dataIndex = 38 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Ht/Wt: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrHtWt + scrTtl)
                     ElseIf dataIndex = 39 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Ht/Wt: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHtWt + scrTtl)
                     ElseIf dataIndex = 40 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Ht/Wt: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHtWt + scrTtl)
                     ElseIf dataIndex = 41 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Ht/Wt: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHtWt + scrTtl)
                     End If
                  End If
               ' Acanthosis group: base 43, statuses in slots 43 to 50, denominator in slot 51.
               Case 43, 44, 45, 46, 47, 48, 49, 50 : If scrAcanth > 0 Then
                     If dataIndex = 43 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Acanthosis: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 44 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Acanthosis: open"
                        recCnt = SumryData(pgeIndex * 88 + scrAcanth + scrTtl)
                     ElseIf dataIndex = 45 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Acanthosis: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrAcanth + scrTtl)
                     ElseIf dataIndex = 46 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Acanthosis: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrAcanth + scrTtl)
                     ElseIf dataIndex = 47 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Acanthosis: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrAcanth + scrTtl)
                     ElseIf dataIndex = 48 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Acanthosis: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrAcanth + scrTtl)
                     ElseIf dataIndex = 49 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Acanthosis: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrAcanth + scrTtl)
                     ElseIf dataIndex = 50 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Acanthosis: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrAcanth + scrTtl)
                     End If
                  End If
               ' Head lice group: base 52, statuses in slots 52 to 59, denominator in slot 60.
               Case 52, 53, 54, 55, 56, 57, 58, 59 : If scrHeadLice > 0 Then
                     If dataIndex = 52 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Head Lice: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 53 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Head Lice: open"
                        recCnt = SumryData(pgeIndex * 88 + scrHeadLice + scrTtl)
                     ElseIf dataIndex = 54 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Head Lice: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrHeadLice + scrTtl)
                     ElseIf dataIndex = 55 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Head Lice: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrHeadLice + scrTtl)
                     ElseIf dataIndex = 56 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Head Lice: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrHeadLice + scrTtl)
                     ElseIf dataIndex = 57 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Head Lice: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHeadLice + scrTtl)
                     ElseIf dataIndex = 58 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Head Lice: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHeadLice + scrTtl)
                     ElseIf dataIndex = 59 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Head Lice: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrHeadLice + scrTtl)
                     End If
                  End If
               ' Dental group: base 61, statuses in slots 61 to 68, denominator in slot 69.
               Case 61, 62, 63, 64, 65, 66, 67, 68 : If scrDental > 0 Then
                     If dataIndex = 61 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Dental: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 62 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Dental: open"
                        recCnt = SumryData(pgeIndex * 88 + scrDental + scrTtl)
                     ElseIf dataIndex = 63 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Dental: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrDental + scrTtl)
                     ElseIf dataIndex = 64 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Dental: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrDental + scrTtl)
                     ElseIf dataIndex = 65 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Dental: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrDental + scrTtl)
                     ElseIf dataIndex = 66 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Dental: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrDental + scrTtl)
                     ElseIf dataIndex = 67 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Dental: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrDental + scrTtl)
                     ElseIf dataIndex = 68 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Dental: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrDental + scrTtl)
                     End If
                  End If
               ' Blood pressure group: base 70, statuses in slots 70 to 77, denominator in slot
               ' 78.
               Case 70, 71, 72, 73, 74, 75, 76, 77 : If scrBloodPress > 0 Then
                     If dataIndex = 70 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Blood Pressure: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 71 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Blood Pressure: open"
                        recCnt = SumryData(pgeIndex * 88 + scrBloodPress + scrTtl)
                     ElseIf dataIndex = 72 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Blood Pressure: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrBloodPress + scrTtl)
                     ElseIf dataIndex = 73 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Blood Pressure: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrBloodPress + scrTtl)
                     ElseIf dataIndex = 74 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Blood Pressure: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrBloodPress + scrTtl)
                     ElseIf dataIndex = 75 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Blood Pressure: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrBloodPress + scrTtl)
                     ElseIf dataIndex = 76 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Blood Pressure: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrBloodPress + scrTtl)
                     ElseIf dataIndex = 77 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Blood Pressure: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrBloodPress + scrTtl)
                     End If
                  End If
               ' Drug group: base 79, statuses in slots 79 to 86, denominator in slot 87.
               Case 79, 80, 81, 82, 83, 84, 85, 86 : If scrDrug > 0 Then
                     If dataIndex = 79 AndAlso scrNoRecs > -1 Then
                        prt = True
                        lbl = "Drug: no screenings"
                        recCnt = SumryData(pgeIndex * 88 + 1)
                     ElseIf dataIndex = 80 AndAlso scrOpen > -1 Then
                        prt = True
                        lbl = "Drug: open"
                        recCnt = SumryData(pgeIndex * 88 + scrDrug + scrTtl)
                     ElseIf dataIndex = 81 AndAlso scrRefer > -1 Then
                        prt = True
                        lbl = "Drug: referred"
                        recCnt = SumryData(pgeIndex * 88 + scrDrug + scrTtl)
                     ElseIf dataIndex = 82 AndAlso scrFailed > -1 Then
                        prt = True
                        lbl = "Drug: failed"
                        recCnt = SumryData(pgeIndex * 88 + scrDrug + scrTtl)
                     ElseIf dataIndex = 83 AndAlso scrRescreen > -1 Then
                        prt = True
                        lbl = "Drug: rescreen"
                        recCnt = SumryData(pgeIndex * 88 + scrDrug + scrTtl)
                     ElseIf dataIndex = 84 AndAlso scrReferOpen > -1 Then
                        prt = True
                        lbl = "Drug: referred + open"
                        recCnt = SumryData(pgeIndex * 88 + scrDrug + scrTtl)
                     ElseIf dataIndex = 85 AndAlso scrFailedOpen > -1 Then
                        prt = True
                        lbl = "Drug: failed + open"
                        recCnt = SumryData(pgeIndex * 88 + scrDrug + scrTtl)
                     ElseIf dataIndex = 86 AndAlso scrRescreenOpen > -1 Then
                        prt = True
                        lbl = "Drug: rescreen + open"
                        recCnt = SumryData(pgeIndex * 88 + scrDrug + scrTtl)
                     End If
                  End If
               ' Slots 6, 15, 24, 33, 42, 51, 60, 69, 78, 87 and 88 land here. These are totals
               ' used only as denominators, plus the position that overlaps the next block's
               ' school number.
               Case Else : prt = False
            End Select
            If prt Then
               ' Only rows that are printed move the layout and advance to the next record, so
               ' each counter row gets its own line.
               Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or
                                 GrapeCity.ActiveReports.LayoutAction.NextRecord Or
                                 GrapeCity.ActiveReports.LayoutAction.PrintSection
               txt_Issue.Text = lbl
               If dataIndex = 1 Then   '  School row
                  txt_NumFound.Text = ""
                  txt_Percent.Text = ""
               Else
                  ' Found is the slot value, the total column shows the chosen denominator, and
                  ' the percent is found divided by that denominator times 100. For example, 12 of
                  ' 240 prints 5.0.
                  txt_NumFound.Text = SumryData(pgeIndex * 88 + dataIndex).ToString("###,##0")
                  txt_TotStuds.Text = recCnt.ToString("###,##0")
                  txt_Percent.Text = (SharedFns.DividedBy(SumryData(pgeIndex * 88 + dataIndex), recCnt) * 100#).ToString("##0.0")
               End If
            Else   '-
               ' With PrintSection alone, the layout does not move and the record does not
               ' advance, so the next Format call handles the next slot in the same place;
               ' disabled and unused slots end here.
               Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            End If
         End If
      Catch ex As Exception
         ' Errors are passed to Err_Hndler together with the user-cancel flag, so a failure on one
         ' slot is reported rather than thrown out of the event.
         Err_Hndler(ex, ReportData.UserCancelled, "RptIncompCnts:Detail")
      End Try
      '
   End Sub
   '
   Private Sub Chk_Recs(ByVal scrnTyp As String, ByVal offset As Integer)
      ' Tallies one student's screenings of one type into the group that starts at offset. Only
      ' the first record of that type dated within fromDate to toDate inclusive is examined, and
      ' the order of Scrns decides which record that is.
      Dim done As Boolean = False  '         True = At least 1 record found
      Dim stop1 As Integer = Scrns.Count - 1
      Dim ndx1 As Integer
      '
      For ndx1 = 0 To stop1
         With Scrns(ndx1)
            ' Type and result comparisons follow Option Compare Text, so case does not matter. A
            ' single record can raise several statuses; for example, a referred, not-completed
            ' vision record at offset 7 adds 1 to slots 12, 9 and 8.
            If .Screening_Type = scrnTyp AndAlso
                  .Screening_Date >= fromDate AndAlso
                  .Screening_Date <= toDate Then
               ' -- Open --
               If scrReferOpen > -1 AndAlso
                     .Referred AndAlso Not .Completed Then _
                  SumryData(offset + scrReferOpen) += 1
               ' -- Refer --
               If scrRefer > -1 AndAlso .Referred Then _
                  SumryData(offset + scrRefer) += 1
               ' -- Fail & Open --
               If scrFailedOpen > -1 AndAlso .Result = "Fail" AndAlso Not .Completed Then _
                  SumryData(offset + scrFailedOpen) += 1
               ' -- Fail --
               If scrFailed > -1 AndAlso .Result = "Fail" Then _
                  SumryData(offset + scrFailed) += 1
               ' -- ReScreen & Open --
               If scrRescreenOpen > -1 AndAlso .ReScreen AndAlso Not .Completed Then _
                  SumryData(offset + scrRescreenOpen) += 1
               ' -- ReScreen --
               If scrRescreen > -1 AndAlso .ReScreen Then _
                  SumryData(offset + scrRescreen) += 1
               ' -- Open !closed ** Warning: If this changes check for unexpected increments --
               If scrOpen > -1 AndAlso Not .Completed Then _
                  SumryData(offset + scrOpen) += 1
               '
               done = True
               ' Leaving the loop after the first match means each student adds at most 1 to each
               ' status.
               Exit For
            End If
         End With
      Next
      ' The group total rises once per call whether or not a record matched, so it counts the
      ' students checked for this type. A student with no record in the window is counted under no
      ' screenings when that status is selected.
      SumryData(offset + scrTtl) += 1
      ' -- No recs --
      If scrNoRecs > -1 AndAlso Not done Then _
         SumryData(offset + scrNoRecs) += 1
      '
   End Sub
   '
End Class
