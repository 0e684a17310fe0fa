' Maintains parts of the visit detail window: it writes edited subjective and objective checklist
' text back into the current visit, folds the check-in reason into the student explanation on new
' visits, and fills the shared disp_AuxInfo grid with alerts, immunization gaps, contacts,
' screenings or past visits. Only scrl_AlertsAllergies clears disp_AuxInfo; the other scrl_
' routines just append rows. Edits set the form's "Log" or "Med" flags so later code can tell what
' changed. The template routines either build a text snapshot of the visit and its
' current-revision medication entry, or blank the visit and uncheck all four checklists. Option
' Compare Text makes each = string test here case-insensitive, but it does not affect the .NET
' Contains, IndexOf or StartsWith calls.
Option Compare Text

Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns
Imports RenneFen.Generic
Imports RenneFen.ProjStuf
Imports DorvaLor
Imports DorvaLor.Share_Rpts

Partial Class VisitDtl
   Inherits System.Windows.Window


#Region "Variables"

#End Region

#Region "Initialization & Error Handling"
   ''' <summary>
   ''' Index 0 maps to the objective checklist and Notes, and any other index maps to the subjective
   ''' checklist and Student_Explanation. The combined checklist and free text is compared with the
   ''' stored value first, so an unchanged field exits before the record is flagged.
   ''' </summary>
   Private Sub ComplaintsUpdate(ByVal index As Integer)
      Const RoutineName As String = "VisitDtl.ComplaintsUpdate"
      If uiTrace Then Logit.LogMulti(RoutineName & ": Entering, index = " & index.ToString)

      Dim new_text As String

      If index = 0 Then
         new_text = Get_Combined_Text(disp_SL_Objective, txt_Explained_0)
         If cur_visit.Notes = new_text Then
            If uiTrace Then Logit.LogMulti(RoutineName & ": Text unchanged.")
            Exit Sub
         End If
         If uiTrace Then Logit.LogMulti(RoutineName & ": New text = '" & new_text & "'.")
         cur_visit.Notes = new_text
      Else
         new_text = Get_Combined_Text(disp_SL_Subjective, txt_Explained_1)
         If cur_visit.Student_Explanation = new_text Then
            If uiTrace Then Logit.LogMulti(RoutineName & ": Text unchanged.")
            Exit Sub
         End If
         cur_visit.Student_Explanation = new_text
         ' This runs after the new text is stored, so the check-in reason is merged into the fresh
         ' explanation. It may rewrite both the record and txt_Explained_1.
         Me.Merge_ChkInReason(cur_visit)        '6/17/2018 If user started typing response when app launched this visit record, preserve it.
         If uiTrace Then Logit.LogMulti(RoutineName & ": New text = '" & new_text & "'.")
      End If

      ' Marks the visit record as changed before the buttons are refreshed.
      Me("Log") = True
      Me.Set_Buttons()
   End Sub
#Region "Tries to fix Empty Subject text field when the form is initially loaded."
   ''' <summary>
   ''' Acts only when a check-in reason exists and visit_revno is 0, and only if the free-text part
   ''' does not already contain the reason. It removes any text between a pair of BeepLit markers,
   ''' puts the reason on its own line in front of what remains, writes the result into the record
   ''' and the text box, and beeps.
   ''' </summary>
   Private Sub Merge_ChkInReason(ByRef vst As Visit_Log)
      Const BeepLit = ChrW(168)
      If (chkInReason.Length > 0) AndAlso (visit_revno = 0) Then     '2018/6/15 Only for new visits
         Dim cmb_text As String = ""
         Dim resp_lit As String
         Dim loc As Integer, lst As Integer
         Dim ary As List(Of String)
         ary = New List(Of String)

         ' cmb_text receives the free-text portion of the explanation; all later steps work on it.
         Call Split_CombinedTxt(vst.Student_Explanation, cmb_text, ary)

         If Not cmb_text.Contains(chkInReason) Then
            loc = cmb_text.IndexOf(BeepLit)
            If loc = -1 Then
               resp_lit = cmb_text
            Else
               ' A result of -1 means no closing marker was found after loc.
               lst = FindClosingParen(cmb_text, loc, """", BeepLit & BeepLit)
               If lst = -1 Then
                  ' The marker is appended to both the working text and the stored explanation.
                  ' This gives lst a marker to point at, and it keeps cmb_text a substring of the
                  ' explanation so the Replace below still matches.
                  cmb_text &= BeepLit    'If couldn't find closing tag, put the BeepLit character at end of text
                  vst.Student_Explanation &= BeepLit
                  lst = cmb_text.LastIndexOf(BeepLit)
               End If

               If loc = 0 Then
                  ' With cmb_text = marker + "abc" + marker + " tail" and lst at the second marker
                  ' (index 4), Substring(5).Trim yields "tail", dropping the marked section.
                  resp_lit = (cmb_text & " ").Substring(lst + 1).Trim    'Allow us to drop first " and last "
               Else
                  ' Text before the opening marker is kept and joined by a space to whatever
                  ' follows the closing marker.
                  resp_lit = cmb_text.Substring(0, loc) & " " & (cmb_text & " ").Substring(lst + 1).Trim
               End If
            End If

            ' With no free text, the whole explanation is overwritten by the reason alone,
            ' including any checklist part.
            If cmb_text.Length = 0 Then
               vst.Student_Explanation = chkInReason
               resp_lit = chkInReason
            Else
               resp_lit = chkInReason & CRLF & resp_lit
               vst.Student_Explanation = vst.Student_Explanation.Replace(cmb_text, resp_lit)
            End If
            txt_Explained_1.Text = resp_lit
            Call SoundBeep()
         End If
      End If
   End Sub
#End Region


#End Region

#Region "Display of Auxilliary info"
   ''' <summary>
   ''' Rebuilds disp_AuxInfo from the student's alerts and allergies that are still active. withconf
   ''' decides whether confidential note text is shown or left blank. The Static flag is kept per
   ''' window instance, so the health-alert popup can appear at most once per window.
   ''' </summary>
   Private Sub scrl_AlertsAllergies(ByVal vstrKey As Integer, ByVal withconf As Boolean)
      Const RoutineName As String = "VisitDtl.scrl_AlertsAllergies"
      Static first As Boolean = True

      Dim alcnt, alX, nIdx As Integer
      Dim data_line As String
      Dim rcd As dispAuxRec
      Dim alst As AlertGenerals

      'Populate for viewing confidential alerts
      alst = New AlertGenerals
      Call disp_AuxInfo.Clear()

      alcnt = alst.Load_col("Student_Key = " & vstr_key & " And Alert_Type IN ('Alert', 'Allergy') Order by Alert_Type, AlertAllergy")

      ' The birth date must be later than the cutoff literal. The age is compared with 216
      ' (18*12), so Calc_Age is treated as returning months.
      If cur_stud.Date_of_Birth > #1/3/1930# AndAlso Calc_Age(cur_stud.Date_of_Birth) >= (18 * 12) Then
         'Student aged 18+
         If alcnt = 0 Then
            alst.Add(New AlertGeneral)
         Else
            ' Inserting at 0 makes the synthetic age alert the first row. The count is then bumped
            ' so the loop below covers it.
            alst.Insert(0, New AlertGeneral)
            'Adjust length so That as 18 item gets added first.
         End If
         alcnt += 1
         With alst(0)
            .Student_Key = cur_stud.Student_Key
            .Alert_No = 1001                  '2015/10/22 Change from 0 to get around problem of updating array
            .Alert_Type = "Alert"
            .AlertAllergy = "Age 18+"
            ' An end date one month ahead keeps the synthetic alert past the active-date filter
            ' below.
            .EndDate = Date.Today.AddMonths(1)
            data_line = "DOB: " & cur_stud.Date_of_Birth.ToString("M/dd/yy")
            data_line = data_line & "     " & fmtAge(cur_stud.Date_of_Birth).Trim
            If cur_stud.Student_ID.Trim.Length > 0 Then data_line &= "     ID: " & cur_stud.Student_ID
            .Notes.Add(New AlertNote)
            With .Notes(0)
               .Student_Key = cur_stud.Student_Key
               .Alert_No = 1001               '2015/10/22 Change from 0 to get around problem of updating array
               .Seq_No = 1
               .School_No = cur_stud.School_No
               .Notes = "18 or older. " & data_line
            End With
         End With
      End If
      For nIdx = 0 To alcnt - 1
         With alst(nIdx)
            ' An alert counts as active when it has no real end date (earlier than the cutoff) or
            ' its end date is today or later.
            If (.EndDate < #1/3/1900#) OrElse (.EndDate >= Date.Today) Then
               If .Notes.Count = 0 Then
                  rcd = New dispAuxRec
                  rcd.Column0 = "No"
                  data_line = .AlertAllergy.Trim & "["
                  If .StartDate > #1/3/1900# Then
                     data_line &= .StartDate.ToString("M/d/yy")
                  Else
                     data_line &= " "
                  End If
                  data_line &= "-"
                  If .EndDate > #1/3/1900# Then
                     data_line &= .EndDate.ToString("M/d/yy")
                  Else
                     data_line &= " "
                  End If
                  data_line &= "]"
                  rcd.Column1 = data_line
                  Call disp_AuxInfo.Add(rcd)
               Else
                  ' The loop starts at the last note and exits after one pass, so only the last
                  ' note in the list produces a row.
                  For alX = .Notes.Count - 1 To 0 Step -1
                     rcd = New dispAuxRec
                     If .Notes(alX).Confidential Then
                        rcd.Column0 = "Yes"
                     Else
                        rcd.Column0 = "No"
                     End If
                     ' A confidential note keeps "Yes" in Column0 but gets blank text. The popup
                     ' check below skips blank rows.
                     If .Notes(alX).Confidential AndAlso (Not withconf) Then
                        rcd.Column1 = ""
                     Else
                        data_line = .AlertAllergy.Trim
                        If Not IsDBNull(.Notes(alX).DateOfEntry) AndAlso .Notes(alX).DateOfEntry > #1/3/1900# Then
                           If .EndDate >= Date.Today Then
                              data_line = StrDeb(data_line & " [" & .Notes(alX).DateOfEntry.ToString("M/d/yy") & " - " & .EndDate.ToString("M/d/yy]"))
                           Else
                              data_line = StrDeb(data_line & " [" & .Notes(alX).DateOfEntry.ToString("M/d/yy") & " - ]")
                           End If
                        Else
                           ' With no entry date and no end date, the row shows just the alert name
                           ' plus any note text.
                           If .EndDate >= Date.Today Then
                              data_line = StrDeb(data_line & " [ - " & .EndDate.ToString("M/d/yy]"))
                           End If
                        End If
                        If .Notes(alX).Notes.Trim.Length > 0 Then data_line = (data_line & " " & .Notes(alX).Notes).Trim
                        rcd.Column1 = data_line
                     End If
                     Call disp_AuxInfo.Add(rcd)
                     'Just the most recent comment line (in case multiple, which kind of shouldn't happen)
                     Exit For
                  Next
               End If
            End If
         End With
      Next

      ' The joined text only decides whether any non-blank row exists; the popup shows a fixed
      ' message instead. On a first call without confidential access, alerts that have only
      ' confidential notes produce no popup.
      If first Then
         first = False
         If disp_AuxInfo.Count() > 0 Then
            data_line = ""
            For nIdx = 0 To disp_AuxInfo.Count - 1
               If disp_AuxInfo(nIdx).Column1.Length > 0 Then
                  If data_line.Length > 0 Then data_line &= CRLF
                  data_line &= disp_AuxInfo(nIdx).Column1
               End If
            Next
            If data_line.Length > 0 Then
               Dim popup As New FloatMsg
               data_line = "This student has health alerts -- see below."
               popup.DisplayText = data_line
               popup.DisplayTime = 5         'Seconds
               popup.Show()
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Appends one row for each required immunization the student does not satisfy, or a single
   ''' "None recorded" row when no immunizations exist.
   ''' </summary>
   Private Sub scrl_Immunz(ByVal vstrKey As Integer)
      Const RoutineName As String = "VisitDtl.scrl_Immunz"
      Dim reqs As String
      Dim cnt, sx, imm_sts As Integer
      Dim req As Short

      Dim s_imms As New Immunizations
      Dim rcd As dispAuxRec
      Dim req_lst As St_Immunz
      Dim check As ImmVaccine

      If s_imms.Get_Immuns(vstrKey) = 0 Then    'Get student's immunizations (any Tx)
         rcd = New dispAuxRec
         rcd.Column0 = "All Imms."
         rcd.Column1 = "None recorded"
         Call disp_AuxInfo.Add(rcd)
      Else
         s_imms.Sort()
         req_lst = New St_Immunz()
         ' Loads every immunization type using an empty filter string.
         cnt = req_lst.Load_col("")
         For sx = 0 To req_lst.Count - 1
            req = req_lst(sx).Immuniz_Code
            If Immunz_Reqs.Has_Reqs(req) Then
               If Immunz_Reqs.IsRequired(req) Then
                  check = Immunz_Reqs.Get_Reqs(req)
                  reqs = ""
                  ' Oregon schools use the state category routine, and only statuses 3, 4 and 7
                  ' produce a row. Other states produce a row only when Check_ImmSeries gives a
                  ' non-empty reason and a negative status.
                  If Lcl_School.State = "OR" Then
                     imm_sts = State_ImmReqs.Det_OR_Imm_Category(s_imms, req, cur_stud.Date_of_Birth,
                                                                 cur_stud.Enrolled, Calc_Grade(cur_stud.Yr_Started_K, Date.Today), Calc_Age(cur_stud.Date_of_Birth, Date.Today), Date.Today, reqs)
                     Select Case imm_sts
                        Case 3, 4, 7
                        Case Else : Continue For
                     End Select
                  Else
                     imm_sts = check.Check_ImmSeries(s_imms, cur_stud.Gender, cur_stud.Date_of_Birth,
                                                     Calc_Grade(cur_stud.Yr_Started_K, Date.Today), Date.Today)
                     If check.Reason.Trim.Length = 0 Then Continue For
                     reqs = check.Reason
                     If imm_sts >= 0 Then Continue For
                  End If

                  check = Nothing
                  SafeNativeMethods.Do_Events()
                  rcd = New dispAuxRec
                  rcd.Column0 = req_lst.Get_Name(req)
                  rcd.Column1 = reqs
                  Call disp_AuxInfo.Add(rcd)
               End If
            End If
         Next
      End If
   End Sub

   ''' <summary>
   ''' Adds one row per non-empty phone number for each linked contact, in the order produced by
   ''' Sort(2), and a "[no phone #]" row for any contact with nothing shown.
   ''' </summary>
   Private Sub scrl_Contacts(ByVal vstrKey As Integer)
      Const RoutineName As String = "VisitDtl.scrl_Contacts"
      Dim cont_name, cont_rel, phx As String
      Dim cnt, tx As Integer
      Dim shown As Boolean

      Dim links As ContLinks
      Dim rcd As dispAuxRec

      links = New ContLinks
      cnt = links.Get_Links(vstrKey, "S")          '"S" doesn't change anything since not sorting on Eval Result.
      Call links.Sort(2)

      For tx = 0 To links.Count - 1
         With links(tx)
            cont_rel = .Contact_Type
            cont_name = Bld_Name(.ContactData.Last_Name, .ContactData.First_Name, .ContactData.Middle_Initial)
            shown = False

            ' cnt is reused here as the phone slot (0 office, 1 home, 2 cell, 3 pager), which
            ' overwrites the link count.
            For cnt = 0 To 3
               phx = ""
               Select Case cnt
                  Case 0
                     phx = .ContactData.Office_Phone.Trim
                     If phx.Length > 0 Then phx = "office:" & phx
                  Case 1
                     phx = .ContactData.Home_Phone.Trim
                     ' Home numbers are labelled "home:" for Mother, Father or Guardian, hidden
                     ' for Doctor, Dentist or Specialist, and labelled "business:" for every other
                     ' type. Because of Option Compare Text, these type tests ignore case.
                     If phx.Length > 0 AndAlso (.Contact_Type = "Mother" OrElse .Contact_Type = "Father" OrElse .Contact_Type = "Guardian") Then
                        phx = "home:" & phx
                     Else
                        If phx.Length = 0 OrElse (.Contact_Type = "Doctor" OrElse .Contact_Type = "Dentist" OrElse .Contact_Type = "Specialist") Then
                           phx = ""
                        Else
                           phx = "business:" & phx
                        End If
                     End If
                  Case 2
                     phx = .ContactData.Cell_Phone.Trim
                     ' Cell numbers are never shown for Doctor, Dentist or Specialist contacts.
                     If phx.Length = 0 OrElse (.Contact_Type = "Doctor" OrElse .Contact_Type = "Dentist" OrElse .Contact_Type = "Specialist") Then
                        phx = ""
                     Else
                        phx = "cell:" & phx
                     End If
                  Case 3
                     phx = .ContactData.Pager.Trim
                     If phx.Length > 0 Then phx = "pager:" & phx
               End Select
               If phx.Length > 0 Then
                  shown = True
                  rcd = New dispAuxRec
                  rcd.Column0 = cont_rel
                  rcd.Column1 = cont_name
                  rcd.Column2 = phx
                  Call disp_AuxInfo.Add(rcd)
               End If
            Next
            If Not shown Then
               rcd = New dispAuxRec
               rcd.Column0 = cont_rel
               rcd.Column1 = cont_name
               rcd.Column2 = "[no phone #]"
               Call disp_AuxInfo.Add(rcd)
            End If
         End With
      Next
   End Sub

   ''' <summary>
   ''' Lists incomplete screenings dated on or after Get_RecentStartDate, newest first. It then adds
   ''' one row naming the expected screening types with no record in that window.
   ''' </summary>
   Private Sub scrl_Scrns(ByVal vstrKey As Integer)
      Const RoutineName As String = "VisitDtl.scrl_Scrns"
      Dim scrCnt, stX As Integer
      Dim wrkStr, scr_typ As String
      Dim scr_lst As Screenings
      Dim rcd As dispAuxRec
      Dim curScr As Screening
      Dim iRead As SqlClient.SqlDataReader
      Dim pts_scr As List(Of String)

      scr_lst = New Screenings
      wrkStr = "Student_Key = " & vstrKey.ToString & " And Completed = " & Prep_Fld(False)
      wrkStr &= " And Screening_Date >= " & Prep_Fld(Get_RecentStartDate)
      wrkStr &= " Order By Screening_Date desc"
      ' Load_col returns a count, so subtracting 1 turns it into the last index for the loop. With
      ' zero records it becomes -1 and the loop does not run.
      scrCnt = scr_lst.Load_col(wrkStr) - 1

      If scrCnt > 20 Then scrCnt = 20         'Limiting the number displayed on screen to 20  (2017/7/22)

      For stX = 0 To scrCnt
         rcd = New dispAuxRec
         curScr = scr_lst(stX)
         rcd.Column0 = curScr.Screening_Date.ToString("MM/dd/yy")
         rcd.Column1 = curScr.Screening_Type

         ' A referred screening is worded as an open referral; otherwise it is reported as
         ' incomplete.
         If curScr.Referred Then
            wrkStr = "Open " & curScr.Screening_Type & " screening referral from " & curScr.Screening_Date.ToString("M/d/yy")
         Else
            wrkStr = "Incomplete " & curScr.Screening_Type & " screening from " & curScr.Screening_Date.ToString("M/d/yy")
         End If
         If curScr.Notes.Trim.Length > 0 Then wrkStr &= " [" & curScr.Notes.Trim & "]"

         rcd.Column2 = wrkStr
         Call disp_AuxInfo.Add(rcd)
      Next
#Region "Check for missing screenings"
      Try
         wrkStr = "Select Distinct Screening_Type from Screenings Where Student_Key = " & vstr_key.ToString
         wrkStr &= " And Screening_Date >= " & Prep_Fld(Get_RecentStartDate)

         pts_scr = New List(Of String)    '  "Vision", "Hearing", "Spinal", "Ht/Wt", "Acanthosis"
         pts_scr.Add("Vision")
         pts_scr.Add("Hearing")
         ' In Texas, Spinal is expected only from grade 6 and Acanthosis only from grade 1. Other
         ' states expect all five types.
         If (Lcl_School.State <> "TX") OrElse (cur_stud.Grade >= 6) Then pts_scr.Add("Spinal")
         pts_scr.Add("Ht/Wt")
         If (Lcl_School.State <> "TX") OrElse (cur_stud.Grade >= 1) Then pts_scr.Add("Acanthosis")

         iRead = DB_Access.Run_SQL_Select(NA_Globals.DBType, wrkStr)
         If iRead.HasRows Then
            While iRead.Read()
               scr_typ = drStr(iRead, "Screening_Type", "")
               ' Each type found in the window is removed, so only the missing types remain. For
               ' example, a non-Texas student with only Vision and Hearing gets "No screenings:
               ' Spinal, Ht/Wt, Acanthosis".
               If pts_scr.Contains(scr_typ) Then pts_scr.Remove(scr_typ)
            End While
         End If
         wrkStr = ""
         For stX = 0 To pts_scr.Count - 1
            If pts_scr(stX).Trim.Length > 0 Then
               If wrkStr.Length > 0 Then wrkStr &= ", "
               wrkStr &= pts_scr(stX).Trim
            End If
         Next
         If wrkStr.Length > 0 Then
            rcd = New dispAuxRec
            ' The missing-screenings row is dated today, since no screening record exists to take
            ' a date from.
            rcd.Column0 = Date.Today.ToString("MM/dd/yy")
            rcd.Column1 = "No data"
            rcd.Column2 = "No screenings: " & wrkStr
            Call disp_AuxInfo.Add(rcd)
         End If
      Catch ue As Exception
         If uiTrace Then Logit.LogMulti(RoutineName & ": Error locating missing: " & ue.Message)
      Finally
         ' The reader is closed whether the query succeeded or failed.
         Call DB_Access.CloseDataReader(iRead)
      End Try
#End Region
   End Sub

   ''' <summary>
   ''' Appends at most 20 past visits in the order Get_Log returns them. Each row holds the date,
   ''' the type and the VisitDescrip summary.
   ''' </summary>
   Private Sub scrl_Visits(ByVal vstrKey As Integer)
      Const RoutineName As String = "VisitDtl.scrl_Visits"
      Dim cnt, vsX As Integer

      Dim lst As New Visit_Logs
      Dim cur As Visit_Log
      Dim rcd As dispAuxRec

      cnt = lst.Get_Log(vstrKey)
      If cnt > 20 Then cnt = 20         'Limiting the number displayed on screen to 20  (2017/7/22)

      For vsX = 0 To cnt - 1
         rcd = New dispAuxRec
         cur = lst(vsX)
         rcd.Column0 = cur.Visit_Date.ToString("MM/dd/yy")
         rcd.Column1 = cur.Visit_Type
         rcd.Column2 = VisitDescrip(lst(vsX))
         cur = Nothing
         Call disp_AuxInfo.Add(rcd)
      Next
   End Sub
#End Region

#Region "Visit Date selection"
   ''' <summary>
   ''' With nothing selected, falls back to the current visit's date. Otherwise the selected item's
   ''' content is converted with CDate, which throws if the text is not a date.
   ''' </summary>
   Private Function SelectedVisitDate() As Date
      Dim idx As Integer
      Dim vdt As Date

      idx = cbo_VisitDate.SelectedIndex
      If idx < 0 Then
         vdt = cur_visit.Visit_Date
      Else
         vdt = CDate(DirectCast(cbo_VisitDate.Items(idx), ComboBoxItem).Content.ToString())
      End If

      Return vdt
   End Function
#End Region

#Region "Confidential Handling"

#Region "Display Alerts & Allergies -- With Confidential selection"

   ''' <summary>
   ''' Each call made while opt_Type_0 is checked flips the per-instance with_conf flag and reloads
   ''' the alerts. The timer runs only while confidential text is showing. Calls made while the
   ''' option is unchecked change nothing.
   ''' </summary>
   Private Sub Show_Confid()
      Static with_conf As Boolean
      If opt_Type_0.IsChecked() Then
         with_conf = Not with_conf
         Call scrl_AlertsAllergies(vstr_key, with_conf)
         If with_conf Then
            tmr_Alerts.IsEnabled = True
         Else
            tmr_Alerts.IsEnabled = False
         End If
      End If
   End Sub
#End Region

#End Region


#Region "Template Support"
   ''' <summary>
   ''' Copies the descriptive fields of the current visit with free-form text stripped, and zeroes
   ''' the student, visit, date, time and pain fields. It tags ShortDescrip with the template name
   ''' and returns the visit text and the medication text joined by the rbyt separator.
   ''' </summary>
   Private Function TemplateCreate(ByVal tmpNam As String) As String
      Dim prX, brktNdx As Integer
      Dim tbyt, rbyt As String

      Dim TmpVisit As Visit_Log
      Dim TmpMeds As Visit_Med
      tbyt = Convert.ToChar(164)                         'BodyTextByte
      rbyt = Convert.ToChar(167)

      TmpVisit = New Visit_Log
      With TmpVisit
         .Contacted = cur_visit.Contacted
         .Notes = StripFreeFormText(cur_visit.Notes)
         .On_Going = cur_visit.On_Going
         .ReleaseTo = cur_visit.ReleaseTo
         .ShortDescrip = cur_visit.ShortDescrip
         .Student_Explanation = StripFreeFormText(cur_visit.Student_Explanation)
         .Visit_Type = cur_visit.Visit_Type
         .VisitResult = cur_visit.VisitResult

         .Admitted_By = ""
         .Pain_Level_In = 0
         .Pain_Level_Out = 0
         .Revision_No = 0
         .School_No = 0
         .SentFrom = ""
         .Student_Key = 0
         .Temperature = 0.0
         .Time_In = 0
         .Time_Out = 0
         .Visit_Date = #1/1/1900#
         .Visit_No = 0

         ' An existing template tag is removed first, so repeated saves do not stack tags.
         If .ShortDescrip.StartsWith("[Template:") Then  'If starting with a "Template" item, remove it
            brktNdx = .ShortDescrip.IndexOf("]"c)
            If brktNdx > -1 Then .ShortDescrip = (.ShortDescrip & " ").Substring(brktNdx + 1).Trim
         End If
         ' Names starting with "999" get no initials. For example, "Headache" with initials "ab"
         ' and ShortDescrip "[Template: Old]Fever" becomes "[Template: Headache(AB)]Fever".
         If tmpNam.StartsWith("999") Then                 'A general template (not specific to a nurse)
            .ShortDescrip = "[Template: " & tmpNam & "]" & .ShortDescrip
         Else
            .ShortDescrip = "[Template: " & tmpNam & "(" & NA_Globals.NursesInitials.ToUpper & ")]" & .ShortDescrip
         End If
      End With

      TmpMeds = New Visit_Med
      With TmpMeds
         ' Only the medication entry whose Revision_No matches visit_revno is copied. If none
         ' matches, Interventions and Spec_Code keep their Visit_Med defaults.
         For prX = 0 To meds_lst.Count - 1        'Find the appropriate record from this Visit
            If visit_revno = meds_lst(prX).Revision_No Then
               .Interventions = StripFreeFormText(meds_lst(prX).Interventions)
               .Spec_Code = meds_lst(prX).Spec_Code
               Exit For
            End If
         Next
         .Administer_By = ""
         .Dosage = ""
         .Med_Key = 0
         .Med_No = 0
         .Med_Time = 0
         .Notes = ""
         .Revision_No = 0
         .Strength = ""
         .Student_Key = 0
         .Visit_No = 0
      End With

      Return TmpVisit.Text(tbyt) & rbyt & TmpMeds.Text(tbyt)
   End Function

   ''' <summary>
   ''' Does nothing when vstr_typ is 3. Otherwise it clears the visit notes, the explanation and the
   ''' current revision's interventions, and flags both the visit and the medications as changed.
   ''' </summary>
   Private Sub TemplateRevise()
      Dim prX As Integer

      If vstr_typ = 3 Then Exit Sub

      With cur_visit
         .Notes = ""
         .Student_Explanation = ""
         .Modified = True
         Me("Log") = True
      End With
      For prX = 0 To meds_lst.Count - 1        'Find the appropriate record from this Visit
         If meds_lst(prX).Revision_No = visit_revno Then
            meds_lst(prX).Interventions = ""
         End If
      Next
      Me("Med") = True

#Region "Clearing out Subjective Checklist"
      ' Each checked item is unchecked and turned green, and unchecked items get brush_Border, so
      ' the colour shows which items were just cleared. The same rule repeats for the objective,
      ' intervention and result lists below.
      For prX = 0 To disp_SL_Subjective.Count - 1
         With disp_SL_Subjective(prX)
            If .IsChecked Then
               .IsChecked = False
               .ForeColor = Brushes.Green
            Else
               .ForeColor = brush_Border
            End If
         End With
      Next
#End Region
#Region "Clearing out Objective Checklist"
      For prX = 0 To disp_SL_Objective.Count - 1
         With disp_SL_Objective(prX)
            If .IsChecked Then
               .IsChecked = False
               .ForeColor = Brushes.Green
            Else
               .ForeColor = brush_Border
            End If
         End With
      Next
#End Region
#Region "Clearing out Intervention Checklist"
      For prX = 0 To disp_SL_Interventions.Count - 1
         With disp_SL_Interventions(prX)
            If .IsChecked Then
               .IsChecked = False
               .ForeColor = Brushes.Green
            Else
               .ForeColor = brush_Border
            End If
         End With
      Next
#End Region
#Region "Clearing out VisitResult Checklist"
      For prX = 0 To disp_SL_VisitResult.Count - 1
         With disp_SL_VisitResult(prX)
            If .IsChecked Then
               .IsChecked = False
               .ForeColor = Brushes.Green
            Else
               .ForeColor = brush_Border
            End If
         End With
      Next
#End Region

   End Sub
#End Region


End Class
