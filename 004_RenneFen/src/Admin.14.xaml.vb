Option Compare Text

Imports NAV4_DBAcc
Imports DorvaLor
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor.Share_Rpts
Imports DorvaLor.RptFile_Share

Partial Public Class Admin
   Inherits System.Windows.Window


#Region "Build SQL Clauses"
   ''' <summary>
   ''' Returns the report with its SELECT, FROM, WHERE and ORDER BY clauses filled in, or Nothing
   ''' after a message has been shown when the report or its tables cannot be resolved.
   ''' </summary>
   Private Function Build_SQL_Clauses(ByVal rptIndex As Integer) As GenericReport

   ' (1) Build sql WHERE clause from auxillary info (Selection date range, etc)
   ' (2) Assemble SELECT clause from the report and the selected fields.
   ' (3) Assemble ORDER BY clause from the selected fields.
   
      Build_SQL_Clauses = Nothing
      Dim errmsg As String = ""
      Dim fullsql As String = ""
      Dim newsql As String = Nothing
      Dim ii As Integer
      Dim foundTchrIdx As Integer
      Dim foundScrnTyp As Integer
      Dim cTbl As New clsSQL_Tables
      Dim rpt As GenericReport = Nothing
      Try
         If opt_RptFor_3.IsChecked Then
            'see if any fill-in field names are mentioned in the rich text field
            fullsql = RTF_Control_GetText(rtb_Letter)
            'This database version may not contain the newer fill-in fields.
            If fullsql.Contains("{ImmunizationsList}") OrElse fullsql.Contains("{ScreeningData}") _
             OrElse fullsql.Contains("<ImmunizationsList>") OrElse fullsql.Contains("<ScreeningData>") _
             OrElse fullsql.Contains("<TodaysDate>") OrElse fullsql.Contains("<FullName_FF>") _
             OrElse fullsql.Contains("<FullName>") _
             OrElse fullsql.Contains("<DOB>") OrElse fullsql.Contains("<Student_ID>") _
             OrElse fullsql.Contains("<StudentAddress>") OrElse fullsql.Contains("<SchoolName>") _
             OrElse fullsql.Contains("<Grade>") OrElse fullsql.Contains("<NurseName>") _
             OrElse fullsql.Contains("<TeacherName>") OrElse fullsql.Contains("<TeacherName_FF>") _
             OrElse fullsql.Contains("<ParentPhones>") Then
               ' Any fill-in tag in the letter text switches to the FormLetterFillIn report,
               ' overriding the rptIndex passed in.
               rptIndex = Open_IRpts.Get_Index("FormLetterFillIn")
            End If
         End If

         rpt = Open_IRpts.Get_Rpt(rptIndex)
         If rpt.ReportName.Trim.Length = 0 Then
            fullsql = "Unexpected error (3)." & CRLF & "Cannot locate the selected report."
            ShowMsg(fullsql, "Internal Error")
            Return Nothing
         End If

         If opt_RptFor_3.IsChecked Then      'Info-Letter
            ' Text that starts with "{" is kept as is; otherwise every brace becomes an angle
            ' bracket, so "{ScreeningData}" is stored as "<ScreeningData>".
            If Not fullsql.StartsWith("{") Then
               fullsql = fullsql.Replace("{", "<")
               fullsql = fullsql.Replace("}", ">")
            End If
            rpt.BodyText = fullsql
         ElseIf opt_RptFor_5.IsChecked Then  'Screening-Type
            If rpt.ReportName = "ScrnNoticeMulti" Then
               'This Select Field is not to be displayed on report nor appear in listview.
               foundScrnTyp = rpt_SelFlds.Find_Index("Screenings", "Screening_Type")
               ' Option Compare Text makes this "=" and the other "=" and "<>" name checks
               ' case-insensitive, but Contains, IndexOf and Replace stay case-sensitive.
               If "(All)" = cbo_ScreeningType.Text Then
                  'remove screening type from output.
                  If foundScrnTyp > -1 Then
                     rpt_SelFlds.RemoveAt(foundScrnTyp)
                     ' The display list can be shorter than rpt_SelFlds, so its removal is
                     ' guarded; both lists are kept in the same order by index.
                     If foundScrnTyp < disp_FldsList.Count Then disp_FldsList.RemoveAt(foundScrnTyp)
                  End If
               ElseIf foundScrnTyp = -1 Then
                  'Add screening type to output.
                  foundScrnTyp = selFlds.Find_Index("Screenings", "Screening_Type")
                  If foundScrnTyp > -1 Then
                     rpt_SelFlds.Add(selFlds(foundScrnTyp))
                     Dim fld As sqlItem = rpt_SelFlds(rpt_SelFlds.Count - 1)
                     fld.DataSelected = "[" & cbo_ScreeningType.Text & "]"
                     ' Using one above the highest existing key keeps the added field's key
                     ' unique.
                     fld.UniqKey = rpt_SelFlds.Get_Highest_KeyNo() + 1
                  End If
               End If
            Else
               rpt.BodyText = cbo_ScreeningType.Text
            End If
         End If

         Update_Sorts()
         AddSupCriteria()

         foundTchrIdx = rpt_SelFlds.Find_Index("Teachers", "Teacher_Key")
         rpt.sqlClause_Select = rpt.Select_String

         If rpt.ReportName = "MedsSched" Then  'the From and Where clauses were pre-assembled when the report was created.
            'remove undesired sel fields
            ii = rpt_SelFlds.Count - 1
            ' Walking from the end lets RemoveAt drop items without shifting the ones not yet
            ' visited.
            Do Until ii < 0
               fullsql = rpt_SelFlds(ii).TableName
               If Not rpt.TableList.Contains(fullsql) Then
                  'requested table is NOT included in the pre-configured from & where clauses so omit column from report.
                  rpt_SelFlds.RemoveAt(ii)
                  If ii < disp_FldsList.Count Then disp_FldsList.RemoveAt(ii)
               End If
               ii -= 1
            Loop
            'these select fields have already been placed in the proper order.
            'this is because the distinct and order by clauses are not selectable for a pre-assembled report.
            newsql = Nothing
            ' Resetting to -1 passes False to Build_Aux_WhereClauses and skips the Teachers join
            ' rewrite further down.
            If foundTchrIdx > -1 Then
               'remove Teachers.Teacher_Key from sortby because it will be displayed
               'in the meds_by_tchr html page as the table heading via a js fn.
               foundTchrIdx = -1
            End If
         Else
            For ii = 0 To rpt_SelFlds.Count - 1
               With rpt_SelFlds(ii)
               fullsql = .TableName
                  If Not rpt.TableList.Contains(fullsql) Then rpt.TableList.Add(fullsql)
                  If fullsql = "Visit_Special" AndAlso .ColumnName = "Visit_Type" AndAlso .DataSelected.Contains("[Impairment Assessment]") _
                   AndAlso Not rpt.TableList.Contains("Visit_ImpAssess") Then
                     'include this table as needed to retrieve the impairment assessment flag value.
                     rpt.TableList.Add("Visit_ImpAssess")
                  End If
                  'is a supplemental criterion applied to column?
                  fullsql = .AdditionalClause.Trim
                  ' A supplemental clause that refers to "VL." needs Visit_Log in the table list.
                  If 0 < fullsql.Length AndAlso fullsql.Contains("VL.") AndAlso Not rpt.TableList.Contains("Visit_Log") Then
                     'column should be found in the visit_log table-valued function so don't add visit_history table.
                     'NOTE - The calling function must contain "declare @VL varchar(20), @VH varchar(20)" in sql stmt.
                     rpt.TableList.Add("Visit_Log")
                  End If
               End With
            Next
            'extra fields must be selected to resolve "group by" parameter when teachers table is in from clause.
            If rpt_SelFlds.Find_Index("Students", "Teacher_Key") > -1 OrElse
             rpt_SelFlds.Find_Index("Teachers", "Teacher_Key") > -1 OrElse
             String.Compare(rpt.ReportName, "Visit_TchrSumry", StringComparison.InvariantCultureIgnoreCase) = 0 Then
               If Not rpt.TableList.Contains("Teachers") Then rpt.TableList.Add("Teachers")
            End If
            If rpt.TableList.Contains("Visit_Log") OrElse rpt.TableList.Contains("Visit_Meds") OrElse
             rpt.TableList.Contains("Visit_Procs") OrElse rpt.TableList.Contains("Visit_Special") Then
               ' Visit_Hist never gets vwHighest_Revno added here.
               If Not rpt.TableList.Contains("vwHighest_Revno") AndAlso rpt.ReportName <> "Visit_Hist" Then
                  'table valued function represents the last [non-deleted] version of each visit_log entry.
                  ii = rpt.TableList.IndexOf("Visit_Log")
                  If ii = -1 Then
                     ii = rpt.TableList.IndexOf("Visit_Meds")
                     If ii = -1 Then
                        ii = rpt.TableList.IndexOf("Visit_Procs")
                        If ii = -1 Then
                           ii = rpt.TableList.IndexOf("Visit_Special")
                        End If
                     End If
                  End If
                  ' ii cannot be -1 here, because the outer test requires one of the four visit
                  ' tables. The view goes in just before the first one found.
                  rpt.TableList.Insert(ii, "vwHighest_Revno")
               End If
            End If
         End If
         ' Duplicates are dropped after Get_Tables_Needed expands the list. An empty result stops
         ' the report.
         rpt.TableList = GetUniqueCol(cTbl.Get_Tables_Needed(rpt.TableList))
         If rpt.TableList.Count = 0 Then
            fullsql = "Unexpected error (1)." & CRLF & "Cannot determine which data tables to use."
            ShowMsg(fullsql, "Internal Error")
            Return Nothing
         End If

         errmsg = Build_Aux_WhereClauses(rpt, foundTchrIdx <> -1)  '  ########## GET AUX SELECTION CRITERIA. ###########
         ' "Failed" means Build_Aux_WhereClauses has already reported the problem.
         If errmsg = "Failed" Then Return Nothing
         newsql = rpt_SelFlds.SQL_Where(rpt)

         ' This assumes SQL_Where returns text that starts with "Where" whenever it is non-empty.
         ' For example, "Where A" and "B" combine into "Where A And B".
         If errmsg.Length > 0 AndAlso newsql.Length > 0 Then
            newsql &= " And " & errmsg
         ElseIf errmsg.Length > 0 Then
            newsql = "Where " & errmsg
         End If

         rpt.sqlClause_Where = newsql

         'get school_no from where clause when user selects only one school from multiple schls list
         If allSchls.ListofActiveSchools.Contains(",") Then
            ii = newsql.IndexOf(Table_Abbr("Students") & ".School_No IN(")
            If ii >= 0 Then
               ' The offset of 16 assumes the text starting there begins at the opening
               ' parenthesis of the IN list.
               errmsg = newsql.Substring(ii + 16)
               ii = FindClosingParen(errmsg, 0)
               If ii > 0 Then
                  ' Keeps the text between position 0 and the closing parenthesis. For "(12,15)"
                  ' with ii = 6, this gives "12,15", and the first school "12" is taken.
                  errmsg = errmsg.Substring(1, ii - 1)
                  ii = errmsg.IndexOf(",")
                  If ii > -1 Then errmsg = errmsg.Substring(0, ii)
                  ii = NAV4_DBAcc.SharedFns.ParseInt(errmsg, -1)
                  ' Only values from 1 to 999 are used, so CShort cannot overflow. An unparsable
                  ' value (-1) leaves School_No unchanged.
                  If ii > 0 AndAlso ii < 1000 Then DB_Access.School_No = CShort(ii)
               End If
            End If
         End If

         'include situational selection criteria omitted from building of the where clause by SQL_Where()
         newsql = RestrictedValues(rpt_SelFlds, rpt.ReportName)
         If 0 < newsql.Length Then
            ' "|" separates the restricted values from body text that is already there. It is not
            ' added when the body is empty.
            If 0 < rpt.BodyText.Length Then newsql = "|" & newsql
            rpt.BodyText &= newsql
         End If

         newsql = rpt_SelFlds.SQL_From(rpt.TableList)
         If newsql.Length = 0 Then
            fullsql = "Unexpected error (2)." & CRLF & "Cannot determine which data tables to access."
            ShowMsg(fullsql, "Internal Error")
            Return Nothing
         End If
         ' Replace only matches the exact join text that SQL_From produced, so any change to the
         ' spacing or abbreviations there disables this rewrite.
         If foundTchrIdx <> -1 Then
            If opt_RptFor_1.IsChecked Then
               'the teacher_key column serves as the room number when the visit_log table is in the from and where with the teachers table.
               newsql = newsql.Replace("On " & Table_Abbr("Students") & ".Teacher_Key = " & Table_Abbr("Teachers") & ".Teacher_Key", _
                                       "On " & Table_Abbr("Visit_Log") & ".Student_Key = " & Table_Abbr("Teachers") & ".Teacher_Key")
            ElseIf opt_RptFor_2.IsChecked AndAlso newsql.Contains("Visit_Log") Then
               'the teacher_key column serves as the school_no when the visit_log table is in the from and where with the teachers table.
               newsql = newsql.Replace("On " & Table_Abbr("Students") & ".Teacher_Key = " & Table_Abbr("Teachers") & ".Teacher_Key", _
                                       "On " & Table_Abbr("Visit_Log") & ".Student_Key = " & Table_Abbr("Teachers") & ".Teacher_Key")
            End If
         End If
         rpt.sqlClause_From = newsql

         newsql = rpt_SelFlds.SQL_OrderBy(rpt.ReportType, rpt.TableList)

         'Allow full control to the caller when using advanced mode (all fields).
         'Do not include order by clause in process stmt and rpt_generator needs
         'the exact order by clause that was found in the pre-configured report.
         If rpt.ReportName = "TchrCmplnt" Then
            'Order of sel. criteria is critically important 
         Else
            ' These three summaries get no ORDER BY clause; TchrCmplnt keeps the one from
            ' SQL_OrderBy.
            If rpt.ReportName = "HearingSumry" OrElse
             rpt.ReportName = "DentalSumry" OrElse
             rpt.ReportName = "SpinalSumry" Then
               newsql = ""
            End If
         End If

         rpt.sqlClause_OrderBy = newsql

         fullsql = rpt.sqlClause_Select
         errmsg = DistinctWithSort(fullsql, newsql)
         ' The SELECT clause is reassigned only when DistinctWithSort changed it to suit the ORDER
         ' BY.
         If fullsql <> errmsg Then rpt.sqlClause_Select = errmsg

      Catch ex As Exception
         rethrow = errhdlr.HandleError( _
         Error_Handler.ErrActions.LogMsg_ErrBox_EndProg, 235253, _
         "Error encountered while creating the report selection criteria.", _
         ex, "No remedy is available.", "Admin:Build_SQL_StmtI")
         If rethrow Then Throw
      End Try

      Return rpt

   End Function
#End Region

#Region "Command Buttons and Other Clicks"
   Private Sub cmd_UpDown_Click(ByVal incr As Integer)
      'incr = 1 to shift item down (by user) or incr = -1 to shift item up (by user).
      Dim upd_ctrl As Boolean = prog_ctrl
      Dim dispFld As New dispAuxRec
      Dim sqlFld As New sqlItem(-1)
      If Not Get_SelectionData(dispFld, sqlFld) Then Return

      Dim ndxD As Integer = disp_FldsList.IndexOf(dispFld)
      Dim ndxS As Integer = rpt_SelFlds.IndexOf(sqlFld)
      If incr < 0 Then
         ' The first item cannot move up; the beep is the only feedback.
         If ndxD < 1 Then
            SoundBeep()
            Return
         End If
         disp_FldsList.RemoveAt(ndxD)
         ndxD -= 1
         disp_FldsList.Insert(ndxD, dispFld)
         If ndxS < 1 Then Return
         rpt_SelFlds.RemoveAt(ndxS)
         ndxS -= 1
         rpt_SelFlds.Insert(ndxS, sqlFld)
      ElseIf incr > 0 Then
         If ndxD >= disp_FldsList.Count - 1 Then
            SoundBeep()
            Return
         End If
         disp_FldsList.RemoveAt(ndxD)
         ndxD += 1
         ' After RemoveAt the list is one shorter, so ndxD can equal Count. Add is used then, and
         ' Insert otherwise.
         If ndxD >= disp_FldsList.Count Then
            disp_FldsList.Add(dispFld)
         Else
            disp_FldsList.Insert(ndxD, dispFld)
         End If
         If ndxS >= rpt_SelFlds.Count - 1 Then Return
         rpt_SelFlds.RemoveAt(ndxS)
         ndxS += 1
         If ndxS >= rpt_SelFlds.Count Then
            rpt_SelFlds.Add(sqlFld)
         Else
            rpt_SelFlds.Insert(ndxS, sqlFld)
         End If
      Else
         Return
      End If
      dispFld = Nothing : sqlFld = Nothing
      lv_FldsList.Items.Refresh()
      Try
         ' Setting prog_ctrl marks this SelectedIndex change as made by the program rather than by
         ' the user.
         prog_ctrl = True
         If ndxD < rpt_SelFlds.Count Then
            lv_FldsList.SelectedIndex = ndxD
         Else
            lv_FldsList.SelectedIndex = ndxD - 1
         End If
      Catch ex As Exception
      Finally
         prog_ctrl = upd_ctrl
      End Try

   End Sub

#End Region

#Region "Crit_Save"
   Private Function Crit_Save(ByVal schlNo As Integer, ByVal critNam As String) As Boolean
      Try
         ' The serialized criteria are stored for the school under the name critNam with the type
         ' "SQL-Sel".
         Dim newCrits As String = rpt_SelFlds.Text
         Dim fltr As New FormLetters
         ' schlNo must fit in a Short; otherwise CShort throws an OverflowException, which goes to
         ' the handler below.
         fltr.Update(CShort(schlNo), critNam, newCrits, "SQL-Sel", ProjStuf.NA_Globals.DBType, True)
      Catch ex As Exception
         rethrow = errhdlr.HandleError( _
         Error_Handler.ErrActions.LogMsg_ErrBox_EndProg, 235223, _
         "Error encountered while saving selection criteria.", _
         ex, "No remedy is available.", "Admin:Crit_Save")
         If rethrow Then Throw
      End Try
      Return True
   End Function

#End Region

End Class
