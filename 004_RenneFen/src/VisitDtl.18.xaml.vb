' Loads the data behind the assessment tabs of the visit detail window each time one of those tabs
' is selected. AssessmentTabSelect finds the special-assessment record for the current student,
' visit and revision in spcls_lst (or impAss_lst), or builds a new one, and copies its fields into
' that tab's controls. Pulse and respiration are copied between the blood pressure and pulse
' oximetry tabs so that filling either one fills both. Static locals keep, for each window
' instance, which one-time loads have run and the peak flow reference used to color later
' readings. Fill_OutputTab draws the output tab from one record and holds progctrl True while it
' does so. Option Compare Text makes the = comparisons on types and "Y"/"N" flags
' case-insensitive.
Option Compare Text
Imports System.Linq
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports NAV4_DBAcc
Imports DBH = NAV4_DBAcc.clsDataBaseHelper
Imports CH = NAV4_DBAcc.CntrlHelpers
Imports Rpts = DorvaLor.Share_Rpts
Imports SF = NAV4_DBAcc.SharedFns
Imports PS = RenneFen.ProjStuf
Partial Public Class VisitDtl
   Inherits Window
   ''' <summary>
   ''' Each tab branch follows the same order: look the record up by key, then fall back to a scan
   ''' by revision and type, then create a record, and only then write the controls. The whole body
   ''' is skipped while prog_ctrl is True.
   ''' </summary>
   Private Sub AssessmentTabSelect(ByVal tabName As String)
      '-----------------------------------------------------------------------------------------
      ' purpose: Load data for the selected assessment.
      ' arguments: 1) tabName = name of the tab selected.
      '-----------------------------------------------------------------------------------------
      ' Keep track of which tabs have been filled, so think more complete re-fills won't happen
      '   for this session; duplication occurred with urinary & bowel output, causing loss of
      '   one set of data; so added this; should prevent other potential duplications
      Static tab_fill_status As String = ""
      ' reference peak flow, kept for coloring later entries on the flow tab
      Static peak_ref As Integer
      ' ndx is reused for more than one job: first as a list index, then as a screening index, and
      ' later as a height value. Every branch sets it again before reading it.
      Dim ndx As Integer, n As Integer, heightstr As String, tempspcl As Visit_Spcl
      Dim scrns As Screenings, tempspcls As Visit_Spcls, tmpht As Double, tmpwt As Double
      Dim tempdate As DateTime, tempint As Integer, tempdbl As Double, tempstr As String
      Dim vitsigns() As String

      If Not prog_ctrl Then

         ' Every Select branch except Case Else replaces this placeholder, so it only matters if a
         ' branch fails before it assigns tempspcl.
         tempspcl = Get_Spcl("InvalidName") ' uses the string builder for the Visit_Spcls class with an
         '                    ' invalid special event to make an empty Visit_Spcl object for later use
         Try

            Select Case tabName
               Case "tabPg_Flow"
                  ' This date bounds the Recent_PeakFlow and Personal_Best lookups below.
                  tempdate = SelectedVisitDate()

                  ' find the most recent asthma record
                  ndx = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Asthma")

                  ' The fallback scan matches only on revision number and type, not on the student
                  ' or visit keys. It takes the first hit in list order.
                  If ndx < 0 Then
                     If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: No Asthma record found.")
                     For n = 0 To spcls_lst.Count() - 1
                        If spcls_lst(n).Revision_No = visit_revno AndAlso _
                              spcls_lst(n).Visit_Type = "Asthma" Then
                           ndx = n
                           Exit For
                        End If
                     Next
                     If ndx < 0 Then ' there's no record for this revision, so create one
                        ' Both values are reset so that a failed screening lookup leaves tmpht at
                        ' 0 and the height prefill is skipped.
                        tmpht = 0.0 : tmpwt = 0.0

                        tempspcl = New Visit_Spcl()
                        tempspcl.Student_Key = vstr_key
                        tempspcl.Visit_No = visit_key
                        tempspcl.Revision_No = visit_revno
                        tempspcl.Visit_Type = "Asthma"

                        ' find most recent height screening & use that to prefill height
                        scrns = New Screenings()
                        scrns.Get_Scrns(vstr_key, "Ht/Wt")
                        ' A negative result means no usable Ht/Wt screening was found, and the
                        ' parse below is then skipped.
                        ndx = scrns.GetClosestScreening(cur_visit.Visit_Date, 90, "Ht/Wt")

                        ' get the height reading
                        If ndx > -1 Then scrns(ndx).HtWtParse(tmpht, tmpwt)

                        If tmpht > 0 Then
                           ' Only the last two digits of the height are kept, stored as an
                           ' Integer. A height of 58 gives ExtraInfo "58", which the decode
                           ' further down reads as 58 with no peak flow part.
                           ndx = tmpht Mod 100
                           tempspcl.ExtraInfo = ndx.ToString()
                           If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: New Visit_Special record created, height = " & ndx.ToString())
                        Else
                           If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: New Visit_Special record created, no height data")
                        End If

                     Else
                        ' Here n still holds the loop position where the match was found, so the
                        ' trace below logs the same index as ndx.
                        tempspcl = spcls_lst(ndx)
                        If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: Revision Asthma record found at position " & n.ToString())
                     End If

                  Else
                     tempspcl = spcls_lst(ndx)
                     If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: Visit_Special record found with Visit # = " & _
                           tempspcl.Visit_No.ToString() & "/" & tempspcl.Revision_No.ToString())
                  End If

                  ' Only load info for this tab once; elements shifting focus fires additional tab
                  '   select events, but no need for the repetitive code
                  If Not tab_fill_status.Contains("F") Then

                     ' get extra info for site
                     heightstr = tempspcl.ExtraInfo.Trim
                     ' ExtraInfo packs peak flow and height as peak * 100 + height. For example,
                     ' "35058" means a peak flow of 350 and a height of 58.
                     If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: Asthma, ExtraInfo = " & heightstr)

                     ' The text is cut to six characters before parsing so that extra text cannot
                     ' push the integer out of range.
                     If heightstr.Length > 6 Then heightstr = heightstr.Substring(0, 6)
                     tempint = SF.ParseInt(heightstr)

                     ' Integer division and Mod split the packed value. For example, 35058 gives a
                     ' height of 58 and a peak_ref of 350, while "58" alone gives a height of 58
                     ' and a peak_ref of 0.
                     ndx = tempint Mod 100 : peak_ref = tempint \ 100
                     ' The peak_ref source is chosen in order: the stored value, then a recent
                     ' screening reading, then the height table, with each step tried only while
                     ' the value is under 100.
                     If ndx > 40 Then ' height updated to the visit & more than 4 feet tall
                        If peak_ref < 100 Then
                           peak_ref = spcls_lst.Recent_PeakFlow(vstr_key, tempdate) ' in case peak flow noted on screening tab
                           If peak_ref < 100 Then
                              peak_ref = PS.Get_Avg_Peak(ndx) ' look up average for height @ this visit
                              If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: Asthma, Peak flow table look-up = " & peak_ref.ToString())
                           End If
                        End If
                        ' With the "###" format, 0 shows as an empty string, so a lookup that
                        ' finds nothing leaves the box blank.
                        txt_PeakFlow_2.Text = peak_ref.ToString("###") ' show average reading
                        txt_PeakFlow_3.Text = ndx.ToString() ' show height used to find average

                        ' check for "personal best" (preceding 12 hr period - could modify to preceding day)
                        If spcls_lst.Personal_Best(vstr_key, tempdate) > 79 Then
                           peak_ref = spcls_lst.Personal_Best(vstr_key, tempdate)
                           If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: Asthma, Personal Best retrieval (1) = " & peak_ref.ToString())
                        End If

                     Else

                        ' Without a usable height, a stored peak flow is shown only when it is
                        ' above 100. The coloring reference then always comes from Personal_Best.
                        If peak_ref > 100 Then ' peak flow updated
                           txt_PeakFlow_2.Text = peak_ref.ToString("###")
                        Else
                           txt_PeakFlow_2.Text = ""
                        End If
                        txt_PeakFlow_3.Text = ""
                        ' Here the personal best becomes the reference with no 79 threshold, so it
                        ' may be 0 if there is none.
                        peak_ref = spcls_lst.Personal_Best(vstr_key, tempdate)
                        If PS.uiTrace Then Logit.LogMulti("VisitDtl.AssessmentTabSelect: Asthma, Personal Best retrieval (2) = " & peak_ref.ToString())
                     End If

                     ' check for "personal best" (preceding 12 hr period - could modify to preceding day)
                     txt_PeakFlow_4.Text = spcls_lst.Personal_Best(vstr_key, tempdate).ToString("####")

                     ' Notes come from the record found or created above, and new records start
                     ' with empty notes on this tab.
                     txt_FlowNotes.Text = tempspcl.Notes
                     ' run a color query on entered value & update color
                     PeakFlow_Ranges(peak_ref)
                     ' The "F" marker persists for the life of this window instance, so later
                     ' selections of this tab skip the block above and keep the peak_ref computed
                     ' here.
                     tab_fill_status &= "F"
                  End If

                  ' fill & color flatten at each entry
                  txt_PeakFlow_0.Text = tempspcl.Measure_1.ToString("###")
                  If tempspcl.Measure_1 > 0 Then _
                     txt_PeakFlow_0.Background = Get_PF_Color(tempspcl.Measure_1, peak_ref)
                  txt_PeakFlow_1.Text = tempspcl.Measure_2.ToString("###")
                  If tempspcl.Measure_2 > 0 Then _
                     txt_PeakFlow_1.Background = Get_PF_Color(tempspcl.Measure_2, peak_ref)
                  txt_PeakFlow_0.Focus()

               ' This branch follows the same lookup pattern as the flow tab. A new record is not
               ' added to spcls_lst here.
               Case "tabPg_Gluco"
                  ndx = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Diabetes")
                  If ndx < 0 Then
                     For n = 0 To spcls_lst.Count() - 1
                        If spcls_lst(n).Revision_No = visit_revno AndAlso _
                           spcls_lst(n).Visit_Type = "Diabetes" Then
                           ndx = n
                           Exit For
                        End If
                     Next
                     If ndx < 0 Then ' there's no record so create a new one
                        tempspcl = New Visit_Spcl()
                        tempspcl.Student_Key = vstr_key
                        tempspcl.Visit_No = visit_key
                        tempspcl.Revision_No = visit_revno
                        tempspcl.Visit_Type = "Diabetes"
                        tempspcls = New Visit_Spcls()
                        ' The -1 revision query is used to carry notes forward. When the current
                        ' revision is newer than the first record returned, that record's notes
                        ' seed the new one.
                        n = tempspcls.Get_Spcls(vstr_key, visit_key, -1, "Diabetes")
                        If n > 0 AndAlso visit_revno > tempspcls(0).Revision_No Then
                           tempstr = tempspcls(0).Notes
                           tempspcl.Notes = tempstr
                        End If
                     Else
                        tempspcl = spcls_lst(ndx)
                     End If
                  Else
                     tempspcl = spcls_lst(ndx)
                  End If

                  txt_DiabetesInstr.Text = tempspcl.Notes
                  ' Blood sugar readings are turned into display text by the shared report helper
                  ' rather than by plain number formatting.
                  txt_BloodSugar_0.Text = Rpts.BloodSugar2Text(tempspcl.Measure_1)
                  txt_BloodSugar_1.Text = Rpts.BloodSugar2Text(tempspcl.Measure_2)
                  ' An empty MoreData leaves the carb count blank instead of showing 0. Otherwise
                  ' 1234.5 displays as "1,234.5".
                  If tempspcl.MoreData.Trim.Length = 0 Then
                     txt_CarbCount.Text = ""
                  Else
                     tempdbl = SF.ParseDbl(tempspcl.MoreData, 0)
                     txt_CarbCount.Text = tempdbl.ToString("#,##0.##")
                  End If
                  CH.set_cbo_Value(cbo_Ketones, tempspcl.ExtraInfo)
                  txt_BloodSugar_0.Focus()

               ' The Vitals tab stores pulse, weight and respiration together in ExtraInfo, and
               ' temperatures in MoreData2 and MoreData.
               Case "tabPg_Vitals"
                  ndx = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Blood Pressure")
                  If ndx < 0 Then
                     For n = 0 To spcls_lst.Count() - 1
                        If spcls_lst(n).Revision_No = visit_revno AndAlso _
                           spcls_lst(n).Visit_Type = "Blood Pressure" Then
                           ndx = n
                           Exit For
                        End If
                     Next
                     If ndx < 0 Then
                        tempspcl = New Visit_Spcl()
                        tempspcl.Student_Key = vstr_key
                        tempspcl.Visit_No = visit_key
                        tempspcl.Revision_No = visit_revno
                        tempspcl.Visit_Type = "Blood Pressure"
                        ' if there's no data yet, get data from the work fields
                        tempspcl.ExtraInfo = txt_BPPulse.Text.Trim & "::" & txt_BPResp.Text.Trim
                        tempspcls = New Visit_Spcls()
                        n = tempspcls.Get_Spcls(vstr_key, visit_key, -1, "Blood Pressure")
                        If n > 0 AndAlso visit_revno > tempspcls(0).Revision_No Then
                           tempstr = tempspcls(0).Notes
                           tempspcl.Notes = tempstr
                        End If
                     Else
                        tempspcl = spcls_lst(ndx)
                     End If
                  Else
                     tempspcl = spcls_lst(ndx)
                  End If

                  txt_VitalsNotes.Text = tempspcl.Notes
                  ' A stored temperature wins. Otherwise the typed temperature is moved onto the
                  ' record, the "Spcl" and "Log" entries are set True, and the visit's own
                  ' Temperature is zeroed.
                  If tempspcl.MoreData2.Trim.Length > 0 Then
                     FillTemps(0, tempspcl.MoreData2)
                  ElseIf txt_Temperature_0.Text.Trim.Length > 0 Then
                     tempspcl.MoreData2 = txt_Temperature_0.Text.Trim
                     Me("Spcl") = True : cur_visit.Temperature = 0.0 : Me("Log") = True
                  End If
                  FillTemps(1, tempspcl.MoreData)
                  txt_BloodPressure_0.Text = tempspcl.Measure_1.ToString("###")
                  txt_BloodPressure_1.Text = tempspcl.Measure_2.ToString("###")
                  ' Appending "::" guarantees at least three parts. For example, "72::18" becomes
                  ' "72::18::" and splits into 72, "", 18, "", "", while an empty ExtraInfo still
                  ' yields three empty strings.
                  vitsigns = (tempspcl.ExtraInfo & "::").Split(":"c) ' trick: make sure there's an
                  ' empty string after the separator, since any number of elements can be going in on
                  ' the last element & missing separator
                  txt_BPPulse.Text = vitsigns(0)
                  ' The weight sits in the middle slot, so it is read from index 1 even though the
                  ' pulse and respiration boxes are written first.
                  txt_BPWeight.Text = vitsigns(1)
                  txt_BPResp.Text = vitsigns(2)

                  ' if BP & Puse Ox pulse are empty, copy from wrk_pulse
                  If txt_BPPulse.Text.Trim.Length > 0 AndAlso txt_PulseOx_0.Text.Trim.Length = 0 Then _
                     txt_PulseOx_0.Text = txt_BPPulse.Text.Trim

                  ' if BP & Puse Ox resp are empty, copy from wrk_resp
                  If txt_BPResp.Text.Trim.Length > 0 AndAlso txt_POResp.Text.Trim.Length = 0 Then _
                     txt_POResp.Text = txt_BPResp.Text.Trim

                  ' Coloring needs both readings. The brush is picked from the first measure alone
                  ' and shared by both boxes, and a partial reading resets both to white.
                  If tempspcl.Measure_1 > 0 AndAlso tempspcl.Measure_2 > 0 Then
                     txt_BloodPressure_0.Background = SetBP_Clr(cur_stud, "S", tempspcl.Measure_1)
                     txt_BloodPressure_1.Background = txt_BloodPressure_0.Background
                  Else
                     txt_BloodPressure_0.Background = Brushes.White
                     txt_BloodPressure_1.Background = txt_BloodPressure_0.Background
                  End If
                  txt_Temperature_0.Focus()

               ' This is the only tab that adds a newly created record to spcls_lst, so a later
               ' selection finds it by key.
               Case "tabPg_PO"
                  ndx = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Pulse Ox")
                  If ndx < 0 Then
                     For n = 0 To spcls_lst.Count() - 1
                        If spcls_lst(n).Revision_No = visit_revno AndAlso _
                              spcls_lst(n).Visit_Type = "Pulse Ox" Then
                           ndx = n
                           Exit For
                        End If
                     Next
                     If ndx < 0 Then
                        ' there is no recent record, so see if there's data on the other tabs
                        tempspcl = New Visit_Spcl()
                        tempspcl.Student_Key = vstr_key
                        tempspcl.Visit_No = visit_key
                        tempspcl.Revision_No = visit_revno
                        tempspcl.Visit_Type = "Pulse Ox"
                        ' The "0" prefix makes empty text parse as 0. For example, "95" becomes
                        ' "095", which gives 95.
                        tempspcl.Measure_1 = SF.ParseInt("0" & txt_PulseOx_0.Text.Trim, 0)
                        tempspcl.ExtraInfo = txt_POResp.Text.Trim
                        tempspcls = New Visit_Spcls()
                        n = tempspcls.Get_Spcls(vstr_key, visit_key, -1, "Pulse Ox")
                        If n > 0 AndAlso visit_revno > tempspcls(0).Revision_No Then
                           tempstr = tempspcls(0).Notes
                           tempspcl.Notes = tempstr
                        End If
                     Else
                        tempspcl = spcls_lst(ndx)
                     End If
                     ' ndx is still negative only when the record was created just above, so a
                     ' record found by the scan is not added twice.
                     If ndx < 0 Then spcls_lst.Add(tempspcl)
                  Else
                     ' There is a recent record, so get the last record
                     tempspcl = spcls_lst(ndx)
                  End If
                  txt_PulseOxNotes.Text = tempspcl.Notes
                  txt_PulseOx_0.Text = tempspcl.Measure_1.ToString("###")
                  txt_PulseOx_1.Text = tempspcl.Measure_2.ToString("###")
                  txt_PulseOx_2.Text = tempspcl.MoreData
                  ' The pulse and respiration copy below runs in the opposite direction to the
                  ' Vitals tab and fills only the side that is empty.
                  txt_POResp.Text = tempspcl.ExtraInfo

                  ' if BP & Puse Ox pulse are empty, copy from wrk_pulse
                  If txt_BPPulse.Text.Trim.Length = 0 AndAlso txt_PulseOx_0.Text.Trim.Length > 0 Then _
                     txt_BPPulse.Text = txt_PulseOx_0.Text.Trim

                  ' if BP & Puse Ox resp are empty, copy from wrk_resp
                  If txt_BPResp.Text.Trim.Length = 0 AndAlso txt_POResp.Text.Trim.Length > 0 Then _
                     txt_BPResp.Text = txt_POResp.Text.Trim

                  ' Each reading is colored only when it is above zero. MoreData is parsed with
                  ' the same "0" prefix so that blank text counts as 0.
                  If tempspcl.Measure_2 > 0 Then _
                     txt_PulseOx_1.Background = SetPOx_Clr(tempspcl.Measure_2)

                  If SF.ParseInt("0" & tempspcl.MoreData.Trim, 0) > 0 Then _
                        txt_PulseOx_2.Background = SetPOx_Clr(SF.ParseInt("0" & tempspcl.MoreData.Trim, 0))

                  txt_PulseOx_1.Focus()

               ' Urinary and bowel entries share this tab. The first record of either type found
               ' by key is used, and a new record defaults to Urinary.
               Case "tabPg_Output"

                  ndx = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Urinary")
                  If ndx < 0 Then
                     ndx = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Bowel")
                  End If

                  If ndx < 0 Then
                     ' The scan stops at the first record of this revision whose type is Urinary
                     ' or Bowel, whichever comes first in the list.
                     For n = 0 To spcls_lst.Count() - 1
                        If spcls_lst(n).Revision_No = visit_revno Then
                           If spcls_lst(n).Visit_Type = "Urinary" Then
                              ndx = n
                              Exit For
                           ElseIf spcls_lst(n).Visit_Type = "Bowel" Then
                              ndx = n
                              Exit For
                           End If
                        End If
                     Next
                     If ndx < 0 Then
                        tempspcl = New Visit_Spcl()
                        tempspcl.Student_Key = vstr_key
                        tempspcl.Visit_No = visit_key
                        tempspcl.Revision_No = visit_revno
                        tempspcl.Visit_Type = "Urinary"
                        ' if there is no note, then check for an carried over preloaded note
                        tempspcls = New Visit_Spcls()
                        n = tempspcls.Get_Spcls(vstr_key, visit_key, -1, "Urinary")
                        If n > 0 AndAlso visit_revno > tempspcls(0).Revision_No Then
                           tempstr = tempspcls(0).Notes
                           tempspcl.Notes = tempstr
                        End If
                     Else
                        tempspcl = spcls_lst(ndx)
                     End If
                  Else
                     tempspcl = spcls_lst(ndx)
                  End If
                  ' The combo lists must be loaded before Fill_OutputTab, because it selects items
                  ' by searching their contents. Reloading them would also reset their selections.
                  If Not tab_fill_status.Contains("O") Then ' output tab controls used to reload at every tab click; don't.
                     ' first time here, so load the combo boxes from the INI file
                     CH.cbo_Load_from_INI(PS.NA_Globals.DBType, cbo_BowelAmt, "BowelVolume", True)
                     ' Every combo is filled from the same INI source chosen by the database type,
                     ' each under its own key.
                     CH.cbo_Load_from_INI(PS.NA_Globals.DBType, cbo_UrineColor, "UrineColor", True)
                     CH.cbo_Load_from_INI(PS.NA_Globals.DBType, cbo_BowelColor, "BowelColor", True)
                     CH.cbo_Load_from_INI(PS.NA_Globals.DBType, cbo_UrineClarity, "UrineClarity", True)
                     CH.cbo_Load_from_INI(PS.NA_Globals.DBType, cbo_BowelConsist, "BowelConsist", True)
                     CH.cbo_Load_from_INI(PS.NA_Globals.DBType, cbo_BowelOther, "BowelOther", True)
                     tab_fill_status &= "O"
                  End If
                  ' Fill_OutputTab decides between the urinary and bowel controls from the
                  ' record's Visit_Type.
                  Fill_OutputTab(tempspcl)

               Case "tabPg_Imp"
                  ' The reset is needed because ndx may hold a value left by no branch at all, and
                  ' 0 would wrongly select the first entry.
                  ndx = -1
                  ' The impairment list is matched on revision only, with the first match taken.
                  For n = 0 To impAss_lst.Count() - 1
                     If impAss_lst(n).Revision_No = visit_revno Then
                        ndx = n
                        Exit For
                     End If
                  Next
                  Dim curImpAss As Visit_ImpAss
                  If ndx = -1 Then
                     ' With no match, a blank assessment is shown so that every label below reads
                     ' "[not specified]".
                     curImpAss = New Visit_ImpAss
                  Else
                     curImpAss = impAss_lst(ndx)
                  End If

                  With curImpAss
                     ' 1.) Referrals
                     If .ReferBy.Trim.Length = 0 Then
                        ' Blank or whitespace-only referral text shows the placeholder instead of
                        ' an empty label.
                        lbl_ImpAss_RefBy.Content = "[not specified]"
                     Else
                        lbl_ImpAss_RefBy.Content = .ReferBy
                     End If
                     If .ReferReason.Trim.Length = 0 Then
                        lbl_ImpAss_RefReason.Content = "[not specified]"
                     Else
                        lbl_ImpAss_RefReason.Content = .ReferReason
                     End If
                     ' 2.) Risk for General anaphylaxis
                     If .AtRisk_Gen = "Y" Then
                        ' Each risk flag maps "Y" to Yes and "N" to No, and any other value,
                        ' including an empty one, shows "[not specified]".
                        lbl_ImpAss_GenAss.Content = "Yes"
                     ElseIf .AtRisk_Gen = "N" Then
                        lbl_ImpAss_GenAss.Content = "No"
                     Else
                        lbl_ImpAss_GenAss.Content = "[not specified]"
                     End If
                     ' 3.) Risk for eye exam 
                     If .AtRisk_Eye = "Y" Then
                        lbl_ImpAss_EyeExams.Content = "Yes"
                     ElseIf .AtRisk_Eye = "N" Then
                        lbl_ImpAss_EyeExams.Content = "No"
                     Else
                        lbl_ImpAss_EyeExams.Content = "[not specified]"
                     End If
                     ' 4.) Risk fordiversion attempt
                     If .AtRisk_Attn = "Y" Then
                        lbl_ImpAss_DivAtt.Content = "Yes"
                     ElseIf .AtRisk_Attn = "N" Then
                        lbl_ImpAss_DivAtt.Content = "No"
                     Else
                        lbl_ImpAss_DivAtt.Content = "[not specified]"
                     End If
                     ' 5.) Risk for clinic visit
                     If .AtRisk_Clnc = "Y" Then
                        lbl_ImpAss_Clinic.Content = "Yes"
                     ElseIf .AtRisk_Clnc = "N" Then
                        lbl_ImpAss_Clinic.Content = "No"
                     Else
                        lbl_ImpAss_Clinic.Content = "[not specified]"
                     End If
                     ' 6.) Risk for dispensing medication to student
                     If .AtRisk_Imp = "Y" Then
                        lbl_ImpAss_DispStud.Content = "Yes"
                     ElseIf .AtRisk_Imp = "N" Then
                        lbl_ImpAss_DispStud.Content = "No"
                     Else
                        lbl_ImpAss_DispStud.Content = "[not specified]"
                     End If
                     ' 7.) Condition stable for dispensing medication
                     If .MedStable = "Y" Then
                        lbl_ImpAss_DispMedStable.Content = "Yes"
                     ElseIf .MedStable = "N" Then
                        lbl_ImpAss_DispMedStable.Content = "No"
                     Else
                        lbl_ImpAss_DispMedStable.Content = "[not specified]"
                     End If
                  End With
                  ' Unlike the other tabs, focus goes to a button because this tab only displays
                  ' labels.
                  cmd_ImpairAssess.Focus()

               ' Tab names not handled above get an empty record and load nothing.
               Case Else

                  tempspcl = New Visit_Spcl()
            End Select


         Catch ex As Exception
            ' The handler logs the error with its fixed code and reports whether to rethrow.
            ' Otherwise execution continues with whatever controls were already filled.
            PS.rethrow = PS.errhdlr.HandleError(Error_Handler.ErrActions.CheckandContinue, 235390,
               "Error selecting a special assessment.", ex, "No remedy is available.", "VisitDtl:AssessmentTabSelect")
            If PS.rethrow Then Throw
         End Try
      End If
   End Sub
   ''' <summary>
   ''' The record's fields mean different things by type. For urinary records, ExtraInfo is the
   ''' amount and MoreData and MoreData2 are color and clarity. For bowel records, ExtraInfo is the
   ''' amount and Measure_2 is the consistency.
   ''' </summary>
   Private Sub Fill_OutputTab( _
         ByVal spcl As Visit_Spcl)
      '-----------------------------------------------------------------------------------------
      ' purpose: Load data for the output type on OutputTab on screen.
      ' arguments: 1) spcl = type of output.
      '-----------------------------------------------------------------------------------------
      Dim tempflg As Boolean = progctrl
      ' The previous progctrl value is saved first and restored in Finally, so a nested call or an
      ' exception leaves the caller's setting intact.
      Try
         progctrl = True
         With spcl
            txt_OutputNotes.Text = .Notes
            ' Any type other than Urinary is drawn as bowel output.
            If .Visit_Type = "Urinary" Then
               opt_OutputType_0.IsChecked = True
               ' Measure_1 packs the urine checkboxes: 1 checks the first, 2 checks the second,
               ' and 3 checks both.
               chk_Urine_0.IsChecked = ((.Measure_1 Mod 2) = 1)
               chk_Urine_1.IsChecked = (.Measure_1 > 1)
               txt_UrineAmt.Text = .ExtraInfo
               cbo_UrineColor.SelectedIndex = CH.Get_cbo_index(cbo_UrineColor, .MoreData, False, "", True)
               cbo_UrineClarity.SelectedIndex = CH.Get_cbo_index(cbo_UrineClarity, .MoreData2, False, "", True)
               txt_UrineAmt.Focus()
            Else
               opt_OutputType_1.IsChecked = True
               ' For bowel records Measure_1 is treated as three bit flags. For example, 5 checks
               ' boxes 0 and 2 but not box 1, because 5 Mod 4 is 1.
               chk_Bowel_0.IsChecked = ((.Measure_1 Mod 2) = 1)
               chk_Bowel_1.IsChecked = ((.Measure_1 Mod 4) > 1)
               chk_Bowel_2.IsChecked = (.Measure_1 > 3)
               cbo_BowelAmt.SelectedIndex = CH.Get_cbo_index(cbo_BowelAmt, .ExtraInfo, False, "", True)
               cbo_BowelColor.SelectedIndex = CH.Get_cbo_index(cbo_BowelColor, .MoreData, False, "", True)
               ' Consistency is matched on the text of the numeric Measure_2, and its last
               ' argument differs from the other lookups.
               cbo_BowelConsist.SelectedIndex = CH.Get_cbo_index(cbo_BowelConsist, .Measure_2.ToString, False, "", False)
               cbo_BowelOther.SelectedIndex = CH.Get_cbo_index(cbo_BowelOther, .MoreData2, False, "", True)
               cbo_BowelAmt.Focus()
            End If
         End With
      Catch ex As Exception
         ' Failures here are only written to the log file and are not rethrown, so the tab may be
         ' left partly filled.
         Rpts.Put2LogFile("VisitDtl.Fill_OutputTab: Error=" & ex.Message)
      Finally
         ' Restoring in Finally runs on both success and error.
         progctrl = tempflg
      End Try
   End Sub
End Class
