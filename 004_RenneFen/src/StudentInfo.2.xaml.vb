Option Compare Text
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Collections.ObjectModel
Imports System.Windows.Controls

Partial Public Class StudentInfo
    Inherits System.Windows.Window


    Private Sub cmd_Print_Click(eventSender As System.Object, eventArgs As System.Windows.RoutedEventArgs) Handles cmd_Print.Click
        ' Opens a report preview window with the correct report and student.
        ' It uses many shared fns for this.
        ' Some things are done from the information here as information here applies to the report for this screen.
        Static Building_Request As Boolean
        Dim Calc_Building_List As Boolean = False
        Dim VisitSQL As String
        Dim RPT_Title As String
        Dim FileName As String
        Dim SQLDesc As sqlItem
        Dim RptF As GenericReport = Nothing
        Static RptSQL As RptCriteria = Nothing
        Dim ErrNum As Integer
        Dim I As Integer
        Dim ThisProc As Procedure

        ' Static locals keep their value between clicks, so this flag blocks a second click while
        ' a report is still being built. Every exit path, including the Exit Sub lines inside the
        ' Try, goes through Finally, which clears it again.
        If Building_Request Then Exit Sub
        Building_Request = True
        Try
            ' The button's enabled state is checked here as well, because this handler can be
            ' reached while the button is disabled.
            If Not cmd_Print.IsEnabled Then Exit Sub

            ' get the current Student_Key
            If cur_stud.Student_Key < 1 Then
                ' A Student_Key below 1 means no student is loaded, so nothing is built or
                ' printed.
                RPT_Title = "You must select a student before you can generate a report."
                ShowMsg(RPT_Title, "No Student Selected")
                Exit Sub
            End If

            ' get the report list item selected
            FileName = PrtList.GetRpt(cbo_PrintList).Trim
            ' When the list gives no report name, the combo box text is used instead. Only text
            ' containing "EAP" leads to a report, the form letter. String.Contains is
            ' case-sensitive even under Option Compare Text.
            If FileName.Length = 0 Then
                ' try to get the text from the combo box.
                FileName = Get_cbo_SelectedText(cbo_PrintList).Trim
                ' is this the form letter print?
                If FileName.Contains("EAP") Then
                    ' yes
                    FileName = "FormLetter"
                Else
                    ' no, so we are missing what is needed.
                    RPT_Title = "Please select the report that you want from the list to the left"
                    ShowMsg(RPT_Title, "No Report selected")
                    Exit Sub
                End If
            End If

            ' create the Criteria clause
            If RptSQL Is Nothing Then
                ' RptSQL is a Static local as well. It is created once and then reused, so it must
                ' be cleared here or criteria from the previous print would carry over.
                RptSQL = New RptCriteria()
            End If
            RptSQL.Clear()

            ' get the report by file name
            RptF = clsRptList.Get_RptByName(FileName.Replace("*", ""))

            ' Create the title
            RPT_Title = cur_stud.FullName(True)
            ' Each Case below adds its suffix to this name or a prefix in front of it. The cases
            ' that rebuild the title from FullName start from the same text.
            RptF.Title = RPT_Title

            ' create the need clause
            VisitSQL = ""

            ' build the basic SQL
            RPT_Title = Share_Rpts.Table_Abbr(RptF.MainTable)

            ' now collect those findings for the selected student.
            SQLDesc = New sqlItem(RptSQL.Count)
            ' After Clear, RptSQL.Count is 0, so the student key is always the first criterion.
            ' Every report printed from this screen is limited to the selected student.
            SQLDesc.Type = sqlItem.sqlItemType.Main_Test
            SQLDesc.Level = 1
            SQLDesc.DataType = sqlItem.sqlItemDataType.dtInteger
            SQLDesc.DataLength = 1
            SQLDesc.DisplayText = "Student Key"
            SQLDesc.TableName = "Students"
            SQLDesc.ColumnName = "Student_Key"
            SQLDesc.Comparators = "=<>-^&|~"
            SQLDesc.Translate = False
            SQLDesc.DataSelected = cur_stud.Student_Key.ToString
            RptSQL.Add(SQLDesc)

            ' Is there no School No 
            If DB_Access.School_No <> cur_stud.School_No Then
                ' then use the current student's school.
                DB_Access.School_No = cur_stud.School_No
            End If

            ' Clean this up for the report printing and make any other required changes.
            Select Case FileName
                Case "Student"
                    RptF.Title &= " (Comprehensive)"
                    Dim colScreens As Collection(Of String) = Nothing
                    colScreens = Generic.GetAuxScreenings()
                    ' FileName is reused here as a buffer. The Select has already matched, and
                    ' FileName is not read again afterwards. With two auxiliary screenings A and
                    ' B, NameAddr becomes "Spinal<Tab>A<Tab>B".
                    FileName = "Spinal"
                    For I = 0 To colScreens.Count - 1
                        ' use the Aux name for the rest.
                        FileName &= vbTab & colScreens(I)
                    Next
                    RptF.NameAddr = FileName
                Case "Student_Sub1"
                    RptF.Title &= " (Withdraw)"
                Case "Contacts"
                    RptF.Title &= " (Contacts)"
                Case "Visit_Dtl"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    ' An empty visit selection means there is no extra filter, and no tables are
                    ' added. When there is one, Visit_Log is added only if it is not already in
                    ' the list. Visit_Special is added only when the SQL refers to that table's
                    ' abbreviation followed by a dot.
                    If VisitSQL.Length > 0 Then
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            ' the report code needs these.
                            RptF.TableList.Add("Visit_Log")
                        End If
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Visit Detail)"
                Case "Visit_Hist"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Visit History)"
                Case "Visit_Mid"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (S/O/I)"
                Case "Visit_Sumry"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Visit Summary)"
                Case "Interventions"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Interventions)"
                Case "MedCodeVisit_Sumry"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Med Code Summary)"
                Case "MedCodes"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Med Codes)"
                Case "Diabetes"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Glucometer)"
                Case "Asthma"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Flowmeter)"
                Case "BloodPress"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Blood Pressure)"
                Case "PulseOx"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Pulse Oximeter)"
                Case "Output"
                    ' get the SQL code if needed.
                    VisitSQL = BuildVisitSelect()
                    If VisitSQL.Length > 0 Then
                        ' add the other tables if need as needed.
                        If Not RptF.TableList.Contains("Visit_Log") Then
                            RptF.TableList.Add("Visit_Log")
                        End If
                        ' the report code needs these.
                        If VisitSQL.Contains(Share_Rpts.Table_Abbr("Visit_Special") & ".") Then
                            RptF.TableList.Add("Visit_Special")
                        End If
                    End If
                    RptF.Title &= " (Output)"
                Case "MedsLst"
                    ' set for all current meds.
                    RptF.Title &= " (Current Meds)"
                Case "MedsLstYear"
                    ' set for this year's range
                    RPT_Title = cur_stud.FullName(True)
                    RptF.Title = RPT_Title
                    RptF.Title &= " (This Year's Meds)"
                Case "MedsLstHist"
                    ' set for all current meds.
                    RPT_Title = cur_stud.FullName(True)
                    RptF.Title = RPT_Title
                    RptF.Title &= " (Meds History)"
                Case "StudMedsLst"
                    ' set for all current meds for one student.
                    RptF.Title &= " (Medications)"
                Case "MedCntAudit"
                    ' set for all current meds for one student.
                    RptF.Title &= " (Med Audit)"
                    ' Add Med_Key to the Where
                    SQLDesc = New sqlItem(RptSQL.Count)
                    SQLDesc.Type = sqlItem.sqlItemType.Main_Test
                    SQLDesc.Level = 1
                    SQLDesc.DataType = sqlItem.sqlItemDataType.dtInteger
                    SQLDesc.DataLength = 1
                    SQLDesc.DisplayText = "Med Key"
                    SQLDesc.TableName = "MedGeneral"
                    SQLDesc.ColumnName = "Med_Key"
                    SQLDesc.Comparators = "=<>-^&|~"
                    SQLDesc.Translate = False
                    SQLDesc.DataSelected = Get_CurrentMedication.Med_Key.ToString
                    RptSQL.Add(SQLDesc)
                    ' Add Med_No to the Where
                    SQLDesc = New sqlItem(RptSQL.Count)
                    SQLDesc.Type = sqlItem.sqlItemType.Main_Test
                    SQLDesc.Level = 1
                    SQLDesc.DataType = sqlItem.sqlItemDataType.dtInteger
                    SQLDesc.DataLength = 1
                    SQLDesc.DisplayText = "Med #"
                    SQLDesc.TableName = "MedGeneral"
                    SQLDesc.ColumnName = "Med_No"
                    SQLDesc.Comparators = "=<>-^&|~"
                    SQLDesc.Translate = False
                    SQLDesc.DataSelected = Get_CurrentMedication.Med_No.ToString
                    RptSQL.Add(SQLDesc)
                    ' Add Visit_Date to the Where
                    If cbo_ShowMeds.SelectedIndex = 0 Then
                        SQLDesc = New sqlItem(RptSQL.Count)
                        SQLDesc.Type = sqlItem.sqlItemType.Main_Test
                        SQLDesc.Level = 1
                        SQLDesc.DataType = sqlItem.sqlItemDataType.dtDate
                        SQLDesc.DataLength = 0
                        SQLDesc.DisplayText = "Visit Dates"
                        SQLDesc.TableName = "Visit_Log"
                        SQLDesc.ColumnName = "Visit_Date"
                        SQLDesc.Comparators = "-=<>^&|~"
                        SQLDesc.Translate = False
                        SQLDesc.DataSelected = NA_Globals.StartDate.ToString("MM/dd/yy")
                        RptSQL.Add(SQLDesc)
                    End If
                Case "AAI", "AASumry"
                    ' this is the alerts report
                    ' sub reports are 00, 10, 20, 30, 40, 50, 60, 70, 80, 90
                    ErrNum = (cbo_ShowAA2s.SelectedIndex * 10)
                    If ErrNum < 0 Then ErrNum = 0
                    RptF.SubReportNo += CShort(ErrNum)
                    RptF.Title &= " (Alerts)"
                Case "AllergySumry"
                    ' this is the Allergies report
                    ' sub reports are 00, 10, 20, 30, 40, 50, 60, 70, 80, 90
                    ErrNum = (cbo_ShowAA2s.SelectedIndex * 10)
                    ' The offset works the same way as for the alerts report: a combo index of 2
                    ' adds 20, and no selection adds 0.
                    If ErrNum < 0 Then ErrNum = 0
                    RptF.SubReportNo += CShort(ErrNum)
                    RptF.Title &= " (Allergies)"
                Case "GENALERT"
                    ' this is the general alerts report
                    ' sub reports are 00, 10, 20, 30, 40, 50, 60, 70, 80, 90
                    ErrNum = (cbo_ShowAA2s.SelectedIndex * 10)
                    ' The offset works the same way as for the alerts report above.
                    If ErrNum < 0 Then ErrNum = 0
                    RptF.SubReportNo += CShort(ErrNum)
                    RptF.Title &= " (Gen. Alerts)"
                Case "Immunz"
                    ' put the assessment date into the 
                    RptF.NameAddr = txt_Assess_Date.Text.Trim
                Case "ImmNonCompStuds"
                    ' put the assessment date into the 
                    RptF.Title &= " (Non-Compliant)"
                    RptF.NameAddr = txt_Assess_Date.Text.Trim
                Case "ImmsLabel"
                    ' print the label.  No conditions here
                    RptF.Title &= " (Imms Label)"
                Case "Screenings", "Screenings*"
                    ' only one report and call
                    RptF.Title &= " (All Screenings)"
                    ' set the tile in the report so that it shows the screening name.
                    If FileName = "Screenings*" Then
                        RptF.BodyText = "(All)"
                    Else
                        RPT_Title = Get_ScreenTypeName(Get_ScreenTypeNum)
                        RptF.BodyText = RPT_Title
                    End If
                Case "ScreeningsEval", "ScreeningsEval*"
                    ' only one report and call
                    RptF.BodyText = "(All)"
                Case "ScrnAbnOther"
                    RPT_Title = Get_ScreenTypeName(Get_ScreenTypeNum)
                    RptF.BodyText = RPT_Title
                    RptF.Title &= " (Abnormal " & RPT_Title & ")"
                Case "ScrnRefer"
                    RPT_Title = Get_ScreenTypeName(Get_ScreenTypeNum)
                    RptF.BodyText = RPT_Title
                    RptF.Title &= " (Referred " & RPT_Title & ")"
                Case "ChartHTWT_BMI"
                    RptF.Title &= " (HT/WT/BMI)"
                Case "ScrnFailOther"
                    RPT_Title = Get_ScreenTypeName(Get_ScreenTypeNum)
                    RptF.BodyText = RPT_Title
                    RptF.Title &= " (Failed " & RPT_Title & ")"
                Case "ScrnReferAll"
                    RPT_Title = Get_ScreenTypeName(Get_ScreenTypeNum)
                    RptF.BodyText = RPT_Title
                    RptF.Title &= " (Pending " & RPT_Title & ")"
                Case "ScrnMissed"
                    RPT_Title = Get_ScreenTypeName(Get_ScreenTypeNum)
                    RptF.BodyText = RPT_Title
                    RptF.Title &= " (Missed " & RPT_Title & ")"
                    ' add in the condition for the recent screenings
                    RPT_Title = "Screenings"
                    RPT_Title = Share_Rpts.Table_Abbr(RPT_Title)
                    ' This gives, for example, " And |(S.Screening_Date >= <recent start> And
                    ' S.Screening_Date IS NOT NULL)", where S is the table abbreviation for
                    ' Screenings. It starts with " And" because it is appended to whatever WHERE
                    ' text the report already carries.
                    RPT_Title = " And |(" & RPT_Title & ".Screening_Date >= " & _
                        Prep_Fld(Get_RecentStartDate) & " And " & _
                        RPT_Title & ".Screening_Date IS NOT NULL)"
                    RptF.sqlClause_Where &= RPT_Title
                Case "ProcsLst"
                    Calc_Building_List = True
                    ' set for all current procedures.
                    RPT_Title = cur_stud.FullName(True)
                    RptF.Title = RPT_Title & " (Current Procedures)"
                Case "ProcsLstYear"
                    ' set for years procedures.
                    Calc_Building_List = True
                    RPT_Title = cur_stud.FullName(True)
                    RptF.Title = RPT_Title & " (Year's Procedures)"
                Case "ProcsLstHist"
                    ' set for all current procedures.
                    Calc_Building_List = True
                    RPT_Title = cur_stud.FullName(True)
                    RptF.Title = RPT_Title & " (Procedures History)"
                Case "StudProcsLst"
                    ' set for all current procedures for one student.
                    Calc_Building_List = True
                    RptF.Title &= " (Procedures)"
                Case "Comments"
                    ' leave off the Caption
                    RptF.Title &= " (Comments)"
                Case "DocsSumry"
                    ' leave off the Caption
                    RptF.Title &= " (Documents)"
                Case "IHPs"
                    ' leave off the Caption
                    RptF.Title = "IHP for " & RptF.Title
                Case "IHPsSumry"
                    ' leave off the Caption
                    RptF.Title = "IHPs for " & RptF.Title
                Case "FormLetter"
                    ' leave off the Caption
                    RptF.Title = "EAP for " & RptF.Title
                    ' get the text from the RTFBox.
                    RPT_Title = Generic.RTF_Control_GetText(rtb_EAP)
                    ' An empty EAP text stops the print before anything is prepared or saved.
                    If RPT_Title.Length = 0 Then
                        ' nothing so don't print
                        RPT_Title = "Please select the EAP that you want printed from the list at the top."
                        ShowMsg(RPT_Title, "No EAP selected")
                        Exit Sub
                    Else
                        ' set the .BodyText;
                        RptF.BodyText = RPT_Title
                    End If
                ' Names not listed here are not printed from this screen. Finally still clears the
                ' busy flag.
                Case Else
                    ' this is another report.  Not currently required.
                    ' nothing to do but add it.
                    Exit Sub
            End Select

            ' if need be adjust for listing procedures.
            If Calc_Building_List AndAlso Me("Procs") Then
                Calc_Building_List = False
                ' and clean up the procedures for reporting purposes.
                ' We now get by Time Of Day, frequency
                For I = 0 To cur_stud.Procs.Count - 1
                    ThisProc = cur_stud.Procs(I)
                    If Not ThisProc.Frequency.ToUpper.Contains("PRN") Then
                        ' A non-PRN procedure with no usable time (0 or less, or 2360 and above)
                        ' is given 2359, the largest value below that bound. An empty frequency is
                        ' marked "prn-xyz" so it can be found and cleared again. The PRN check
                        ' uses ToUpper, so "prn", "PRN" and "Prn" are all skipped.
                        If ThisProc.Time_Of_Day <= 0 OrElse ThisProc.Time_Of_Day >= 2360 Then
                            ThisProc.Time_Of_Day = 2359
                            If ThisProc.Frequency.Trim.Length = 0 Then ThisProc.Frequency = "prn-xyz"
                            Calc_Building_List = True
                        End If
                    End If
                    ThisProc = Nothing
                Next
            End If

            ' decide if the RPTSQL.SQL needs to be modified or not.
            If VisitSQL.Length > 0 Then

                ' yes it does
                ' make the criteria and add it.
                SQLDesc = New sqlItem(RptSQL.Count)
                SQLDesc.Type = sqlItem.sqlItemType.SQL_Code
                SQLDesc.Level = 1
                SQLDesc.DataType = sqlItem.sqlItemDataType.dtText
                SQLDesc.DataLength = 1
                SQLDesc.DisplayText = "SQL Code"
                SQLDesc.TableName = "Students"     ' add the sql clause to this one.
                SQLDesc.ColumnName = "Student_KeyX"
                SQLDesc.Comparators = "=<>-^&|~"
                SQLDesc.Translate = False
                SQLDesc.DataSelected = VisitSQL
                RptSQL.Add(SQLDesc)
            End If

            ' we will print this report.
            ' We use a special PrepareReport sub here as it let us keep just what we want this time.
            If Generic.PrepareReport(RptF, RptSQL) Then
                ' save the student information for next time.
                If uiTrace Then Logit.LogMulti("StudentInfo.cmd_Print_Click: calling Update_Student_Rec function")
                If Update_Student_Rec(cur_stud) Then
                    SafeNativeMethods.Do_Events()
                    ' The open report list is cleared first, so it holds only this report when it
                    ' is submitted.
                    Open_IRpts.Clear()
                    ' add the report to the open Irpts
                    Open_IRpts.Add(RptF)
                    clsRptList.Submit(RptF.KeyName, cur_stud.Student_Key)
                End If
            End If
        Catch ex As Exception
            ' HandleError shows the message and decides whether the exception is rethrown.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ShowMsg_Rethrow, 235349, "Error printing student report.", ex, "No remedy is available.", "StudentInfo:cmd_Print_Click")
            If rethrow Then Throw
        Finally
            ' This runs on every exit, including each Exit Sub above, so the next click is never
            ' blocked.
            RptF = Nothing
            Building_Request = False
            ' restore proc set, whether the report was printed or not. Update_Student_Rec received
            ' the procedures while they still held 2359 and "prn-xyz"; the report reads them from
            ' the database, so only the in-memory list is put back here. Because of Option Compare
            ' Text, the "prn-xyz" test ignores case. Any procedure that now holds 2359 ends up at
            ' 0, whatever its value was before.
            If Calc_Building_List Then
                For I = 0 To cur_stud.Procs.Count - 1
                    ThisProc = cur_stud.Procs(I)
                    If ThisProc.Time_Of_Day = 2359 Then
                        ThisProc.Time_Of_Day = 0
                        If ThisProc.Frequency = "prn-xyz" Then ThisProc.Frequency = ""
                    End If
                    ThisProc = Nothing
                Next
            End If
        End Try
    End Sub

    Private Sub cmd_Quit_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cmd_Quit.Click
        Me.Close()
    End Sub

    Private Sub cmd_AddStudent_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cmd_AddStudent.Click
        ' run the normal system then set us up for the add.
        Static IsBusy As Boolean
        ' This is the same Static re-entry guard as for printing. Clicks during start-up or
        ' shutdown are ignored.
        If IsBusy Then Exit Sub
        If StartUp_Shutdown Then Exit Sub
        Try
            ' IsBusy is set inside the Try, so Finally always clears it, even if something below
            ' throws.
            IsBusy = True
            If cbo_Students.Items.Count > 0 Then
                ' The first student entry is selected before access is applied again for the
                ' user's level.
                cbo_Students.SelectedIndex = 0
            End If
            Set_Access(NA_Globals.UserLevel)
            SafeNativeMethods.Do_Events()
            ' Focus moves to the name box only after pending UI work has been processed.
            txt_Name_0.Focus()

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ShowMsg_Rethrow, 235539, "Error when adding a student record.", ex, "No remedy is available.", "StudentInfo:cmd_AddStudent_Click")
            If rethrow Then Throw
        Finally
            IsBusy = False
        End Try

    End Sub

End Class
