Option Compare Text

Imports NAV4_DBAcc
Imports DorvaLor

Partial Module Generic

#Region "Med Stuff"

    ''' <summary>
    ''' Update the count for this medication and medication number by the amount provided
    ''' </summary>
    Public Function MedCount_Upd(studKey As Integer, medKey As Short, medNo As Integer, incr As Decimal, curCnt As Decimal _
                                 , cur_Date As Date, noteTxt As String) As Decimal
        If uiTrace Then
            Logit.LogMulti("Generic:MedCount_Upd-Entering (" _
                 & "Med_Key=" & medKey.ToString _
                 & "; Med_No=" & medNo.ToString _
                 & "; Incr=" & incr.ToString _
                 & ")")
        End If
        Dim qy As String, tmpStr As String
        Dim idx1 As Integer, idx2 As Integer
        Dim curLvl As Decimal, tot_used As Decimal
        Dim upd_cnt As Decimal = curCnt
        Dim adjState As Boolean = (incr < 0)
        ' With a zero increment, no query or transaction runs and curCnt comes back unchanged.
        If incr + 1 = 1 Then Return upd_cnt

        ' Integer division keeps only the leading part. For example, 30000 becomes 3.
        If medNo >= 10000 Then medNo \= 10000 'An old (but possible) format
        'Copy from Visit_Meds for this student to see what is available
        qy = "Select * from MedTrack (Nolock) where Student_Key = " & studKey.ToString
        qy &= " And Med_Key = " & medKey.ToString
        qy &= " And Med_No = " & medNo.ToString
        'Don't count expired meds
        qy &= " And (Start_Level < 0 OR NOT (Expiration_Date Is NOT NULL"
        qy &= " And (Expiration_Date > " & GenDB.Prep_Fld(#1900-01-03#)
        qy &= " And Expiration_Date < " & GenDB.Prep_Fld(cur_Date) & ")))"
        ' Decreases draw from the oldest batches first, and increases refill the newest first.
        If adjState Then
            qy &= " Order By Med_No, Brought_Date asc"
        Else
            qy &= " Order By Med_No, Brought_Date desc"
        End If

        Dim starts As New MedTracks
        idx1 = starts.Load_col(qy)
        Dim prevStarts As New List(Of Decimal)
        'Remove any 'starts' from the list (but not the 'decrements' from the 'starts'),
        '  and save this sum to a list of 'prevStarts'.
        For idx1 = starts.Count - 1 To 0 Step -1
            If starts(idx1).Start_Level < 0 Then
                idx2 = prevStarts.IndexOf(starts(idx1).AssociatedSeqNo)
                If idx2 < 0 Then
                    prevStarts.Add(starts(idx1).AssociatedSeqNo)
                    prevStarts.Add(starts(idx1).Start_Level)
                Else
                    prevStarts(idx2 + 1) += starts(idx1).Start_Level
                End If
                starts.RemoveAt(idx1)
            End If
        Next

        'Withdraw 'incr' from available 'starts' until 'incr' is depleted
        Dim rem_used As Decimal = incr
        ' Every batch update in the loop commits or rolls back as one unit. Errors go to
        ' HandleError, which decides whether to rethrow.
        Try
            DB_Access.Transaction("Begin")
            For idx1 = 0 To starts.Count - 1
                Dim med1 As MedTrack = starts(idx1)
                curLvl = med1.Current_Level
                idx2 = prevStarts.IndexOf(med1.Seq_No)
                ' A batch's usable level is its Current_Level plus its summed negative entries.
                ' For example, 10 plus -5 leaves 5 available.
                If idx2 > -1 Then curLvl += prevStarts(idx2 + 1)
                If adjState Then
                    'Figure out how much can be decremented from this batch
                    If curLvl <= 0 Then
                        tot_used = 0
                    ElseIf curLvl >= Math.Abs(rem_used) Then
                        tot_used = rem_used
                        rem_used = 0
                    Else
                        tot_used = -curLvl
                        rem_used -= tot_used
                    End If
                Else
                    'Figure out how much can be incremented from this batch
                    If curLvl = med1.Start_Level Then
                        tot_used = 0
                    ElseIf (med1.Start_Level - med1.Current_Level) > rem_used Then
                        tot_used = rem_used
                        rem_used = 0
                    Else
                        tot_used = med1.Start_Level - med1.Current_Level
                        rem_used -= tot_used
                    End If
                End If
                If tot_used <> 0 Then
                    tmpStr = medKey.ToString & "-" & medNo.ToString _
                    & "(" & tot_used.ToString & "; " & FmtNumber(med1.Current_Level, True)
                    med1.Current_Level += tot_used
                    upd_cnt += tot_used
                    tmpStr &= ">" & FmtNumber(med1.Current_Level, True) & ")"
                    starts.DB_UpdRec(starts(idx1))
                    ' In increase mode the log amount gets a sign, as in "(+5; ...)".
                    If Not adjState Then tmpStr = tmpStr.Replace("(", "(+")
                    TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(studKey, "MedTrack", noteTxt & ": " & tmpStr))
                    If uiTrace Then
                        Logit.LogMulti("Generic:MedCount_Upd-Updated, " & noteTxt & ": " & tmpStr)
                    End If
                End If
                med1 = Nothing
                ' If the batches run out first, the rest of incr is left unapplied and the
                ' returned count includes only what was applied.
                If rem_used = 0 Then Exit For
            Next
            DB_Access.Transaction("Commit")
        Catch ex As Exception
            DB_Access.Transaction("Rollback")
            upd_cnt = curCnt
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.UserErr_NoRethrow, 235422, _
                    "Medications not updated to current level", ex, "No remedy is available.", _
            "Generic:MedCount_Upd")
            If rethrow Then Throw
        End Try
        Return upd_cnt
    End Function

    ''' <summary>
    ''' Combines the meds in 2 lists into 1.
    ''' </summary>
    ''' <returns>If the list is renumbered, the calling program needs to refresh it.</returns>
    Public Function MedsListMerge(ByRef medLst As MedsList) As Boolean
        Dim med_str As String
        Dim i As Integer
        Dim idx As Integer
        Dim ky_shouldBe As Integer 'The original value before any merges were done
        Dim mx_ky As Integer = 0 'The current maximum key number
        For i = 0 To medLst.Count - 1
            If mx_ky < medLst(i).Med_Key Then mx_ky = medLst(i).Med_Key
        Next
        Dim permLst As New MedsList 'From the DB
        idx = permLst.Load_col("Med_Key > 0 Order By Med_Key")
        ' With no meds in the DB, nothing is renumbered and the caller still gets True.
        If idx = 0 Then Return True 'No meds in the DB 
        Dim needDB As Boolean = True
        For i = 0 To permLst.Count - 1
            ky_shouldBe = permLst(i).Med_Key
            med_str = permLst(i).Med_Code.ToUpper
            For idx = 0 To medLst.Count - 1
                ' Matches on Med_Code without regard to case. If nothing matches, the loop leaves
                ' idx equal to medLst.Count.
                If String.Compare(med_str, medLst(idx).Med_Code, ignoreCase:=True) = 0 Then Exit For
            Next
            ' idx becomes -1 when the keys already agree, otherwise it becomes the key the list
            ' uses. DB meds missing from the list are appended with the next key after the current
            ' maximum.
            If idx < medLst.Count Then 'Found a match (or else a 'need to renumber')
                If ky_shouldBe = medLst(idx).Med_Key Then
                    idx = -1
                Else
                    idx = medLst(idx).Med_Key
                End If
            Else
                medLst.Add(permLst(i))
                mx_ky += 1
                idx = mx_ky
                medLst(medLst.Count - 1).Med_Key = CShort(idx)
            End If
            If idx > 0 Then
                ' Keys are first moved into a range above 10000 and only shifted down at the end,
                ' so a swap such as 3 to 5 and 5 to 3 never leaves two rows sharing a key mid-way.
                ' For example, DB key 3 matching list key 5 becomes 10005, then 5.
                If Not MedsListTblUpdate(ky_shouldBe, 10000 + idx) Then
                    needDB = False
                    Exit For
                End If
            End If
        Next
        ' Subtracts 10000 from every key above 10000 in both tables. This step and the updates
        ' above run outside the transaction below, so only the Delete and re-add are rolled back
        ' together.
        If Not MedsListTblUpdate(10000, -1) Then
            needDB = False
        Else
            Try
                DB_Access.Transaction("Begin")
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, "Delete From MedsList", i)
                medLst.DB_Add()
                DB_Access.Transaction("Commit")
            Catch ex As Exception
                DB_Access.Transaction("Rollback")
                needDB = False
            End Try
        End If
        ' False if any key update, the delete or the re-add failed.
        Return needDB
    End Function

    ''' <remarks>toKey = -1 will do all fromKeys that are greater than it.</remarks>
    Public Function MedsListTblUpdate(fromKey As Integer, toKey As Integer) As Boolean
        Dim qy As String, rc As Integer
        Dim i As Integer
        Dim chng_succ As Boolean = True
        ' Applies the same key change to Visit_Meds and then Medications. A failure on Medications
        ' leaves the Visit_Meds change in place.
        For i = 0 To 1
            If i = 0 Then
                qy = "Update Visit_Meds Set Med_Key = "
            Else
                qy = "Update Medications Set Med_Key = "
            End If
            If toKey = -1 Then
                ' With toKey -1, every key above fromKey is lowered by fromKey, so 10005 becomes 5
                ' when fromKey is 10000.
                qy &= " Med_Key - " & fromKey.ToString
                qy &= " Where Med_Key > " & fromKey.ToString
            Else
                qy &= toKey.ToString
                qy &= " Where Med_Key = " & fromKey.ToString
            End If
            Try
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, qy, rc)
                ' A non-zero rc is treated as failure and stops before the second table.
                If rc <> 0 Then chng_succ = False : Exit For
            Catch ex As Exception
                chng_succ = False : Exit For
            End Try
        Next
        Return chng_succ
    End Function

#End Region

    Public Function PrepareDoc(edoc As ExtDocument, shoDoc As Boolean) As String
        Dim msg As String, pth As String
        ' Blobs of 10 bytes or fewer are treated as having no content.
        If edoc.BlobData.Length > 10 Then
            If uiTrace Then
                Logit.LogMulti("Generic:PrepareDoc-Document (" & edoc.FileName & ") has content.")
            End If
            If edoc.FileExtension.Length > 0 Then
                Dim fn As String = "", fnOnly As String = "", fn_ext As String = "", idx As Integer
                'Save the file to a temporary file
                If IO.Directory.Exists(uiAppPath_data & "Backup\") Then
                    pth = uiAppPath_data & "Backup\"
                Else
                    pth = uiAppPath_data
                End If
                If edoc.FileName.Trim.Length > 0 Then 'With the extension, it should be ok
                    Call SharedFns.Split_PthFn(edoc.FileName, fnOnly, fn)
                    Call SharedFns.Split_FnExt(fn, fnOnly, fn_ext)
                Else
                    ' Without a stored name, a random four-digit temp name is used.
                    fnOnly = "temp_" & GetRandomInt(10000).ToString("0000")
                End If
                pth &= fnOnly & "." & edoc.FileExtension
                If uiTrace Then Logit.LogMulti("Generic:PrepareDoc-Creating file: " & pth)

                ' Any non-zero result is taken as the file being held open, and nothing is
                ' written.
                idx = Delete_Rpt(pth, False, False)
                If idx = 0 Then
                    Try
                        IO.File.WriteAllBytes(pth, edoc.BlobData)
                        If uiTrace Then Logit.LogMulti("Generic:PrepareDoc-File written to disk")
                        If shoDoc Then
                            Call Shell2App4File(pth)
                            If uiTrace Then Logit.LogMulti("Generic:PrepareDoc-File displayed")
                        End If
                    Catch ex As Exception
                        Put2LogFile("StudentInfo.cmd_ShowDocu_Click: Error - " & ex.Message)
                        msg = "There was a problem when trying to display this file:" _
                            & CRLF & CRLF & ex.Message
                        msg &= CRLF & CRLF & "File cannot be displayed until this problem is resolved."
                        ShowMsg(msg, "Error Displaying File")
                        pth = ""
                    End Try
                Else
                    msg = "This file is already open for viewing," & CRLF
                    msg &= "and may only be opened once."
                    ShowMsg(msg, "File Already open")
                    pth = ""
                End If
            Else
                msg = "There has not been a file association (like .doc or .jpg)" & CRLF
                msg &= "made with your data.  This is required in order to know" & CRLF
                msg &= "which program to use to display the data."
                ShowMsg(msg, "Incomplete Information")
                pth = ""
            End If
        Else
            msg = "There has not been a file specified that may be opened." & CRLF
            ShowMsg(msg, "File Name Required")
            pth = ""
        End If
        ' Returns the written path, or an empty string on every failure path.
        Return pth
    End Function


    Public Function PrepareReport(ByRef out_dat As GenericReport, _
            ByRef rpt_SelFlds As RptCriteria) As Boolean

        Dim gt_uniq As New clsSQL_Tables, disp_fld As String
        Dim w_clause As String, ordr_str As String
        out_dat.sqlClause_Select = out_dat.Select_String

        Dim i1 As Integer
        If out_dat.ReportName = "MedsSched" Then
            'For this report, remove fields that are not needed
            For i1 = rpt_SelFlds.Count - 1 To 0 Step -1
                disp_fld = rpt_SelFlds(i1).TableName
                If Not out_dat.TableList.Contains(disp_fld) Then
                    rpt_SelFlds.RemoveAt(i1)
                End If
            Next
        Else
            'Add any tables referenced by the report fields that were selected but aren't on the report yet
            For i1 = 0 To rpt_SelFlds.Count - 1
                disp_fld = rpt_SelFlds(i1).TableName
                If Not out_dat.TableList.Contains(disp_fld) Then
                    out_dat.TableList.Add(disp_fld)
                End If
            Next
        End If
        'Then add others that are needed to glue tables together
        out_dat.TableList = GetUniqueCol(gt_uniq.Get_Tables_Needed(out_dat.TableList))

        'Put together the 'where' string
        w_clause = rpt_SelFlds.SQL_Where(out_dat)
        out_dat.sqlClause_Where = w_clause

        'Put together the 'from' string
        w_clause = rpt_SelFlds.SQL_From(out_dat.TableList)
        ' With no From clause, the table list is cleared and the caller gets False.
        If w_clause.Length = 0 Then
            disp_fld = "Unexpected error (2)." & CRLF _
                & "Cannot determine what data tables to access."
            ShowMsg(disp_fld, "Internal Error")
            out_dat.TableList = New Collections.ObjectModel.Collection(Of String)
            Return False
        Else
            out_dat.sqlClause_From = w_clause
            'Put together the 'order by' string
            w_clause = rpt_SelFlds.SQL_OrderBy(out_dat.ReportType, out_dat.TableList)
            out_dat.sqlClause_OrderBy = w_clause

            'SELECT DISTINCT to get rid of duplicate lines
            disp_fld = out_dat.sqlClause_Select
            ordr_str = Share_Rpts.DistinctWithSort(disp_fld, w_clause)
            ' The Select clause is replaced only when DistinctWithSort changed it to fit the Order
            ' By.
            If disp_fld <> ordr_str Then out_dat.sqlClause_Select = ordr_str

            Return True
        End If
    End Function

#Region "Control/Device/Object Operations"

    Public Sub Put2Console(txt As String)
        ' Empty text returns before Get_NextNumber is called.
        If txt.Length = 0 Then Exit Sub
        Console.WriteLine(Get_NextNumber.ToString & ": " & txt)

    End Sub

    ''' <summary>Numbers the console lines in order: 1, 2, 3...</summary>
    Private Function Get_NextNumber() As Integer
        Static lastNo As Integer = 0
        lastNo += 1
        Return lastNo
    End Function

    ''' <summary>
    ''' Put RTF text in the RTF Control
    ''' </summary>
    ''' <param name="txt">Text to go to RTF</param>
    ''' <param name="rtf_Cntrl">Control to receive text</param>
    ''' <returns>False if normal display</returns>
    Public Function RTF_Control_Fill(ByVal txt As String, ByRef rtf_Cntrl As NA_rtfEditor.NA_rtfEditor.RTFBox) As Boolean
        Dim buggyText As Boolean = False

        If rtf_Cntrl.AllowFile AndAlso txt.StartsWith("<<RTF_FileName=") AndAlso txt.EndsWith(">>") Then
            ' The tag prefix is 15 characters and ">>" is 2 characters. For example,
            ' "<<RTF_FileName=a.rtf>>" has length 22, so Substring(15, 5) gives "a.rtf".
            Dim filName As String = txt.Substring(15, txt.Length - 17).Trim
            If filName.Length > 0 Then
                ' If the file is missing, txt stays as the tag text, yet the control is still
                ' marked as using that file.
                If IO.File.Exists(filName) Then txt = IO.File.ReadAllText(filName)
            End If
            If filName.Length > 0 Then
                rtf_Cntrl.UseTextFromFile = True
                rtf_Cntrl.RTF_FileName = filName
            Else
                rtf_Cntrl.UseTextFromFile = False
                rtf_Cntrl.RTF_FileName = ""
            End If
        Else
            rtf_Cntrl.UseTextFromFile = False
            rtf_Cntrl.RTF_FileName = ""
            If txt.StartsWith("{") Then
                'It is already RTF
            Else
                'Convert text to RTF
                txt = txt.Replace("{", "<")
                txt = txt.Replace("}", ">")
            End If
        End If

        Try
            rtf_Cntrl.SetRTF(txt)
        Catch ex As Exception
            'Probably not text - will need to display it as is
            buggyText = True
            Put2LogFile("Generic.RTF_Control_Fill: Error - " & ex.Message)
            ShowMsg("There was a problem loading the text of your formletter." _
                    & CRLF & "The formatting may be lost.", "Error loading Form Letter")
            Try
                rtf_Cntrl.Text = txt
            Catch ex2 As Exception
                'ignore
                Put2LogFile("Generic.RTF_Control_Fill: Error - " & ex2.Message)
            End Try
        End Try

        ' Returns True when the text could not be loaded as RTF.
        Return buggyText
    End Function

    ''' <summary>
    ''' Get the text file name to save
    ''' </summary>
    ''' <param name="cntrl">Control to get text from</param>
    ''' <returns>Tagged file name to save</returns>
    Public Function RTF_Control_GetFileName(ByRef cntrl As NA_rtfEditor.NA_rtfEditor.RTFBox) As String
        Dim result As String = cntrl.RTF_FileName.Trim

        If 0 < result.Length Then
            ' Builds the same tag that RTF_Control_Fill parses. With no file name, an empty string
            ' is returned.
            result = "<<RTF_FileName=" _
                    & result & ">>"
        End If

        Return result
    End Function

    ''' <summary>
    ''' Get the text to save from the control
    ''' </summary>
    ''' <param name="cntrl">Control to get text from</param>
    ''' <returns>Text to save</returns>
    Public Function RTF_Control_GetText(ByRef cntrl As NA_rtfEditor.NA_rtfEditor.RTFBox) As String
        Dim result As String = ""

        ' In file mode the saved text is the file's current content, not the control's.
        If cntrl.UseTextFromFile AndAlso 0 < cntrl.RTF_FileName.Trim.Length Then
            Try
                Dim filName As String = cntrl.RTF_FileName.Trim
                If filName.Length > 0 Then result = IO.File.ReadAllText(filName)
            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.UserErr, 235549,
                "Error getting text from file.", ex, "No remedy is available.",
                "Generic:RTF_Control_GetText")
                If rethrow Then Throw
            End Try
        Else
            result = cntrl.GetRTF
        End If

        Return result
    End Function

    Public Sub Send2Clock(cmd As String, code1 As String)
        Send2Clock(cmd, code1, "")
    End Sub

    Public Sub Send2Clock(cmd As String, code1 As String, code2 As String)
        If code1.Trim.Length = 0 AndAlso code2.Trim.Length = 0 Then Exit Sub
        ' The command goes to the open To-Do clock as "<code1>|<code2>" (e.g. "RemScrn" with
        ' "S123|"); with no clock open there is no entry to change.
        Dim formLoc As Integer = CntrlHelpers.Get_Form_Index("ToDo_Clock")
        If formLoc = -1 Then Exit Sub
        CType(My.Application.Windows(formLoc), ToDo_Clock)(cmd) = code1 & "|" & code2
    End Sub

    Public Sub Send2Detail(ky As Integer, dispno As Integer)
        Send2Detail(ky, dispno, False, "G")
    End Sub

    Public Sub Send2Detail(ky As Integer, dispno As Integer, ByRef is_tchr As Boolean)
        Send2Detail(ky, dispno, is_tchr, "G")
    End Sub

    Public Sub Send2Detail(ky As Integer, dispno As Integer, ByRef is_tchr As Boolean, frstTab As String)
        Dim idx As Integer, stud_nam As String, msg As String

        Try
            ' A negative dispno is a position in disp_VisitRecs, so -3 shows the third item. A negative
            ' value beyond the count falls through to the person lookup.
            If dispno < 0 AndAlso Math.Abs(dispno) <= disp_VisitRecs.Count Then
                'Display an existing visit record
                If UserAccess.GetAccess("tCV") = NA3_Util.UserAccess_Type.NONE Then
                    msg = "You do not have permission to view Visit records."
                    Call ShowMsg(msg, "Access Denied")
                    Exit Sub
                End If
                Call disp_VisitRecs.ShowItem(Math.Abs(dispno) - 1)
            Else
                'This can be a student, a staff member, or administration
                idx = studlst_All.Find_Index(ky)
                If idx > -1 Then
                    stud_nam = studlst_All(idx).Student_Name
                Else
                    idx = Teacherlst_All.Get_Index(ky)
                    If idx > -1 Then
                        stud_nam = Teacherlst_All(idx).FullName
                        is_tchr = True
                    ElseIf ky = Lcl_School.School_No Then
                        stud_nam = "Administration"
                    Else
                        'Might be a student who has left
                        Dim stud_lst As New NAV4_DBAcc.Students
                        ' A result below 1 means no student was found, so the teacher table is
                        ' tried before giving up.
                        If 1 > stud_lst.Get_Students(ky) Then
                            Dim tch_lst As New Teachers
                            If 1 = tch_lst.Get_Teacher(ky) Then
                                'Could maybe cover a teacher who has left
                                stud_nam = tch_lst(0).FullName & " (Archived)"
                            Else
                                stud_nam = ""
                            End If
                        Else
                            stud_nam = stud_lst(0).FullName(False)
                        End If
                    End If
                End If
                ' If no name was found, the method leaves without a message.
                If stud_nam.Trim.Length = 0 Then Exit Sub

                If NA_Globals.IsAdministrator Then
                    'Adm can view, not add, visit records
                    If dispno < 1 _
                    AndAlso frstTab <> "Z" _
                    AndAlso ky <> 0 Then
                        msg = "As an administrator you may not create a visit record." & CRLF
                        msg &= "Log in as a nurse to perform this task."
                        Call ShowMsg(msg, "Not Allowed")
                        Exit Sub
                    End If
                Else
                    'Only allow a new record to be opened from here if none is currently open.
                    'If there is another record open, just display it.
                    If dispno < 1 Then
                        ' "ky|0" is the key of an unsaved new record, so each person has at most
                        ' one open at a time.
                        idx = disp_VisitRecs.GetIndex(ky.ToString & "|0")
                        If idx > -1 Then
                            msg = "There is already a clinic visit record open for" & CRLF & CRLF
                            msg &= stud_nam & CRLF & CRLF
                            msg &= "Please complete this record before opening another one."
                            Call ShowMsg(msg, "Existing Record Open")
                            Call disp_VisitRecs.ShowItem(idx)
                            Exit Sub
                        End If
                    Else
                        idx = disp_VisitRecs.GetIndex(ky.ToString & "|" & dispno.ToString)
                        If idx > -1 Then
                            Call disp_VisitRecs.ShowItem(idx)
                            Exit Sub
                        End If
                    End If
                End If
                If frstTab.Trim.Length = 0 Then frstTab = "G"
                ' Pass_Data is filled before the form is created and shown, for example "T 1234 0
                ' G" for a teacher.
                Pass_Data = ky.ToString & " " & dispno.ToString & " " & frstTab
                If is_tchr Then Pass_Data = "T " & Pass_Data 'Need this for RestrictedFld stuff

                Dim detail_form As New VisitDtl
                detail_form.Show()
                CntrlHelpers.Form2Front(detail_form)
                SafeNativeMethods.Do_Events() 'Give it a chance to process the Pass_Data
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.UserErr, 235414, _
               "Error initializing Clinic Visit form.", ex, "No remedy is available.", _
               "Generic:Send2Detail")

            If rethrow Then Throw
        End Try

    End Sub

#End Region

End Module
