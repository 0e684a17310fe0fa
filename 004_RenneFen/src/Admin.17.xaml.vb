' Backs the Admin window's report filtering and list maintenance. One part builds SQL WHERE
' fragments for reports: a per-report "has data" condition that also records which table the
' report must join, and a Student_Key IN list built from the selected students. Another part
' renders the selected maintenance list as tab-separated text, validates and saves edits to list
' parameters, and splits multi-line edits into list entries. Option Compare Text makes the string
' comparisons and Select Case on report and key names case-insensitive. The lst_Lists item key (3
' for meds, 100-107 for parameter sections) chooses the branch, together with the opt_ListType
' radio buttons.
Option Compare Text
Imports System.Data.SqlClient
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor
Partial Public Class Admin
    Inherits System.Windows.Window


#Region "List Building Functions"
    ''' <summary>
    ''' Returns a condition that keeps only rows with data in the report's main table, and adds that
    ''' table to rptdat.TableList so the caller joins it. Returns "" when the checkbox is unchecked
    ''' or disabled, or when the report name matches no case. For the meds, Medicaid and Generic
    ''' reports it also returns "" when forTchrs is set, and then leaves TableList untouched.
    ''' </summary>
    Private Function Where_Minimal(ByRef rptdat As GenericReport, forTchrs As Boolean) As String
        Dim sTablex As String = ""
        Dim sData As String = ""

        ' The filter applies only while the Minimal Data box is both checked and enabled.
        If chk_MinimalData.IsChecked = True Then
            If chk_MinimalData.IsEnabled = True And chk_MinimalData.IsChecked IsNot Nothing Then
                Select Case rptdat.ReportName
                    Case "Contacts"
                        sTablex = "Contact_Keys"
                        sData = Table_Abbr(sTablex) & ".Source_Key IS NOT NULL"
                    Case "MedsLst"
                        If forTchrs Then Return ""
                        sTablex = "MedGeneral"                    'used by Med. Admin Code Calc
                        sData = Table_Abbr(sTablex) & ".Student_Key IS NOT NULL"
                    Case "MedicaidLstVeltazo"
                        If forTchrs Then Return ""
                        sTablex = "Visit_Log"
                        sData = Table_Abbr(sTablex) & ".Student_Key IS NOT NULL"
                    Case "AAI"                              'Alerts Individual Data Sheet
                        sTablex = "AlertGeneral"
                        sData = Table_Abbr("AlertGeneral") & ".Student_Key IS NOT NULL"
                    Case "GenAlert"
                        ' This combined name is added to TableList as a single entry. The
                        ' condition wraps both tests in parentheses, so it stays one unit when the
                        ' caller joins it with other clauses.
                        sTablex = "AlertGeneral/AlertNotes"
                        Dim sAbbr As String = Table_Abbr("AlertGeneral")
                        sData = "(" & sAbbr & ".Student_Key IS NOT NULL"
                        sAbbr = Table_Abbr("AlertNotes")
                        sData &= " And " & sAbbr & ".Confidential = 0)"
                    Case "AASumry"                          'Alerts Summary
                        sTablex = "AlertGeneral"
                        sData = Table_Abbr("AlertGeneral") & ".Student_Key IS NOT NULL"
                    Case "ImmCompStuds", "ImmExceptsExemp", "ImmExceptsNextDue", "ImmsLabel", "ImmsLast",
                                "ImmNonCompStuds", "ImmNonCompSumry", "ImmNotice", "Immunizations", "Immunz"
                        sTablex = "Immunizations"
                        sData = Table_Abbr(sTablex) & ".Treatment_No IS NOT NULL"
                        ' The two exception reports keep rows with a negative Treatment_No. Every
                        ' other immunization report also drops them.
                        If rptdat.ReportName <> "ImmExceptsNextDue" AndAlso
                                    rptdat.ReportName <> "ImmExceptsExemp" Then
                            sData &= " And " & Table_Abbr(sTablex) & ".Treatment_No >= 0"
                        End If
                    Case "Screenings"                       'Screening Register
                        sTablex = "Screenings"
                        sData = Table_Abbr(sTablex) & ".Student_Key IS NOT NULL"
                    Case "ScreeningsHear"                   'Hearing Screening Referral Slip
                        sTablex = "Screenings"
                        sData = Table_Abbr(sTablex) & ".Screening_Type = 'Hearing'"
                    Case "ScreeningsHtWt", "ChartBMI", "ChartHtWt", "ChartHtWt_BMI"
                        sTablex = "Screenings"
                        sData = Table_Abbr(sTablex) & ".Screening_Type = 'Ht/Wt'"
                    Case "ScreeningsSpnl"                   'Scoliosis Register
                        sTablex = "Screenings"
                        sData = Table_Abbr(sTablex) & ".Screening_Type = 'Spinal'"
                    Case "ScreeningsVis"                    'Vision Screening Referral Slip
                        sTablex = "Screenings"
                        sData = Table_Abbr(sTablex) & ".Screening_Type = 'Vision'"
                    Case "Visit_Privacy"
                        sTablex = "Visit_Review"
                        sData = Table_Abbr(sTablex) & ".Student_Key IS NOT NULL"
                    Case "Generic"
                        If forTchrs Then Return ""
                        sTablex = "Visit_Special"           'Generic Visits
                        sData = Table_Abbr(sTablex) & ".Student_Key IS NOT NULL"
                End Select
                ' Only a matched report registers a table, and the Contains check stops repeated
                ' calls from adding the same table twice.
                If sTablex.Length > 0 Then
                    If Not rptdat.TableList.Contains(sTablex) Then rptdat.TableList.Add(sTablex)
                End If
            End If
        End If

        Return sData
    End Function
    ''' <summary>
    ''' Joins the Tag of each selected student ListBoxItem into a list, for example "s.Student_Key
    ''' IN(12, 40)" for prefix "s". Each tag passes through ParseInt before it is added, so only the
    ''' parsed integer's text reaches the SQL. With no selection the result is "", not an empty
    ''' IN().
    ''' </summary>
    Private Function GetStudentKeys(prefx As String) As String
        Dim sSql As String = ""

        For n As Integer = 0 To lst_Students.SelectedItems.Count - 1
            If sSql.Length > 0 Then sSql &= ", "
            sSql &= ParseInt(CType(lst_Students.SelectedItems.Item(n), ListBoxItem).Tag.ToString, -1).ToString
        Next
        If sSql.Length > 0 Then sSql = prefx & ".Student_Key IN(" & sSql & ")"

        Return sSql
    End Function
#End Region

#Region "List Box Procs."
    ''' <summary>
    ''' Builds a printable text block: the list's description, then one line per entry. Simple lists
    ''' (opt_ListType_0) are read from memory. Parameter lists are read from the Lists table for the
    ''' section mapped from the list key. On a handled database error the result is "".
    ''' </summary>
    Private Function fmtList() As String
        Dim dr As SqlDataReader = Nothing
        Dim iSel As Integer
        Dim sTmp As String = ""
        Dim sSql As String
        Dim sTbl As String
        Dim iDB As Short
        Dim bHidePswd As Boolean

        iSel = lst_Lists.SelectedIndex
        If iSel > -1 Then
            iSel = Get_lst_ItemKey(lst_Lists, iSel)
            sTmp = lbl_ListDescrip.Content.ToString & CRLF
            If opt_ListType_0.IsChecked = True Then
                ' Key 3 is the meds list, printed from lclMedsLst as code, description and type in
                ' tab-separated columns rather than from the list box text.
                If iSel = 3 Then
                    For n As Integer = 0 To lclMedsLst.Count - 1
                        With lclMedsLst.Item(n)
                            sTmp &= CRLF & .Med_Code
                            sTmp &= vbTab & .Description
                            ' Only Prescription values 0, 1 and 2 get a type label. Any other
                            ' value leaves the line with two columns.
                            Select Case .Prescription
                                Case 0
                                    sTmp &= vbTab & "OTC med"
                                Case 1
                                    sTmp &= vbTab & "Prescription med"
                                Case 2
                                    sTmp &= vbTab & "Protocol med"
                            End Select
                        End With
                    Next
                Else
                    For n As Integer = 0 To lst_List.Items.Count - 1
                        sTmp &= CRLF & Get_lst_ItemText(lst_List, n)
                    Next
                End If
            Else
                bHidePswd = False
                Select Case iSel
                    Case 100
                        sTbl = "Global"
                        iDB = NA_Globals.DBType
                        bHidePswd = True
                    Case 101
                        sTbl = "Abnormal_Screen"
                        iDB = NA_Globals.DBType
                    Case 102
                        sTbl = "Backup"
                        iDB = NA_Globals.DBType
                    Case 103
                        sTbl = "ProtocolMeds"
                        iDB = NA_Globals.DBType
                    Case 105
                        sTbl = "Backup_SQL"
                        iDB = NA_Globals.DBType
                    Case 106
                        sTbl = "E-mail"
                        iDB = NA_Globals.DBType
                    Case 104
                        sTbl = "Data_Source"
                        iDB = NA_Globals.DBType
                    Case 107
                        sTbl = "HearingHzLevel"
                        iDB = NA_Globals.DBType
                    Case Else
                        sTbl = "Unknown"
                End Select
                ' The Global section lists distinct key names only and excludes the three
                ' access-level keys. Its values come later from the cached clsListParams rather
                ' than from the Value column.
                If bHidePswd Then
                    sSql = "Select Distinct Key_Name From Lists (Nolock) Where"
                    sSql &= " Section_Name = " & Prep_Fld(sTbl, 16)
                    sSql &= " And Key_Name Not IN("
                    sSql &= Prep_Fld("Acc_Level0", 32)
                    sSql &= ", " & Prep_Fld("Acc_Level1", 32)
                    sSql &= ", " & Prep_Fld("Acc_Level2", 32)
                    sSql &= ")"
                Else
                    ' Other sections are read per school. For example, School_No 12 queries
                    ' School_No = 12, while 0 or 999 and above fall back to the shared 999 rows.
                    If tLcl_School.School_No > 0 AndAlso tLcl_School.School_No < 999 Then
                        sSql = tLcl_School.School_No.ToString
                    Else
                        sSql = "999"
                    End If
                    sSql = "Select Key_Name, Key_Value From Lists (Nolock) Where School_No = " & sSql
                    sSql &= " And Section_Name = " & Prep_Fld(sTbl, 16)
                End If
                sSql &= " Order By Key_Name"
                Try
                    dr = DB_Access.Run_SQL_Select(iDB, sSql)
                    If dr.HasRows Then
                        Do While dr.Read
                            ' sSql and sTbl are reused here to hold each row's key name and value.
                            ' Rows with a blank key are skipped.
                            sSql = CatchNullC(dr, 0).Trim
                            If sSql.Length > 0 Then
                                If bHidePswd Then
                                    sTbl = clsListParams.Value("Global", sSql).Trim
                                Else
                                    sTbl = CatchNullC(dr, 1).Trim
                                End If
                                ' The stored password is shown as asterisks of the same length,
                                ' for example a six-character value prints as "******".
                                ' txt_Edit_Proc relies on this exact pattern to recognise an
                                ' unchanged password.
                                If sSql = "Srvr_LoginPswd" AndAlso sTbl.Trim.Length > 0 Then
                                    sTbl = New String("*"c, sTbl.Length)
                                End If
                                sTmp &= CRLF & sSql & vbTab & sTbl
                            End If
                        Loop
                    End If
                Catch ex As Exception
                    rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DisplayLog, 235273,
                        "Error when attempting to retrieve values from database.", ex,
                        "No remedy is available.", "Admin:fmtList")
                    If rethrow Then Throw
                    sTmp = ""
                Finally
                    ' The reader is closed in Finally, so it is released on success, on a handled
                    ' error and on a rethrow alike.
                    DB_Access.CloseDataReader(dr)
                End Try
            End If
        End If

        Return sTmp
    End Function
    ''' <summary>
    ''' Validates txt_Edit for the selected parameter and writes it through clsListParams.Value. It
    ''' returns False only when a range or date check fails. In that case it has already shown a
    ''' message, restored the stored value and refocused the box. Every other path returns True,
    ''' including skipped cases and handled errors.
    ''' </summary>
    Private Function txt_Edit_Proc() As Boolean
        Dim sSect As String
        Dim sEntry As String
        Dim sTmp As String
        Dim sMsg As String
        Dim iNum As Integer
        Dim nNum As Double
        Dim iSel As Integer
        Dim sCat As String
        Dim oReqs As clsListParam
        Dim sFuncName As String = "Admin:txt_Edit_Validating"

        ' prog_ctrl stays set during the update. The outer Finally clears it on every exit,
        ' including the early Returns and Exit Try.
        prog_ctrl = True
        Try
            Select Case opt_ListType_1.IsChecked
                Case True
                    If lst_Lists.SelectedIndex = -1 Then Exit Try
                    sCat = Get_lst_ItemText(lst_List, lst_List.SelectedIndex).Trim
                    sEntry = txt_Edit.Text.Trim

                    ' Thousands separators are removed from numeric input, so "1,200" is stored
                    ' and range-checked as "1200".
                    If IsNumeric(sEntry) Then sEntry = sEntry.Replace(",", "")

                    iSel = Get_lst_ItemKey(lst_Lists, lst_Lists.SelectedIndex)
                    Select Case iSel
                        Case 100
                            sSect = "Global"
                            ' GetKeyName maps the category text shown in lst_List to the stored
                            ' key name used for every later lookup and write.
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            Call INILists.GetSource(sSect & ":" & sTmp)     'need to do this in case it has changed
                        Case 101
                            sSect = "Abnormal_Screen"
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            Call INILists.GetSource(sSect & ":" & sTmp)     'need to do this in case it has changed
                        Case 102
                            sSect = "Backup"
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            Call INILists.GetSource(sSect & ":" & sTmp)     'need to do this in case it has changed
                        Case 103
                            sSect = "ProtocolMeds"
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            Call INILists.GetSource(sSect & ":" & sTmp)     'need to do this in case it has changed
                        Case 104
                            sSect = "Data_Source"
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            ' Unlike the other sections, Data_Source does no source refresh. This
                            ' Select Case has no effect in any branch.
                            Select Case NA_Globals.DBType
                                Case 0
                                    'not yet determined
                                Case 1
                                    'SQL Server - not used in this application
                                Case 2
                                    'MS/Access
                            End Select
                        Case 105
                            sSect = "Backup_SQL"
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            Call INILists.GetSource(sSect & ":" & sTmp)     'need to do this in case it has changed
                        Case 106
                            sSect = "E-mail"
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            ' An entry consisting only of asterisks is the masked text from
                            ' fmtList. Leaving through Exit Try skips the save, so the mask never
                            ' overwrites the real password.
                            If sTmp = "Srvr_LoginPswd" AndAlso sEntry.Trim.Length > 0 AndAlso
                                    sEntry = New String("*"c, sEntry.Length) Then Exit Try
                            Call INILists.GetSource(sSect & ":" & sTmp)     'need to do this in case it has changed
                        Case 107
                            sSect = "HearingHzLevel"
                            sTmp = ListParms.GetKeyName(sSect, sCat)
                            Call INILists.GetSource(sSect & ":" & sTmp)     'need to do this in case it has changed
                            ' Display text is reduced to the stored form: "2000 Hz" becomes "20",
                            ' and "N/A" becomes "NA".
                            sEntry = sEntry.Replace("00 Hz", "").Replace("N/A", "NA")
                            If sTmp.Length > 0 Then
                                ' The last character of the key name is used as the index into
                                ' hearingHzLvls. For example, a key ending in "3" updates item 3,
                                ' but only when that index exists, so the in-memory levels track
                                ' the saved value.
                                iNum = ParseInt(sTmp.Substring(sTmp.Length - 1), 0)
                                If iNum > -1 AndAlso iNum < hearingHzLvls.Count Then
                                    hearingHzLvls.Item(iNum) = ParseInt(sEntry, 0)
                                End If
                            End If
                        Case Else
                            Exit Try
                    End Select
                    ' txt_Edit.Tag selects the validation. Tags other than Range and Date are
                    ' saved without checks.
                    Select Case txt_Edit.Tag.ToString
                        Case "Range"
                            iNum = ListParms.GetIndex(sSect, sCat)
                            ' An empty range entry returns True at once and is not written.
                            If sEntry.Length = 0 Then Return True
                            If IsNumeric(sEntry) Then
                                nNum = Val(sEntry)
                                oReqs = ListParms.Item(iNum)
                                ' With a range of 1 to 30, an entry of 45 shows the range message
                                ' and puts the stored value back.
                                If nNum < CDbl(oReqs.NumRangeLow) OrElse nNum > CDbl(oReqs.NumRangeHigh) Then
                                    sMsg = "Please enter a number in the range " &
                                               oReqs.NumRangeLow.ToString & " to " & oReqs.NumRangeHigh.ToString & "."
                                    Call ShowMsg(sMsg, "Invalid Number Entered")
                                    txt_Edit.Text = clsListParams.Value(sSect, sTmp)
                                    txt_Edit.Focus()
                                    Return False
                                Else
                                    ' Accepted numbers are saved as whole numbers, so "12.6" is
                                    ' saved as "13".
                                    sEntry = nNum.ToString("######0")
                                End If
                            Else
                                sMsg = "Please enter a valid number."
                                Call ShowMsg(sMsg, "Invalid Numeric Entry")
                                txt_Edit.Text = clsListParams.Value(sSect, sTmp)
                                txt_Edit.Focus()
                                Return False
                            End If
                        Case "Date"
                            If Date_Chk(sEntry, 3, "M/dd/yyyy") Then
                                ' Date_Chk accepting "1/01/1900" is treated as a blank date: the
                                ' box is cleared and nothing is saved. For other dates the box
                                ' shows the two-digit-year form, while sEntry is what gets saved.
                                If sEntry = "1/01/1900" Then
                                    txt_Edit.Text = ""
                                    Return True
                                Else
                                    txt_Edit.Text = CDate(sEntry).ToString("M/dd/yy")
                                End If
                            Else
                                sMsg = "An invalid date has been entered; please correct."
                                Call SoundBeep()
                                Call ShowMsg(sMsg, "Invalid Date Entered")
                                txt_Edit.Text = clsListParams.Value(sSect, sTmp)
                                txt_Edit.Focus()
                                Return False
                            End If
                    End Select
                    Try
                        ' A failed save is reported under its own error code. If not rethrown, the
                        ' method still falls through to Return True.
                        clsListParams.Value(sSect, sTmp) = sEntry
                    Catch ex As Exception
                        rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DisplayLog, 235230,
                            "Error encountered while updating 'Lists' Table.", ex,
                            "No remedy is available.", sFuncName)
                        If rethrow Then Throw
                    End Try
            End Select
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.DisplayLog, 235231,
                "Error validating list input.", ex, "No remedy is available.", sFuncName)
            If rethrow Then Throw
        Finally
            prog_ctrl = False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Applies txt_Edit to the selected row of a simple list. Index 0 works as an "add" row that
    ''' appends a blank entry and selects it. Any other row takes the first line of the edit, and
    ''' the remaining lines are inserted as new entries.
    ''' </summary>
    Private Sub Update_List_Item()
        ' Static, so the last selected row survives between calls. If the selection has been lost
        ' (-1), the edit still goes to the row chosen before.
        Static nPosn As Integer = -1
        Dim iPosn As Integer
        Dim nItm As Integer
        Dim sEntry As String
        Dim nLen As Integer
        Dim sLine As String
        Dim lCol As List(Of String)
        Dim iCnt As Integer
        Dim iPsn As Integer

        If opt_ListType_0.IsChecked = True Then
            iPosn = lst_List.SelectedIndex
            If iPosn = -1 AndAlso nPosn > -1 Then
                iPosn = nPosn
            Else
                nPosn = iPosn
            End If
            If iPosn = 0 Then
                prog_ctrl = False
                nItm = Get_lst_ItemKey(lst_Lists, lst_Lists.SelectedIndex)
                If nItm = 3 Then                'this is now list of possible meds
                    ' The meds list gets its blank item with key -1. Other lists use
                    ' Add_lst_Item's default key.
                    Call Add_lst_Item(lst_List, "", -1)
                Else
                    Call Add_lst_Item(lst_List, "")
                End If
                lst_List.SelectedIndex = lst_List.Items.Count - 1
            ElseIf iPosn > -1 AndAlso iPosn < lst_List.Items.Count Then
                ' The maximum line length is taken from txt_Edit.UndoLimit. Values below 3 fall
                ' back to 50, so with a limit of 0 a 70-character line is cut to 50 characters
                ' with a beep.
                nLen = txt_Edit.UndoLimit
                nLen = ParseInt(nLen.ToString, 50)
                lCol = New List(Of String)
                If nLen < 3 Then
                    nLen = 50
                End If
                ' LFs are removed and a CR is appended, so every line, including the last, ends in
                ' a CR. For example, "Aspirin" CRLF "Ibuprofen" becomes "Aspirin" CR "Ibuprofen"
                ' CR.
                sEntry = txt_Edit.Text.Trim.Replace(Convert.ToChar(10), "").Trim & Convert.ToChar(13)
                Do
                    iCnt = sEntry.IndexOf(Convert.ToChar(13))
                    If iCnt = -1 Then
                        If sEntry.Length > 0 Then
                            If sEntry.Length > nLen Then
                                sEntry = sEntry.Substring(0, nLen)
                                Call SoundBeep()
                            End If
                            lCol.Add(sEntry)
                        End If
                        Exit Do
                    Else
                        ' Each line is trimmed. Blank lines are dropped and over-long lines are
                        ' truncated with a beep.
                        sLine = sEntry.Substring(0, iCnt).Trim
                        If sLine.Length > 0 Then
                            If sLine.Length > nLen Then
                                sLine = sLine.Substring(0, nLen)
                                Call SoundBeep()
                            End If
                            lCol.Add(sLine)
                        End If
                        ' The loop stops once the CR found is the final character. This avoids
                        ' calling Substring past the end of the text.
                        If iCnt >= sEntry.Length - 1 Then
                            Exit Do
                        Else
                            sEntry = sEntry.Substring(iCnt + 1)
                        End If
                    End If
                Loop
                ' An edit with no non-blank lines leaves the list unchanged.
                If lCol.Count = 0 Then Exit Sub
                sEntry = lCol.Item(0)
                lCol.RemoveAt(0)
                CType(lst_List.Items.Item(iPosn), ListBoxItem).Content = sEntry
                nItm = Get_lst_ItemKey(lst_Lists, lst_Lists.SelectedIndex)
                ' The meds list keeps only the first line. That line also becomes
                ' cur_med.Med_Code, and any extra lines are discarded.
                If nItm = 3 Then                'this is now list of possible meds
                    cur_med.Med_Code = sEntry
                    Exit Sub
                End If
                ' When the edited row is the last one, -1 signals that further lines are appended
                ' at the end rather than inserted.
                If iPosn >= lst_List.Items.Count - 1 Then
                    iPosn = -1
                End If
                For n As Integer = 0 To lCol.Count - 1
                    iPsn = -1
                    ' Lines already present in the list are skipped, so pasting existing entries
                    ' creates no duplicates.
                    iPsn = Get_lst_index(lst_List, lCol.Item(n), False, True)
                    If iPsn = -1 Then
                        If iPosn = -1 Then
                            Call Add_lst_Item(lst_List, lCol.Item(n))
                        Else
                            ' The insert position advances with each added line, so new entries
                            ' follow the edited row in their pasted order.
                            iPosn += 1
                            Call Insert_lst_Item(lst_List, iPosn, lCol.Item(n))
                        End If
                    End If
                Next
            End If
        End If
    End Sub
#End Region

#Region "Other Procs"
    ''' <summary>
    ''' Copies current_Teacher and current_Contact.ContactData into the staff form. It finishes by
    ''' applying the access rules for the current user level.
    ''' </summary>
    Private Sub Fill_Teacher_Info()
        With current_Teacher
            txt_RelName_0.Text = .Last_Name
            ' A School_No of 999 marks the teacher record with the error background on the
            ' last-name box.
            If .School_No = 999 Then
                txt_RelName_0.Background = brush_Error
            Else
                txt_RelName_0.Background = brush_Window
            End If
            txt_RelName_1.Text = .First_Name
            txt_RelName_2.Text = .Middle_Initial
        End With
        With current_Contact.ContactData
            txt_RelAddr_0.Text = .Address1
            txt_RelAddr_1.Text = .Address2
            txt_RelAddr_2.Text = .City
            ' A blank state is filled with the school's state. This is written back into
            ' current_Contact.ContactData, not only into the text box.
            If .State.Length = 0 Then
                .State = tLcl_School.State
            End If
            txt_RelAddr_3.Text = .State
            txt_RelAddr_4.Text = .Zip
            txt_RelAddr_5.Text = .Email
            txt_RelPhone_0.Text = .Home_Phone
            txt_RelPhone_1.Text = .Office_Phone
            txt_RelPhone_2.Text = .Cell_Phone
            txt_RelPhone_3.Text = .Pager
            txt_RelPhone_4.Text = .Fax
            txt_RelPhone_5.Text = .Office_Phone_ext
        End With
        ' Grades are converted to their display text and then located in each combo box by that
        ' text.
        cbo_Grade_0.SelectedIndex = Get_cbo_index(cbo_Grade_0, Convert_Grade(CInt(current_Teacher.Grade)))
        cbo_Grade_1.SelectedIndex = Get_cbo_index(cbo_Grade_1, Convert_Grade(CInt(current_Teacher.Grade_too)))
        txt_Bldg.Text = current_Teacher.Building
        txt_Notes.Text = current_Teacher.Notes
        Call set_Access_Staff(NA_Globals.UserLevel)
    End Sub
    ''' <summary>
    ''' Appends a placeholder requirement with Num_Required 0. It does nothing when an entry with
    ''' the "[New Imm.]" text is already found, so repeated calls add no second placeholder.
    ''' </summary>
    Private Sub AddBlankImmRec()
        If -1 = disp_ImmReqs.Get_Index("[New Imm.]") Then
            disp_ImmReqs.Add(New dispImmReq)
            With disp_ImmReqs.Item(disp_ImmReqs.Count - 1)
                .Num_Required = 0
                .Text = "[New Imm.]"
            End With
        End If
    End Sub
#End Region

End Class
