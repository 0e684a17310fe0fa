' Option Compare Text makes every `=` and `Select Case` string test below case-insensitive; String
' methods such as StartsWith keep their own case-sensitive rules. The code manages the Admin
' window's report criteria, held in two parallel collections: rpt_SelFlds (sqlItem criteria) and
' disp_FldsList (display rows bound to lv_FldsList). It finds criteria by key or by field index,
' lists and loads saved criteria sets from the Formletters table, and inserts or removes default
' date criteria for each report. It also turns restricted criteria into SQL fragments and hands a
' built report to Open_IRpts and clsRptList. Set_Dflt_Dates writes into disp_FldsList using an
' index found in rpt_SelFlds, so both collections must stay in the same order.
Option Compare Text
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class Admin
    Inherits System.Windows.Window

    ''' <summary>
    ''' A Tag that is missing or not a number parses to -1 and gets the sqlItem(-1) sentinel.
    ''' Callers treat a result whose Type is -1 as "not found", as Get_SelectionData does.
    ''' </summary>
    Private Function FindInSelectionFields(ByVal dar As dispAuxRec) As sqlItem
        If ParseInt(dar.Tag, -1) = -1 Then Return New sqlItem(-1)
        Return FindInSelectionFields_Sub(dar.UniqKey)
    End Function

    ''' <summary>
    ''' Looks up a criterion by its UniqKey. A negative key or a key with no match returns the
    ''' sentinel sqlItem(-1).
    ''' </summary>
    Private Function FindInSelectionFields_Sub(ByVal ky As Integer) As sqlItem
        Dim rtrn As New sqlItem(-1) : If ky < 0 Then Return rtrn
        Dim indx = rpt_SelFlds.Find_KeyIndex(ky) : If indx > -1 Then rtrn = rpt_SelFlds(indx)
        Return rtrn
    End Function

    ''' <summary>
    ''' Finds the criterion for field index indx whose value matches srchTxt. A leading "[Not]" is
    ''' stripped from both sides, so negated and plain forms match. A leading "&gt;" must agree with
    ''' the item's Restrict flag. Example: srchTxt "[Not] &gt;5" becomes "&gt;5" with use_GT True,
    ''' and it matches an item whose DataSelected is "&gt;5" and whose Restrict is True. If nothing
    ''' matches, the first item with that index is returned; if no item has the index, the sentinel
    ''' is returned.
    ''' </summary>
    Private Function FindInSelectionFields_Sub(ByVal indx As Integer, ByVal srchTxt As String) As sqlItem
        Dim rtrn As New sqlItem(-1) : If indx < 0 Then Return rtrn
        srchTxt = srchTxt.Trim() : If srchTxt.StartsWith("[Not]") Then srchTxt = (srchTxt & " ").Substring(5).Trim()
        Dim use_GT = srchTxt.StartsWith(">")
        Dim firstFound As Integer = -1
        For kk As Integer = 0 To rpt_SelFlds.Count() - 1
            With rpt_SelFlds(kk)
                If .Index = indx Then
                    If firstFound = -1 Then firstFound = kk
                    Dim val As String = .DataSelected.Trim()
                    If val.StartsWith("[Not]") Then val = (val & " ").Substring(5).Trim()
                    ' The value test is case-insensitive under Option Compare Text.
                    If val = srchTxt AndAlso use_GT = .Restrict Then
                        rtrn = rpt_SelFlds(kk) : Exit For
                    End If
                End If
            End With
        Next
        ' The fallback applies only when the loop found no exact match, which leaves rtrn with the
        ' sentinel's Type of -1.
        If firstFound > -1 AndAlso rtrn.Type = -1 Then rtrn = rpt_SelFlds(firstFound)
        Return rtrn
    End Function

    ''' <summary>
    ''' Returns one (name, school) pair for each saved criteria set of the SQL-Sel type. It covers
    ''' the active schools plus the school-999 rows, ordered by name and then by school. On failure
    ''' the error handler decides whether to rethrow; otherwise the caller gets an empty list. The
    ''' reader is closed in Finally on every path.
    ''' </summary>
    Private Function Get_SavedSelCrit() As List(Of TxtNum)
        Dim rtrn As New List(Of TxtNum) : Dim tmp As Short
        Dim studValData As String
        Dim SQL_Select As String

        Dim reader As SqlClient.SqlDataReader = Nothing
        SQL_Select = "Select School_No, FormLetter_Name"
        SQL_Select &= " From Formletters"
        SQL_Select &= " Where FormLetter_Type = " & Prep_Fld("SQL-Sel", 32)
        SQL_Select &= " And School_No IN(999, " & allSchls.ListofActiveSchools & ")"
        SQL_Select &= " Order By FormLetter_Name, School_No"
        Try
            reader = DB_Access.Run_SQL_Select(NA_Globals.DBType, SQL_Select)
            If reader.HasRows Then
                While reader.Read()
                    tmp = CatchNullS(reader, 0)
                    studValData = CatchNullC(reader, 1).Trim()
                    ' Skips rows with a blank name or with a school number outside 1 to 999, so
                    ' the 999 rows are kept.
                    If studValData.Length > 0 AndAlso tmp > 0 AndAlso tmp < 1000 Then
                        rtrn.Add(New TxtNum(studValData, tmp))
                    End If
                End While
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.NoAction, 235273,
                "Error when attempting to retrieve selection criteria from database.",
                ex, "No remedy is available.", "Admin:Get_SavedSelCrit")
            If rethrow Then Throw
            rtrn = New List(Of TxtNum)
        Finally
            DB_Access.CloseDataReader(reader)
        End Try

        Return rtrn
    End Function

    ''' <summary>
    ''' Both outputs are ByRef. When no row is selected, the method returns False and leaves them
    ''' unchanged. DirectCast requires lv_FldsList to hold dispAuxRec items.
    ''' </summary>
    Private Function Get_SelectionData(ByRef dar As dispAuxRec, ByRef sqlItm As sqlItem) As Boolean
        If lv_FldsList.SelectedIndex = -1 Then Return False
        dar = DirectCast(lv_FldsList.SelectedItem, dispAuxRec)
        sqlItm = FindInSelectionFields(dar)
        Return If(sqlItm.Type = -1, False, True)
    End Function

    ''' <summary>
    ''' Row 1 counts as expanded only when its height is exactly 1*. set_Height_Selections uses 1*
    ''' for enlarged and 2* for normal.
    ''' </summary>
    Private Function is_lv_FldValues_Expanded() As Boolean
        Return grd_Selections.RowDefinitions(1).Height = New GridLength(1, GridUnitType.Star)
    End Function

    ''' <summary>
    ''' The Static flag printBusy blocks re-entrance and is cleared in Finally, so every exit inside Try,
    ''' including the early Exit Sub paths, resets it. errloc records the last step reached and is
    ''' shown in the error message.
    ''' </summary>
    Private Sub PrintReport()
        Static printBusy As Boolean ' don't want re-entrance
        Dim errloc As Integer = 1, msg As String = ""
        Dim ndx As Integer, rptNum As Integer
        Dim rptBoxInfo As GenericReport = Nothing
        If printBusy Then Exit Sub

        Try
            printBusy = True : errloc = 1
            If lst_Reports.SelectedItems.Count = 0 Then
                msg = "Please select the report that you want to create."
                ShowMsg(msg, "Report Not Selected") : lst_Reports.Focus() : Exit Sub
            End If

            ' The report number is the key stored on the selected list item, not the item's
            ' position.
            errloc = 2 : rptNum = CntrlHelpers.Get_lst_ItemKey(lst_Reports, lst_Reports.SelectedIndex)

            errloc = 3
            ' In form-letter mode, the letter type can replace the report number with the
            ' fill-in-the-blank report. It can also stop the run with a message, and Finally then
            ' clears printBusy.
            If opt_RptFor_3.IsChecked Then
                Select Case cbo_FormLtrTypes.SelectedIndex
                    Case 0, 3 ' 'selected item from list of database-stored form letters, or free-selected one
                        errloc = 4
                    Case 1 ' selected item from list of available fill-in-the-blank form letters
                        rptNum = Open_IRpts.Get_Index("FormLetterFillIn")
                        errloc = 5
                    Case 2
                        errloc = 6
                        msg = "Screening Notices may be edited on the 'Reports' tab," & CRLF
                        msg &= "but these reports may only be run from the Student Information" & CRLF
                        msg &= "form, on the Screenings tab (where particular screenings are selected)."
                        ShowMsg(msg, "Report cannot be run") : lst_Reports.Focus() : Exit Sub
                    Case Else
                        errloc = 7
                        msg = "Please select the type of Form Letter you want."
                        ShowMsg(msg, "Report cannot be run") : cbo_FormLtrTypes.Focus() : Exit Sub
                End Select
            End If

            ' Build_SQL_Clauses creates the report object that the later branches fill in.
            errloc = 8 : rptBoxInfo = Build_SQL_Clauses(rptNum)
            ' A Nothing result ends the run without a message; Finally still clears printBusy.
            errloc = 9 : If rptBoxInfo Is Nothing Then Exit Sub

            errloc = 10 : msg = "Form Letter"
            If opt_RptFor_3.IsChecked Then
                errloc = 11
                ' The title is the selected item's text after its first hyphen. For example, "12 -
                ' Welcome" becomes "Welcome". Text without a hyphen is used whole.
                For ctr As Integer = 0 To lst_Reports.Items.Count - 1
                    Dim cntr As ListBoxItem = DirectCast(lst_Reports.Items(ctr), ListBoxItem)
                    If cntr.IsSelected Then
                        msg = cntr.Content.ToString()
                        Dim posn = msg.IndexOf("-"c) : If posn > -1 Then msg = (msg & " ").Substring(posn + 1).Trim()
                        Exit For
                    End If
                Next
                rptBoxInfo.Title = msg
                ' Letter body text is taken from the RTF control only when it is set to use a file
                ' and the file name is not blank.
                If rtb_Letter.UseTextFromFile AndAlso 0 < rtb_Letter.RTF_FileName.Trim().Length Then rptBoxInfo.BodyText = RTF_Control_GetText(rtb_Letter)

            ElseIf rptNum = Open_IRpts.Get_Index("Student", 0) OrElse rptNum = Open_IRpts.Get_Index("Student", 1) Then
                errloc = 12
                msg = "Spinal" : Dim auxScrns = GetAuxScreenings() : errloc = 13
                ' For the two Student reports, NameAddr carries "Spinal" followed by each
                ' auxiliary screening, all separated by tabs.
                For ctr As Integer = 0 To auxScrns.Count - 1 : msg &= vbTab & auxScrns(ctr) : Next : rptBoxInfo.NameAddr = msg

            ElseIf opt_RptFor_4.IsChecked Then ' named patients on a list
                errloc = 14
                ' The assessment date text is passed on only when IsDate accepts it. Otherwise
                ' NameAddr keeps whatever Build_SQL_Clauses set.
                msg = txt_ImmAssessTo.Text.Trim() : If IsDate(msg) Then rptBoxInfo.NameAddr = msg
                If rptBoxInfo.ReportName = "ImmMCV4Notc" Then
                    Dim fmLtrs As New FormLetters, tmp As String : Dim tmp16 As Short = -1
                    ' The MCV4 notice loads its body from the stored form letter named here, under
                    ' the "Imm Notice" type.
                    tmp = fmLtrs.Fetch(tmp16, "Meningococcal for College", "Imm Notice", NA_Globals.DBType)
                    rptBoxInfo.BodyText = tmp
                End If
                errloc = 15

            ElseIf (opt_RptFor_5.IsChecked OrElse opt_RptFor_5.IsChecked Is Nothing) AndAlso rptNum = Open_IRpts.Get_Index("ScrnMissedTX", 0) AndAlso opt_RptFor_5.IsChecked IsNot Nothing Then
                errloc = 14
                msg = txt_ImmAssessTo.Text.Trim() : If IsDate(msg) Then rptBoxInfo.NameAddr = msg
                errloc = 15
            ElseIf opt_RptFor_2.IsChecked Then
                ' For MoActivity, NameAddr receives the last word of the Visit_Date criterion
                ' after its hyphens become spaces. For example, "X - Y" gives "Y". The leading
                ' space added on the next line means LastIndexOf always finds a space. Without a
                ' Visit_Date criterion, today's date is used.
                If rptBoxInfo.ReportName = "MoActivity" Then
                    ndx = rpt_SelFlds.Find_Index("Visit_Log", "Visit_Date")
                    If ndx > -1 Then
                        msg = " " & rpt_SelFlds(ndx).DataSelected.Replace("-", " ").Trim()
                        ndx = msg.LastIndexOf(" ") : If ndx > -1 Then msg = msg.Substring(ndx).Trim()
                    Else
                        msg = Date.Today.ToString("M/d/yy")
                    End If
                    rptBoxInfo.NameAddr = msg
                End If
            End If

            ' The live rpt_SelFlds collection is attached as the criteria. The report is then
            ' registered and submitted under its KeyName.
            errloc = 16 : rptBoxInfo.ReportCriteria = rpt_SelFlds
            Open_IRpts.Add(rptBoxInfo) : errloc = 17 : clsRptList.Submit(rptBoxInfo.KeyName) : errloc = 18
            Exit Sub
        Catch ex As Exception
            msg = "A problem was encountered when trying to start" & CRLF
            msg &= "the reporting module (location=" & errloc.ToString() & ")." & CRLF & CRLF
            msg &= "Error: " & ex.Message & CRLF & CRLF
            msg &= "Please report this problem to your systems administrator." & CRLF & CRLF
            msg &= "The requested report cannot be generated."
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.NoAction, 235220, msg,
                ex, "No remedy is available.", "Admin:PrintReport")
            If rethrow Then Throw
        Finally
            rptBoxInfo = Nothing : printBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the first selection found, walking two levels. A selected top-level item is
    ''' simply deselected. A selected child passes selection and focus to its parent. Every item at
    ''' both levels must be a TreeViewItem.
    ''' </summary>
    Private Sub reset_TV_Sels()
        For Each anItm As TreeViewItem In tv_SelFlds.Items
            If anItm.IsSelected Then anItm.IsSelected = False : Exit Sub
            For Each subItm As TreeViewItem In anItm.Items
                If subItm.IsSelected Then
                    subItm.IsSelected = False : anItm.IsSelected = True : anItm.Focus() : Exit Sub
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds one clause for each criterion with Restrict set and joins them with "|". The function
    ''' name itself serves as the accumulator. Reverse wraps a clause as "(Not ...)". Immuniz_Code
    ''' values in bracketed form, such as "[A][B]", split into "A", "B" and a trailing empty entry,
    ''' which is skipped. Each name expands to its associated vaccine codes, then each positive code
    ''' expands to its substitutes plus itself, and the de-duplicated list goes into an IN(...)
    ''' clause. All other criteria are converted by ConvertStringList.
    ''' </summary>
    Private Function RestrictedValues(ByRef sqlItms As sqlItems, ByVal rptName As String) As String
        RestrictedValues = "" : Dim toRtrn As String
        For Each tmp As sqlItem In sqlItms
            If tmp.Restrict Then
                If RestrictedValues.Length > 0 Then RestrictedValues &= "|"
                If tmp.ColumnName = "Immuniz_Code" AndAlso tmp.DataSelected.Trim().Length > 0 AndAlso tmp.DataSelected.StartsWith("[") Then
                    Dim LookForCode As String = ""
                    Dim srchVals = tmp.DataSelected.Replace("[", "").Split("]"c)
                    Dim ar1 As New Collection(Of Short), subs As New Collection(Of Short), uniq As New Collection(Of Short)
                    For ctr As Integer = 0 To srchVals.GetUpperBound(0)
                        If 0 < srchVals(ctr).Trim().Length Then
                            ar1 = ImmVaccine.Get_AssociatedVaccines(srchVals(ctr))
                            For ctr2 As Integer = 0 To ar1.Count - 1
                                If ar1(ctr2) > 0 Then
                                    ' The code itself is appended after its substitutes, so it is
                                    ' listed only if no substitute already added it.
                                    subs = Immunz_Reqs.Get_SubstituteCodes(CInt(ar1(ctr2))) : subs.Add(ar1(ctr2))
                                    For ctr3 As Integer = 0 To subs.Count - 1
                                        If Not uniq.Contains(subs(ctr3)) Then
                                            uniq.Add(subs(ctr3))
                                            If LookForCode.Length > 0 Then LookForCode &= ", "
                                            LookForCode &= subs(ctr3).ToString()
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                    toRtrn = "Immuniz_Code IN(" & LookForCode & ")"
                Else
                    toRtrn = sqlItms.ConvertStringList(tmp, rptName, tmp.ColumnName)
                End If
                If tmp.Reverse Then toRtrn = "(Not " & toRtrn & ")"
                RestrictedValues &= toRtrn
            End If
        Next
    End Function

    ''' <summary>
    ''' hdr has the form "school - name". Leading digits give the school number, and a missing
    ''' number or one longer than three digits becomes 999. An empty hdr clears both lists but still
    ''' rebinds and returns True. An empty name, or no stored text, returns False without changing
    ''' anything.
    ''' </summary>
    Private Function SavedCrit_Display(ByVal hdr As String) As Boolean
        hdr = hdr.Trim() : If hdr.Length = 0 Then rpt_SelFlds.Clear() : disp_FldsList.Clear() : GoTo Sect_End
        Dim schl As String = GetLeadingNos(hdr) : hdr = (hdr & " ").Substring(schl.Length).Trim()
        If hdr.StartsWith("-") Then hdr = (hdr & " ").Substring(1).Trim()
        If hdr.Length = 0 Then Return False
        Dim fmLtrs As New FormLetters, tmp3 As String
        If schl.Length = 0 OrElse schl.Length > 3 Then schl = "999"
        tmp3 = fmLtrs.Fetch(CShort(ParseInt(schl, 999)), hdr, "SQL-Sel", NA_Globals.DBType).Trim()
        If tmp3.Length = 0 Then Return False

        ' Assigning Text fills rpt_SelFlds from the stored text; the loop below reads the items
        ' that result.
        rpt_SelFlds.Clear() : disp_FldsList.Clear() : rpt_SelFlds.Text = tmp3
        For ctr As Integer = 0 To rpt_SelFlds.Count() - 1
            With rpt_SelFlds(ctr)
                ' Each loaded item is linked back to its master field by table and column, and
                ' gets a new unique key one above the current highest.
                .Index = selFlds.Find_Index(.TableName, .ColumnName)
                .UniqKey = 1 + rpt_SelFlds.Get_Highest_KeyNo()
            End With
        Next
        For Each sqlItm As sqlItem In rpt_SelFlds
            hdr = Build_SelDisplay(sqlItm) : Dim sqlD As Char
            With sqlItm
                ' The space pads an empty SortDirection so Substring(0, 1) cannot fail. "A" and
                ' "D" pick their own marker characters, and anything else gets a third.
                Select Case (.SortDirection.Trim() & " ").Substring(0, 1).ToUpper()
                    Case "A" : sqlD = Convert.ToChar(233)
                    Case "D" : sqlD = Convert.ToChar(234)
                    Case Else : sqlD = Convert.ToChar(249)
                End Select
                disp_FldsList.Add(New dispAuxRec(sqlD, .DisplayText.Trim(), hdr, .Index.ToString(), .UniqKey))
            End With
        Next

Sect_End:
        ' Clearing ItemsSource before reassigning it makes the ListView reload from the rebuilt
        ' collection.
        lv_FldsList.ItemsSource = Nothing
        lv_FldsList.ItemsSource = disp_FldsList

        ' With no criteria, the editor is reset through the sentinel item; otherwise the first row
        ' is selected.
        If rpt_SelFlds.Count() = 0 Then
            set_Operation(New sqlItem(-1))
        Else
            lv_FldsList.SelectedIndex = 0
        End If

        Set_RptStepNo(1) : Return True
    End Function

    ''' <summary>
    ''' Adds, updates or removes the Visit_Log and Screening_Date criteria according to the report's
    ''' defaults. The two date defaults exclude each other, and a report with neither loses both.
    ''' forceUpdate refreshes the selection even when nothing changed.
    ''' </summary>
    Private Sub Set_Dflt_Dates(ByVal rptName As String, ByVal forceUpdate As Boolean)
        Dim dfltVal As String = "", useDflt As Boolean = False, indx As Integer, mustUpdate As Boolean = False
        If clsRptList.Set_Default_Value(rptName, clsRptList.dfltFields.dateVstLog, dfltVal) Then
            useDflt = True : indx = rpt_SelFlds.Find_Index("Visit_Log", "Visit_Date")
            If indx = -1 Then
                rpt_SelFlds.Add(selFlds.CopyItem(selFlds.Find_Index("Visit_Log", "Visit_Date")))
                ' A copied master field needs its own UniqKey so the key lookups can tell it
                ' apart.
                Dim lastOne = rpt_SelFlds(rpt_SelFlds.Count() - 1) : lastOne.UniqKey = 1 + rpt_SelFlds.Get_Highest_KeyNo()
                If rptName = "NurseStats" Then
                    ' NurseStats gets an open-start range ending today and has the listed
                    ' comparator characters removed. Other reports take the default value, with
                    ' "-" moved to the front of Comparators.
                    lastOne.DataSelected = " - " & DateTime.Today.ToString("M/dd/yy")
                    lastOne.Comparators = lastOne.Comparators.Replace("=", "").Replace(">", "").Replace("-", "").Replace(":", "").Replace("^", "")
                Else : lastOne.DataSelected = dfltVal : lastOne.Comparators = "-" & lastOne.Comparators.Replace("-", "")
                End If
                disp_FldsList.Add(New dispAuxRec(Convert.ToChar(249), lastOne.DisplayText.Trim(), dfltVal, lastOne.Index.ToString(), lastOne.UniqKey))
                mustUpdate = True
            Else
                With rpt_SelFlds(indx)
                    If .DataSelected.Length = 0 Then
                        .DataSelected = dfltVal : .Comparators = "-" & .Comparators.Replace("-", "")
                        ' This relies on disp_FldsList sharing rpt_SelFlds' order; indx comes from
                        ' rpt_SelFlds.
                        disp_FldsList(indx).Column2 = dfltVal : mustUpdate = True
                    ElseIf rptName = "MoActivity" Then
                        .DataSelected = dfltVal : .Comparators = "-" & .Comparators.Replace("-", "")
                        disp_FldsList(indx).Column2 = dfltVal : mustUpdate = True
                    End If
                    If rptName = "NurseStats" Then
                        .Comparators = .Comparators.Replace("=", "").Replace("<", "").Replace("-", "").Replace(":", "").Replace("^", "")
                        mustUpdate = True
                    End If
                End With
            End If
            indx = rpt_SelFlds.Find_Index("Screenings", "Screening_Date")
            If indx > -1 Then
                rpt_SelFlds.RemoveAt(indx)
                ' Exiting straight after Remove stops the For Each before the changed collection
                ' is enumerated again. The caption test is case-insensitive.
                For Each dar As dispAuxRec In disp_FldsList
                    If dar.Column1 = "Screening Date" Then
                        disp_FldsList.Remove(dar) : mustUpdate = True : Exit For
                    End If
                Next
            End If
        End If
        If clsRptList.Set_Default_Value(rptName, clsRptList.dfltFields.dateScren, dfltVal) Then
            useDflt = True : indx = rpt_SelFlds.Find_Index("Screenings", "Screening_Date")
            If indx = -1 Then
                rpt_SelFlds.Add(selFlds.CopyItem(selFlds.Find_Index("Screenings", "Screening_Date")))
                indx = rpt_SelFlds.Count() - 1
                Dim lastOne = rpt_SelFlds(rpt_SelFlds.Count() - 1) : lastOne.UniqKey = 1 + rpt_SelFlds.Get_Highest_KeyNo()
                lastOne.DataSelected = dfltVal : lastOne.Comparators = "-" & lastOne.Comparators.Replace("-", "")
                disp_FldsList.Add(New dispAuxRec(Convert.ToChar(249), lastOne.DisplayText.Trim(), dfltVal, lastOne.Index.ToString(), lastOne.UniqKey))
                mustUpdate = True
            Else
                With rpt_SelFlds(indx)
                    If .DataSelected.Length = 0 Then
                        .DataSelected = dfltVal : .Comparators = "-" & .Comparators.Replace("-", "")
                        disp_FldsList(indx).Column2 = dfltVal : mustUpdate = True
                    End If
                End With
            End If
            If rptName = "SpinalSumry_Grd" Then
                If dfltVal.Contains("-") Then
                    ' SpinalSumry_Grd keeps the start of the range and forces the end to 12/31 of
                    ' Get_RecentStartDate's year. For example, "X - Y" becomes "X -12/31/" plus
                    ' the year, and a value with no hyphen gains " -" first.
                    dfltVal = dfltVal.Substring(0, dfltVal.IndexOf("-"c) + 1)
                Else
                    dfltVal &= " -"
                End If
                dfltVal &= "12/31/" & Get_RecentStartDate().Year.ToString()
                rpt_SelFlds(indx).DataSelected = dfltVal : disp_FldsList(indx).Column2 = dfltVal : mustUpdate = True
            End If
            indx = rpt_SelFlds.Find_Index("Visit_Log", "Visit_Date")
            If indx > -1 Then
                rpt_SelFlds.RemoveAt(indx)
                For Each dar As dispAuxRec In disp_FldsList
                    If dar.Column1 = "Visit Date" Then
                        disp_FldsList.Remove(dar) : mustUpdate = True : Exit For
                    End If
                Next
            End If
        End If
        If Not useDflt Then
            indx = rpt_SelFlds.Find_Index("Visit_Log", "Visit_Date")
            If indx > -1 Then
                rpt_SelFlds.RemoveAt(indx)
                For Each dar As dispAuxRec In disp_FldsList
                    If dar.Column1 = "Visit Date" Then
                        disp_FldsList.Remove(dar) : mustUpdate = True : Exit For
                    End If
                Next
            End If

            indx = rpt_SelFlds.Find_Index("Screenings", "Screening_Date")
            If indx > -1 Then
                rpt_SelFlds.RemoveAt(indx)
                For Each dar As dispAuxRec In disp_FldsList
                    If dar.Column1 = "Screening Date" Then
                        disp_FldsList.Remove(dar) : mustUpdate = True : Exit For
                    End If
                Next
            End If
            If rptName = "ImmHPV" Then
                ' Uses the master field positioned immediately after Students.Date_of_Birth, with
                ' the value "11" and ">" moved to the front of its comparators.
                rpt_SelFlds.Add(selFlds.CopyItem(selFlds.Find_Index("Students", "Date_of_Birth") + 1))
                Dim lastOne = rpt_SelFlds(rpt_SelFlds.Count() - 1) : lastOne.UniqKey = 1 + rpt_SelFlds.Get_Highest_KeyNo()
                lastOne.DataSelected = "11" : lastOne.Comparators = ">" & lastOne.Comparators.Replace(">", "")
                disp_FldsList.Add(New dispAuxRec(Convert.ToChar(249), lastOne.DisplayText.Trim(), "11", lastOne.Index.ToString(), lastOne.UniqKey))
                mustUpdate = True
            End If
        End If

        ' Setting SelectedIndex to -1 and back forces a selection change even when the index is
        ' unchanged. An empty list instead resets the editor to the sentinel item.
        If mustUpdate OrElse forceUpdate Then
            indx = lv_FldsList.SelectedIndex
            If indx = -1 Then
                If lv_FldsList.Items.Count > 0 Then
                    indx = 0
                Else
                    Set_SelectedItem(New sqlItem(-1), True, False)
                End If
            End If
            lv_FldsList.SelectedIndex = -1 : lv_FldsList.SelectedIndex = indx
        End If
    End Sub

    ''' <summary>
    ''' indx 0 restores row 1 to 2*, 1 enlarges it to 1*, and -1 toggles between them based on the
    ''' current height. Both size changes do nothing unless the grid has at least two rows.
    ''' Collapsing through the toggle also scrolls lv_fldValues back to its first item.
    ''' </summary>
    Private Sub set_FldValues(ByVal indx As Integer)
        If indx = 0 Then ' reset to original size
            If grd_Selections IsNot Nothing AndAlso grd_Selections.RowDefinitions IsNot Nothing _
                    AndAlso grd_Selections.RowDefinitions.Count > 1 Then
                set_Height_Selections(1, 2) : Exit Sub
            End If
        ElseIf indx = 1 Then ' enlarge lv_FldValues
            If grd_Selections IsNot Nothing AndAlso grd_Selections.RowDefinitions IsNot Nothing _
                    AndAlso grd_Selections.RowDefinitions.Count > 1 Then
                set_Height_Selections(1, 1) : Exit Sub
            End If
        ElseIf indx = -1 Then ' toggle old and new
            If is_lv_FldValues_Expanded() Then
                set_FldValues(0)
                If lv_fldValues.Items.Count > 0 Then lv_fldValues.ScrollIntoView(lv_fldValues.Items(0))
            Else
                set_FldValues(1)
            End If
        End If
    End Sub
    Private Sub set_Height_Selections(ByVal rowNum As Integer, ByVal cellHt As Integer)
        If rowNum = 1 AndAlso cellHt = 1 Then ' 'cellHt = 1' refers to row with field values; the criteria rows are always fixed tho
            ' instead of always enlarging the selections list portion of the criteria zone, just enlarge it enough to hold all the entries
            If lv_fldValues.IsVisible AndAlso lv_fldValues.Items.Count < grd_Selections.ActualHeight / 60 - 3 Then cellHt = 2
        End If

        grd_Selections.RowDefinitions(rowNum).Height = New GridLength(cellHt, GridUnitType.Star)
    End Sub


End Class
