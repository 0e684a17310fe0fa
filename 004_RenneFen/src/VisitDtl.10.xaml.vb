' Handles a check or uncheck of a medication row in the visit window, keeping three things in
' step: the visit's medication records (meds_lst), the student's medication list (Cur_Stud.Medz)
' and the form's time, notes and dosage fields. An uncheck either blanks the administration time
' on a saved revision or removes or empties the matching record. A check runs a chain of gates:
' expiry, PRN time frame, once-only dose, allowed day, dosage present, already given and stock
' left. Where needed it then asks for a sliding-scale dosage and inserts the record at the front
' of meds_lst. A failed gate unchecks the row itself with progctrl raised so the change event that
' follows is ignored, while proc_med_check_chg blocks re-entry for the whole run. Option Compare
' Text makes the = and <> string comparisons in this file ignore case.
Option Compare Text

#Region " Imports "

Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions.Regex
Imports System.Windows
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports NAV4_DBAcc.Database_Maint
Imports NAV4_DBAcc.Log2Ini
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.Student_Info
Imports NAV4_DBAcc.Visit_Info
Imports NAV4_DBAcc.Visit_Meds
Imports NAV4_DBAcc.Visit_Misc
Imports RenneFen.PrjConst
Imports RenneFen.ProjStuf
Imports DorvaLor.Share_Rpts

#End Region

Partial Public Class VisitDtl
    Inherits Window

#Region " Event Procedures "
    ''' <summary>
    ''' Runs on each change of a dispMedDose row's check state. Item.IsChecked already holds the new
    ''' state, so False means the user unchecked the row and True means they checked it. The method
    ''' also calls itself once, from the insufficient-stock check near the end, to undo a record it
    ''' has just added.
    ''' </summary>
    Private Sub lv_Medication_CheckChgd(Item As dispMedDose)
        Dim New_Med As Visit_Med
        Dim Cur_Med As Visit_Med
        Dim the_dosage As String
        Dim x As Integer
        Dim med_key As Integer
        Dim med_no As Integer
        Dim pos As Integer
        Dim dose_pos As Integer
        Dim MedItem_Pos As Integer
        Dim isprotocol_med As Boolean
        Dim s As String
        Dim med_prev_expired As Boolean
        Dim save_clr As SolidColorBrush
        Dim isPRN_med As Boolean

        ' The dose text colour is saved before the guards so the Finally block can put it back
        ' after any exit from the Try, including each Exit Sub inside it.
        save_clr = Item.DoseTextColor
        ' These three exits sit outside the Try, so they leave proc_med_check_chg and the colour
        ' alone; the outer call that raised those flags still owns them and resets them itself.
        If progctrl Then Exit Sub                       'internal, programmatic selection of a medication...don't process
        If prog_ctrl Then Exit Sub                       'internal, programmatic selection of a medication...don't process
        ' proc_med_check_chg is set at the top of the Try and cleared only in the Finally, so a
        ' change event raised while this call is running returns here at once.
        If proc_med_check_chg Then Exit Sub
        ' dbgNote records how far processing got; the Catch puts its value into the logged error
        ' text as the location, so a failure can be traced to the last numbered step reached.
        Dim dbgNote As Integer

        Try
            proc_med_check_chg = True
            dbgNote = 0
            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Medication checked: " & Item.Text)
            ' Rows without a positive medication key are ignored; because this Exit Sub is inside
            ' the Try, the Finally still clears the guard and restores the colour.
            If Item.Med_Key < 1 Then Exit Sub
            SafeNativeMethods.Do_Events()                       'per MS, sometimes first item in list is not displayed as selected
            ' Set_CurMed is called with the row temporarily checked, and the user's real state is
            ' put back immediately after, so the branch below still sees what the user actually
            ' did.
            Dim ow As Boolean = Item.IsChecked
            Item.IsChecked = True
            New_Med = Set_CurMed(Item)
            Item.IsChecked = ow
            ' MedItem_Pos starts as the row's index in the student's own list Cur_Stud.Medz. For
            ' protocol meds it is replaced below by an index into MedsLst_All, so later code must
            ' test isprotocol_med before deciding which list it indexes.
            MedItem_Pos = Item.FindSourceIndex(Cur_Stud.Medz)
            isprotocol_med = isProtocolMed(Item.Med_Key)
            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Meds list pointer = " & MedItem_Pos.ToString)
            ' Four cases are set here. A student med counts as current only when hasExpired is 2.
            ' A protocol med is never treated as expired, whether or not the student list holds
            ' it. A row found in neither list is marked expired, so a check on it is refused
            ' below.
            If MedItem_Pos > -1 Then
                dose_pos = Item.FindSourceIndex(Cur_Stud.Medz(MedItem_Pos).Doses)
                If isprotocol_med Then
                    MedItem_Pos = MedsLst_All.Find_Index(Item.Med_Key)
                    med_prev_expired = False
                Else
                    med_prev_expired = Not (Cur_Stud.Medz(MedItem_Pos).hasExpired = 2)
                End If
            Else
                If isprotocol_med Then
                    dose_pos = -1
                    MedItem_Pos = MedsLst_All.Find_Index(Item.Med_Key)
                    med_prev_expired = False
                Else
                    dose_pos = -1
                    isprotocol_med = False
                    med_prev_expired = True
                End If
            End If

            dbgNote = 1
            ' Cur_Med is rebuilt from New_Med stamped with this visit's student key, visit number
            ' and revision. Every later search of meds_lst compares Revision_No with visit_revno,
            ' so only records of the current revision are matched.
            Cur_Med = New Visit_Med            'start by clearing the current med structure
            New_Med.Student_Key = vstr_key
            New_Med.Visit_No = Visit_key
            New_Med.Revision_No = visit_revno
            Copy(New_Med, Cur_Med)
            Cur_Med.Med_Time = 0                                'must clear because copy copies the visit time to the med time

            s = Item.Text.Trim                                  'collect item text before it gets changed by MS XAML control
            dbgNote = 2
            ' The uncheck path runs only while meds_lst holds at least one record.
            If Not Item.IsChecked AndAlso meds_lst.Count > 0 Then   'user has unchecked a previously-checked med
                If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Item was un-checked")
                Dim result As MessageBoxResult
                ' On a saved revision the record is kept. The row is rechecked under progctrl and,
                ' once the user confirms, only the administration time is blanked. With no time
                ' entered there is nothing to blank, so the prompt is skipped and OK is assumed.
                If visit_revno > 0 Then                         'if existing revision, disallow removing the med from the visit
                    If txt_AdminTime.Text.Trim.Length = 0 Then
                        result = MessageBoxResult.OK
                    Else
                        s = "That medication may not be removed from" & CRLF
                        s &= "the student's record in this manner." & CRLF & CRLF
                        s &= "To indicate that this med was not administered," & CRLF
                        s &= "the 'Time Given' input area will be blanked out." & CRLF & CRLF
                        s &= "To remove this med, press 'OK';" & CRLF
                        s &= "To cancel this operation, press 'Cancel'."
                        result = MessageBox.Show(s, "Verify Med is to be Removed", MessageBoxButton.OKCancel,
                                                    MessageBoxImage.Question, MessageBoxResult.Cancel)
                    End If
                    Try
                        progctrl = True
                        Item.IsChecked = True
                        If result = MessageBoxResult.OK Then            'hide the med administration time
                            Item.AdminTime = ""                         'blank something out to indicate something is different in the entry
                            New_Med.Med_Time = 0
                            txt_AdminTime.Text = ""
                            VstRecModified("Med") = True
                        End If

                    Catch ex As Exception
                        If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd(5): Error - " & ex.Message)
                    Finally
                        progctrl = False
                    End Try
                    ' This exit skips the sort and reselect at the end of the method, but the
                    ' Finally still resets the colour and the guard.
                    Exit Sub
                Else
                    ' On an unsaved revision the record itself is removed or emptied. The time and
                    ' notes boxes are locked until another med is checked.
                    Item.AdminTime = ""
                    VstRecModified("Med") = True
                    Set_Buttons()
                    txt_AdminTime.IsReadOnly = True                 'can't edit while no meds selected
                    txt_Med_Notes.IsReadOnly = True

                    dbgNote = 3
                    ' When this is the visit's only record it may also carry intervention or
                    ' special-code data entered for the visit. It is deleted outright only when it
                    ' holds nothing but the default intervention text. Otherwise its medication
                    ' fields are cleared and the rest is kept.
                    If Get_NumMedRecs() = 1 Then                                    'only one med record left
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Only one medication record")
                        dbgNote = 4
                        x = meds_lst.Get_Index(vstr_key, visit_key, visit_revno, Item.Med_Key, Item.Dose_No)
                        If x < 0 OrElse x >= meds_lst.Count Then
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Unchecked med can't be found?")
                            dbgNote = 5
                        Else
                            ' The bracketed intervention string is the default written when a med
                            ' is checked with no interventions entered. A record holding only that
                            ' text, with an empty Spec_Code, carries nothing the user typed. Under
                            ' Option Compare Text the match ignores case.
                            If meds_lst(x).Interventions.Length = 0 OrElse meds_lst(x).Interventions = "[Medication administration]" Then
                                If meds_lst(x).Spec_Code.Length = 0 Then
                                    meds_lst.RemoveAt(x)                            'a row with no data...remove it
                                    ' A fresh New_Med carrying only the removed med's student key,
                                    ' med key, dose number, strength and dosage is what
                                    ' Set_MedsAdmined receives after the jump to SkipDel.
                                    New_Med = New Visit_Med
                                    New_Med.Student_Key = Cur_Visit.Student_Key
                                    New_Med.Med_Key = Item.Med_Key
                                    New_Med.Med_No = Item.Dose_No
                                    New_Med.Strength = Item.Strength
                                    New_Med.Dosage = Item.Dosage
                                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-No interventions so last med record removed")
                                    dbgNote = 6
                                    GoTo SkipDel                                    'bypass the rest of the processing for this med
                                End If
                            End If

                            ' Only the medication fields are blanked here; interventions, special
                            ' code and the visit identity fields keep their values.
                            New_Med = meds_lst(x)       'copy med data into new_med so the originals can be re-populated below
                            With New_Med
                                .Dosage = ""            'clear the data elements for this med record
                                .Med_Key = 0
                                .Med_No = -1
                                .Med_Time = 0
                                .Strength = ""
                                .Notes = ""
                            End With
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Medication data removed; intervention data retained")
                            dbgNote = 7
                        End If
SkipDel:

                        dbgNote = 8
                    Else                                                            'lots of med recs; find & remove unchecked med
                                                                                    'remove an unchecked doctor-entered med from the display list
                        If MedItem_Pos > -1 AndAlso MedItem_Pos < Cur_Stud.Medz.Count Then
                            med_key = Cur_Stud.Medz(MedItem_Pos).Med_Key
                            If dose_pos > -1 Then
                                med_no = Cur_Stud.Medz(MedItem_Pos).Doses(dose_pos).Dose_No
                            Else
                                med_no = Cur_Stud.Medz(MedItem_Pos).Med_No
                            End If

                            dbgNote = 9
                            For x = meds_lst.Count - 1 To 0 Step -1                                  ' Find & remove protocol med from list
                                If meds_lst(x).Revision_No = visit_revno AndAlso med_key = meds_lst(x).Med_Key AndAlso
                                    med_no = meds_lst(x).Med_No Then
                                    meds_lst.RemoveAt(x)
                                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Medication removed at position " & x.ToString)
                                    Exit For
                                End If
                            Next
                            New_Med = New Visit_Med
                            dbgNote = 10
                        ElseIf isprotocol_med AndAlso MedItem_Pos > -1 AndAlso MedItem_Pos < MedsLst_All.Count Then
                            med_key = MedsLst_All(MedItem_Pos).Med_Key
                            med_no = 0
                            dbgNote = 9
                            For x = meds_lst.Count - 1 To 0 Step -1                                  ' Find & remove protocol med from list
                                If meds_lst(x).Revision_No = visit_revno AndAlso med_key = meds_lst(x).Med_Key AndAlso
                                    med_no = meds_lst(x).Med_No Then
                                    meds_lst.RemoveAt(x)
                                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Medication removed at position " & x.ToString)
                                End If
                            Next
                            New_Med = New Visit_Med
                            dbgNote = 10
                        End If
                    End If

                    VstRecModified("Med") = True
                    Set_Buttons()
                    ' Set_MedsAdmined is given the emptied or fresh record with False. That record
                    ' then becomes Cur_Med for the rest of the method.
                    Set_MedsAdmined(New_Med, False)
                    Cur_Med = New_Med                                           'copy these to the current values
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Deselected item handled; new med initialized")

                End If
                dbgNote = 11
            Else                                                        'item has been selected....collect data into the current med
                ' Check path. An expired med is unchecked again under progctrl, which makes the
                ' resulting change event exit at the top. The time and notes boxes are locked and
                ' the row is reselected before leaving.
                Item.AdminTime = ""
                If med_prev_expired Then                                'item has expired, don't allow processing
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Med has expired, don't allow processing")
                    Try
                        progctrl = True
                        Item.IsChecked = False
                    Catch ex As Exception
                        If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd(2): Error - " & ex.Message)
                    Finally
                        progctrl = False
                    End Try
                    dbgNote = 12
                    txt_AdminTime.IsReadOnly = True
                    txt_Med_Notes.IsReadOnly = True
                    SelectMed(Item)
                    dbgNote = 13
                    Exit Sub
                End If

                ' The time and notes boxes become editable only when the med code box is, so a
                ' read-only form keeps them read-only.
                txt_AdminTime.IsReadOnly = cbo_MedCode.IsReadOnly
                txt_Med_Notes.IsReadOnly = txt_AdminTime.IsReadOnly

                pos = Get_NumMedRecs()
                dbgNote = 14
                If isprotocol_med Then                        'protocol med needs to be processed differently
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Protocol med selected")
                    dbgNote = 15
                    med_no = dose_pos            'meaningless as dosages aren't pre-entered and text fields may have been edited; use current value

                    If MedItem_Pos > -1 AndAlso MedItem_Pos < MedsLst_All.Count Then med_key = MedsLst_All(MedItem_Pos).Med_Key Else med_key = 0
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Protocol med key = " & med_key.ToString)
                Else                                                        'regular med....determine the key values
                    If MedItem_Pos > -1 AndAlso MedItem_Pos < Cur_Stud.Medz.Count Then
                        dbgNote = 16

                        ' The time, PRN, once-only and day rules run only when the row maps to a
                        ' real dose. Without one, the base Med_No is used and none of these checks
                        ' apply.
                        If dose_pos > -1 AndAlso dose_pos < Cur_Stud.Medz(MedItem_Pos).Doses.Count Then                    'determine the dose
                            With Cur_Stud.Medz(MedItem_Pos).Doses(dose_pos)
                                med_no = .Dose_No
                                If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Dose found; dose_no = " & med_no.ToString)
                                Dim tim As Integer
                                ' With no time typed, the current time is used but pulled inside
                                ' the visit window. If it is earlier than Time_In it becomes
                                ' Add_Time(Time_In, 1); if it is later than Time_Out it becomes
                                ' Add_Time(Time_Out, -1). For example, Time_In 900 with a current
                                ' time of 845 gives Add_Time(900, 1). A bound of 0 or above 2400
                                ' is not applied.
                                If txt_AdminTime.Text.Trim.Length = 0 Then
                                    tim = FmtTime(Date.Now.ToString("HH:mm"))
                                    If Cur_Visit.Time_In > 0 AndAlso Cur_Visit.Time_In <= 2400 AndAlso tim < Cur_Visit.Time_In Then
                                        tim = Add_Time(Cur_Visit.Time_In, 1)
                                    End If
                                    If Cur_Visit.Time_Out > 0 AndAlso Cur_Visit.Time_Out <= 2400 AndAlso tim > Cur_Visit.Time_Out Then
                                        tim = Add_Time(Cur_Visit.Time_Out, -1)
                                    End If
                                Else
                                    tim = FmtTime(txt_AdminTime.Text)
                                End If
                                ' PRN_TimeFrame_OK receives the dose's frequency and its Med_No
                                ' times 10000, so 3 is passed as 30000. A False result unchecks
                                ' the row under progctrl, locks the inputs and stops.
                                If Not PRN_TimeFrame_OK(.Frequency, .Student_Key, Cur_Visit.Visit_Date, Cur_Visit.Visit_No, .Med_Key, .Med_No * 10000, tim,
                                                        Cur_Stud.FullName(True), True) Then

                                    Try
                                        progctrl = True
                                        Item.IsChecked = False
                                    Catch ex As Exception
                                        If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd(3): Error - " & ex.Message)
                                    Finally
                                        progctrl = False
                                    End Try

                                    dbgNote = 12
                                    txt_AdminTime.IsReadOnly = True
                                    txt_Med_Notes.IsReadOnly = True
                                    SelectMed(Item)
                                    dbgNote = 13
                                    Exit Sub
                                End If
                                ' If no record for this med exists yet in the revision, the time
                                ' stored on Cur_Med here carries into the new record. The
                                ' default-time step further down only fills a time that is still
                                ' 0.
                                txt_AdminTime.Text = FmtTime(tim)
                                Cur_Med.Med_Time = CShort(tim)
                                'now check to see if it's a 1X med that has already been administered
                                If (.Time_Of_Day > 0 AndAlso .Time_Of_Day < 2360 AndAlso Not .Frequency.ToUpper.Contains("PRN")) OrElse
                                   (.Frequency.ToUpper.Contains("PRN") AndAlso (.Frequency.ToUpper.Contains("1X") OrElse
                                                                                .Frequency.ToUpper.Contains("X1"))) Then
                                    ' A dose is once-only in two cases: a fixed time of day
                                    ' between 1 and 2359 on a non-PRN frequency, or a PRN
                                    ' frequency containing 1X or X1. Either kind is refused when
                                    ' hasBeenAdmined reports a dose on the visit date. For example
                                    ' "PRN X1" qualifies, while plain "PRN" does not.
                                    If .hasBeenAdmined(Cur_Visit.Visit_Date, Cur_Visit.Visit_No) Then
                                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Med has already been admined on " & Cur_Visit.Visit_Date.ToString("M/d/yy") & ", don't allow processing")
                                        s = "That medication has already been administered on " & Cur_Visit.Visit_Date.ToString("M/d/yy") & "."
                                        ShowMsg(s, "Previous Dose")
                                        Try
                                            progctrl = True
                                            Item.IsChecked = False
                                        Catch ex As Exception
                                            If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd(3): Error - " & ex.Message)
                                        Finally
                                            progctrl = False
                                        End Try
                                        dbgNote = 12
                                        txt_AdminTime.IsReadOnly = True
                                        txt_Med_Notes.IsReadOnly = True
                                        SelectMed(Item)
                                        dbgNote = 13
                                        Exit Sub
                                    End If
                                End If

                                'now check to see if it's an valid day for the med - if it has an odd or even days specified
                                If .Frequency.ToUpper.Contains("ODD DAYS") Then
                                    ' Odd and even day frequencies test the visit date's day of
                                    ' the month. The 14th fails ODD DAYS and the 15th fails EVEN
                                    ' DAYS; both cases jump into the Bad_Day block.
                                    If Cur_Visit.Visit_Date.Day Mod 2 = 0 Then GoTo Bad_Day
                                End If
                                If .Frequency.ToUpper.Contains("EVEN DAYS") Then
                                    If Cur_Visit.Visit_Date.Day Mod 2 = 1 Then GoTo Bad_Day
                                End If
                                'if it's not odd or even days, see if it is for this particular day of the week
                                If MedDays(.Frequency).Contains(Cur_Visit.Visit_Date.DayOfWeek) Then
                                    ' A weekday listed by MedDays for this frequency jumps over
                                    ' the Bad_Day block to Good_Day. Bad_Day itself is entered
                                    ' only through the GoTo statements above.
                                    GoTo Good_Day

Bad_Day:
                                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Med is not valid on this day of week, don't allow processing")
                                    s = "That medication may not be administered on this day of the week." & CRLF
                                    s &= "It is set up as: " & .Frequency
                                    ShowMsg(s, "Invalid Day of Week")
                                    Try
                                        progctrl = True
                                        Item.IsChecked = False
                                    Catch ex As Exception
                                        If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd(4): Error - " & ex.Message)
                                    Finally
                                        progctrl = False
                                    End Try
                                    dbgNote = 12
                                    txt_AdminTime.IsReadOnly = True
                                    txt_Med_Notes.IsReadOnly = True
                                    SelectMed(Item)
                                    dbgNote = 13
                                    Exit Sub
Good_Day:
                                End If
                            End With

                        Else                                           'dose pointer is a dummy (should not happen)
                            ' The base Med_No stands in for the dose number, and dose_pos is
                            ' forced to -1. Later updates therefore write to the first dose
                            ' instead of an indexed one.
                            med_no = Cur_Stud.Medz(MedItem_Pos).Med_No
                            dose_pos = -1
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Dose not found; med_no = " & med_no.ToString)
                        End If

                        med_key = Cur_Stud.Medz(MedItem_Pos).Med_Key
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Regular med; med_key = " & med_key.ToString)
                    End If
                End If

                dbgNote = 17

                'find index into meds_lst for the selected record and load the New_Med structure with that information
                'if no match found, then initialize
                pos = -1
                ' The record search matches on revision, key and number, and the first match wins,
                ' so a record from another revision of the same visit is never reused.
                For x = 0 To meds_lst.Count - 1
                    If meds_lst(x).Revision_No = visit_revno AndAlso meds_lst(x).Med_Key = med_key AndAlso meds_lst(x).Med_No = med_no Then
                        pos = x : Exit For
                    End If
                Next

                dbgNote = 18

                ' A record already in meds_lst is reused as it is. The dosage, already-given,
                ' sliding-scale and default-time steps below run only for a med first added in
                ' this revision.
                If pos > -1 Then        'already in list; get it & continue processing
                    New_Med = meds_lst(pos)
                    Cur_Med = New_Med
                    the_dosage = Cur_Med.Dosage
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Item found in medslist at position " & pos.ToString)
                    dbgNote = 19
                Else                    'not in list; add it
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-No matching record found in medslist")
                    Cur_Med.Med_Key = med_key

                    pos = -1
                    ' For a protocol med, pos is an index into MedsLst_All, not Cur_Stud.Medz;
                    ' before it is used on the student list it is searched again. For a student
                    ' med the first row is taken whose key matches and whose dose at dose_pos has
                    ' the wanted number, failing that one whose base Med_No matches.
                    If isprotocol_med Then
                        pos = MedItem_Pos                                       'already know where the med data is
                    Else                                                        'look for the regular med
                        For x = 0 To Cur_Stud.Medz.Count - 1
                            If Cur_Stud.Medz(x).Med_Key = med_key AndAlso dose_pos > -1 AndAlso
                                   dose_pos < Cur_Stud.Medz(x).Doses.Count AndAlso
                                   Cur_Stud.Medz(x).Doses(dose_pos).Dose_No = med_no Then
                                pos = x : Exit For          'med_no matches current dose
                            ElseIf Cur_Stud.Medz(x).Med_Key = med_key AndAlso
                                   Cur_Stud.Medz(x).Med_No = med_no Then
                                pos = x : Exit For          'med_no matches base level med
                            End If
                        Next
                    End If
                    dbgNote = 20

                    med_prev_expired = False                'set these defaults before processing
                    isPRN_med = False
                    If pos > -1 Then
                        If isprotocol_med Then
                            ' Protocol meds get a blank strength and the dosage "Sliding". That
                            ' value sends them to the sliding-scale prompt below.
                            Cur_Med.Strength = ""           'use things that won't display, just for place-holding purposes
                            Item.Strength = ""
                            Cur_Med.Dosage = "Sliding"
                            Item.Dosage = "Sliding"
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Protocol med found at postion " & pos.ToString)
                            dbgNote = 21
                        Else
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Regular med found at position " & pos.ToString)
                            With Cur_Stud.Medz(pos)                                                     'use base med info
                                Cur_Med.Strength = .Strength
                                Item.Strength = .Strength
                                If .Doses.Count > 0 Then                                                'use base dosage info
                                    dbgNote = 22
                                    ' When dose_pos is out of range, the first dose supplies the
                                    ' dosage, dose number and PRN flag.
                                    If dose_pos > -1 AndAlso dose_pos < .Doses.Count Then
                                        Cur_Med.Dosage = .Doses(dose_pos).Dosage
                                        Cur_Med.Med_No = .Doses(dose_pos).Dose_No
                                        isPRN_med = .Doses(dose_pos).Frequency.ToUpper.Contains("PRN")
                                    ElseIf .Doses.Count > 0 Then
                                        Cur_Med.Dosage = .Doses(0).Dosage
                                        Cur_Med.Med_No = .Doses(0).Dose_No
                                        isPRN_med = .Doses(0).Frequency.ToUpper.Contains("PRN")
                                    Else
                                        Cur_Med.Dosage = ""
                                        Cur_Med.Med_No = med_no
                                    End If
                                Else
                                    Cur_Med.Dosage = ""
                                    Cur_Med.Med_No = med_no
                                End If
                                Item.Dosage = Cur_Med.Dosage
                                Item.Dose_No = Cur_Med.Med_No

                                dbgNote = 23
                                ' The expiry flag is recomputed from the matched student row. When
                                ' it is True, both the sliding-scale prompt and the default time
                                ' below are skipped.
                                med_prev_expired = Not (.hasExpired = 2)
                                If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Has regular med expired? " & med_prev_expired.ToString)
                            End With
                        End If
                    Else                    'not found
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Med not found")
                        dbgNote = 24
                        Cur_Med.Strength = ""
                        Cur_Med.Dosage = ""
                        Item.Dosage = ""
                        Item.Dosage = ""
                    End If
                    dbgNote = 25

                    ' Two spaces are appended so Substring(0, 2) cannot fail on a one-character
                    ' dosage. "0 tabs" and "0" become "0 " and are refused; "5" gives "5 " and
                    ' "0.5 mg" gives "0." and both pass.
                    If Cur_Med.Dosage.Length = 0 OrElse (Cur_Med.Dosage & "  ").Substring(0, 2) = "0 " Then       'dosage cannot be null
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Insufficient dosage information")
                        s = "That medication may not be selected since there is no dosage amount specified."
                        ShowMsg(s, "Insufficient Dosage Information")
                        dbgNote = 26
                        Try
                            progctrl = True
                            Item.IsChecked = False
                            SafeNativeMethods.Do_Events()
                            txt_AdminTime.IsReadOnly = True
                            txt_Med_Notes.IsReadOnly = True
                        Catch ex As Exception
                            If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd: Error - " & ex.Message)
                        Finally
                            progctrl = False
                        End Try
                        dbgNote = 27
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Item deselected; exiting(1)")
                        Exit Sub
                    End If
                    dbgNote = 28

                    ' Protocol and PRN meds may be given more than once a day. Only scheduled
                    ' student meds are checked with Chk_Admined against the visit date, and a hit
                    ' unchecks the row and stops.
                    If Not isprotocol_med AndAlso Not isPRN_med Then
                        If Chk_Admined(Cur_Med.Student_Key, Cur_Med.Visit_No, Cur_Visit.Visit_Date, Cur_Med.Med_Key, Cur_Med.Med_No) Then 'already given today; do not give it again
                            s = "That medication may not be selected since" & CRLF
                            s &= "it has already been administered on this day." & CRLF & CRLF
                            s &= "You may add another med for this student" & CRLF
                            s &= "in Student Info > Medications."
                            ShowMsg(s, "Med may not be Administered Twice")
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Med already administered today.")
                            Try
                                progctrl = True
                                Item.IsChecked = False
                                SafeNativeMethods.Do_Events()
                                txt_AdminTime.IsReadOnly = True
                                txt_Med_Notes.IsReadOnly = True
                            Catch ex As Exception
                                If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd: Error - " & ex.Message)
                            Finally
                                progctrl = False
                            End Try
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Item deselected; exiting(2)")
                            Exit Sub
                        End If
                    End If

                    ' the_dosage is the value written back onto the row if the stock check near
                    ' the end rejects this administration.
                    the_dosage = Cur_Med.Dosage.Trim                                'save it in case it gets clobbered below
                    ' String.Compare with True ignores case, so "sliding" or "SLIDING" also takes
                    ' this path.
                    If String.Compare(the_dosage, "Sliding", True) = 0 AndAlso Not med_prev_expired Then 'sliding scale med; get dosage info
                        Dim tim As Integer = Cur_Med.Med_Time
                        Dim bgReading As Integer = 0
                        Dim diff As Integer = 0
                        ' With no time set yet, the scale lookup uses Add_Time(Time_In, 2).
                        If tim < 1 Then tim = Add_Time(Cur_Visit.Time_In, 2)     'default something good

                        ' The first DIABETES special entry with a positive Measure_1 supplies the
                        ' reading. Its MoreData is parsed as a limit, giving 0 when it is not a
                        ' number.
                        For x = 0 To spcls_lst.Count - 1
                            If spcls_lst(x).Visit_Type.ToUpper = "DIABETES" AndAlso spcls_lst(x).Measure_1 > 0 Then
                                bgReading = spcls_lst(x).Measure_1            'grab first ta value
                                diff = ParseInt(spcls_lst(x).MoreData, 0)     'and insulin limit, if any (optional)
                                Exit For
                            End If
                        Next

                        ' The number is split as Med_No \ 10000 and Med_No Mod 10000, so 30002
                        ' passes 3 and 2. A result of -3 abandons the check. Other negatives
                        ' become 0, and a positive result pre-fills the dialog, for example as "4
                        ' Units".
                        Dim dur As Decimal = CalcSlidingScale(Cur_Med.Student_Key, Cur_Med.Med_Key, Cur_Med.Med_No \ 10000,
                                                              Cur_Med.Med_No Mod 10000, tim, bgReading, diff)
                        If dur = -3 Then                    'process adjustments underway; DC this process
                            Try
                                progctrl = True
                                Item.IsChecked = False
                                ' Setting ItemsSource to Nothing and back makes the list rebuild
                                ' from disp_MedDoses, so the row's unchecked state is shown.
                                lv_Medication.ItemsSource = Nothing
                                lv_Medication.ItemsSource = disp_MedDoses
                                SafeNativeMethods.Do_Events()
                            Catch ex As Exception
                                If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd: Error - " & ex.Message)
                            Finally
                                progctrl = False
                            End Try
                            dbgNote = 35
                            txt_Str_Dos.Text = ""
                            txt_AdminTime.IsReadOnly = True
                            txt_Med_Notes.IsReadOnly = True
                            Exit Sub
                        End If
                        If dur < 0 Then dur = 0             'default does not specify what 0 units of an IV is

                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Sliding scale med: ask for dosage")
                        dbgNote = 29
                        ' Pass_Data is cleared before the modal MedEntry dialog opens. If it is
                        ' still empty after ShowDialog returns, the entry is treated as cancelled.
                        Pass_Data = ""
                        Dim newBox As New MedEntry
                        newBox.Medication = Item.Text
                        newBox.Strength = Cur_Med.Strength
                        If dur > 0 Then
                            newBox.Dosage = dur.ToString & " Units"
                        Else
                            newBox.Dosage = "Sliding"
                        End If
                        ' Notes come from the txt_MedNotes box for a listed student med, otherwise
                        ' from the record itself.
                        If MedItem_Pos > -1 AndAlso Not isprotocol_med Then     'use original text if not a protocol med
                            s = txt_MedNotes.Text
                        Else
                            s = Cur_Med.Notes
                        End If
                        newBox.Notes = s
                        ' MedType is 2 for a protocol med and 0 for a regular one. The
                        ' parent-signature flag is copied from the student's entry for the
                        ' protocol med, looked up with number 0, if such an entry exists.
                        If isprotocol_med Then                      'check parent sig requirement
                            dbgNote = 30
                            newBox.MedType = 2
                            x = Cur_Stud.Medz.Get_Index(Cur_Med.Med_Key, 0)
                            If x > -1 Then newBox.ParentSig = Cur_Stud.Medz(x).Parent_Sig
                        Else
                            dbgNote = 31
                            newBox.MedType = 0
                            newBox.ParentSig = False
                        End If
                        dbgNote = 32
                        newBox.Stud_Med_Keys = Cur_Med.Student_Key.ToString & "." & Cur_Med.Med_Key.ToString
                        newBox.ShowDialog()

                        dbgNote = 33
                        If Pass_Data.Length = 0 Then
                            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-No Sliding scale dosage entered; exiting")
                            dbgNote = 34
                            Try
                                progctrl = True
                                Item.IsChecked = False
                                lv_Medication.ItemsSource = Nothing
                                lv_Medication.ItemsSource = disp_MedDoses
                                SafeNativeMethods.Do_Events()
                            Catch ex As Exception
                                If uiTrace Then Logit.LogMulti("VisitDtl.lv_Medication_CheckChgd: Error - " & ex.Message)
                            Finally
                                progctrl = False
                            End Try
                            dbgNote = 35
                            txt_Str_Dos.Text = ""
                            txt_AdminTime.IsReadOnly = True
                            txt_Med_Notes.IsReadOnly = True
                            Exit Sub
                        End If

                        dbgNote = 36
                        ' Pass_Data is expected as strength~dosage~number. The part after the last
                        ' tilde is dropped, and the rest is split at the first tilde. For example
                        ' "10 mg~4 Units~3" gives strength "10 mg", dosage "4 Units" and the box
                        ' text "10 mg - 4 Units".
                        x = Pass_Data.LastIndexOf("~"c)        'strip off med_no
                        If x > -1 Then Pass_Data = Pass_Data.Substring(0, x)
                        x = Pass_Data.IndexOf("~"c)
                        If x < 0 Then x = 0
                        Cur_Med.Strength = Pass_Data.Substring(0, x).Trim
                        Cur_Med.Dosage = Pass_Data.Substring(x + 1).Trim 'skip over "~"
                        Item.Dosage = Cur_Med.Dosage
                        Item.Strength = Cur_Med.Strength
                        txt_Str_Dos.Text = Pass_Data.Replace("~", " - ")
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Strength & dosage data put on form")

                        dbgNote = 37
                        Pass_Data = ""

                        'may have added a protocol med
                        If isprotocol_med Then                                  'a protocol med; add it to the meds list
                            ' A protocol med given for the first time is added to the student's
                            ' list as a base med with Med_No 0 and one new PRN dose. Later lookups
                            ' by Get_Index(key, 0), such as the parent-signature check, then find
                            ' it.
                            dbgNote = 38
                            x = Cur_Stud.Medz.Get_Index(Cur_Med.Med_Key, 0)     'see if already in list
                            If x = -1 Then
                                If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Protocol med being added to meds list")
                                Dim newBase As New MedGeneral
                                dbgNote = 39
                                newBase.Student_Key = Cur_Med.Student_Key
                                newBase.Med_Key = Cur_Med.Med_Key
                                newBase.Med_No = 0                      'protocol meds have no med_no
                                newBase.Strength = Cur_Med.Strength
                                newBase.Doses = New MedDoses
                                With newBase
                                    .Doses.Add(New MedDose)
                                    With .Doses(0)
                                        .Dosage = Cur_Med.Dosage
                                        .IsNew = True
                                        .Med_No = 0
                                        .Frequency = "PRN"
                                        .Time_Of_Day = 0
                                    End With
                                End With
                                Cur_Stud.Medz.Add(newBase)
                                dbgNote = 40
                            End If
                        End If
                        dbgNote = 41
                        ' pos is still -1 here when no row was found earlier. For a protocol med
                        ' the student row is found again by key and strength, since pos pointed
                        ' into MedsLst_All; Option Compare Text makes the strength match ignore
                        ' case.
                        If pos > -1 Then
                            dbgNote = 42
                            If isprotocol_med Then
                                dbgNote = 43
                                pos = -1
                                For x = 0 To Cur_Stud.Medz.Count - 1
                                    With Cur_Stud.Medz(x)
                                        If Cur_Med.Med_Key = .Med_Key AndAlso Cur_Med.Strength = .Strength Then
                                            pos = x : Exit For
                                        End If
                                    End With
                                Next
                                dbgNote = 44
                                If pos = -1 Then
                                    dbgNote = 45
                                Else
                                    dbgNote = 46
                                    With Cur_Stud.Medz(pos)
                                        .Strength = Cur_Med.Strength
                                        If .Doses.Count > 0 Then
                                            If dose_pos > -1 Then
                                                .Doses(dose_pos).Dosage = Cur_Med.Dosage
                                            Else
                                                .Doses(0).Dosage = Cur_Med.Dosage
                                            End If
                                        End If
                                    End With
                                End If
                                dbgNote = 47
                            Else                'update the medz list with the strength and dosage
                                dbgNote = 48
                                With Cur_Stud.Medz(pos)
                                    .Strength = Cur_Med.Strength
                                    If .Doses.Count > 0 Then
                                        If dose_pos > -1 Then
                                            .Doses(dose_pos).Dosage = Cur_Med.Dosage
                                        Else
                                            .Doses(0).Dosage = Cur_Med.Dosage
                                        End If
                                    End If
                                End With
                            End If
                        End If

                    End If

                    dbgNote = 49
                    ' A record with no interventions gets the default text. The one-record uncheck
                    ' path treats that text as an empty record.
                    If Cur_Med.Interventions.Trim.Length = 0 Then Cur_Med.Interventions = "[Medication administration]"

                    'see if a med time needs to be defaulted
                    If Not med_prev_expired AndAlso Cur_Med.Med_Time = 0 AndAlso Cur_Visit.Time_In > 0 Then
                        If Cur_Visit.Time_Out > Cur_Visit.Time_In Then
                            Cur_Med.Med_Time = Add_Time(Cur_Visit.Time_In, 1)
                        Else
                            Cur_Med.Med_Time = Cur_Visit.Time_In
                        End If
                    End If

                    ' The new record goes to the front of meds_lst. New_Med is then taken back
                    ' from index 0, so the updates below work from the collection's entry.
                    If meds_lst.Count = 0 Then
                        meds_lst.Add(Cur_Med)               'add new med record to this visit's meds list
                    Else
                        meds_lst.Insert(0, Cur_Med)
                    End If
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Med added to internal list")

                    dbgNote = 50

                    New_Med = Nothing                   'get it from the collection
                    New_Med = meds_lst(0)
                    VstRecModified("Med") = True
                    Set_Buttons()

                End If
                dbgNote = 53
                ' Both a reused and a newly added record get the resolved key here. Protocol meds
                ' are forced to number 0 to match the base entry added for them.
                New_Med.Med_Key = med_key
                If isprotocol_med Then New_Med.Med_No = 0      'protocol meds have no med_no
                'find med in the base meds record and load the strength & dosage (may need to update)
                dbgNote = 54
                ' Numbers above 9999 hold the base number in the part above 10000, so 30002 is
                ' looked up as 3. Smaller numbers are used as they are.
                If New_Med.Med_No > 9999 Then
                    pos = Cur_Stud.Medz.Get_Index(New_Med.Med_Key, New_Med.Med_No \ 10000)
                Else
                    pos = Cur_Stud.Medz.Get_Index(New_Med.Med_Key, New_Med.Med_No)
                End If
                If pos > -1 Then
                    If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Medication item updated with strength & dosage")
                    dbgNote = 55
                    With Cur_Stud.Medz(pos)
                        ' Strength and dosage are written back to the student's row so the list
                        ' reflects what was entered, including a dosage chosen in the
                        ' sliding-scale dialog.
                        .Strength = Cur_Med.Strength                'looks overkill but strength can change by changing dose amt
                        If .Doses.Count > 0 Then
                            dbgNote = 56
                            If dose_pos > -1 AndAlso dose_pos < .Doses.Count Then
                                .Doses(dose_pos).Dosage = Cur_Med.Dosage
                            ElseIf .Doses.Count > 0 Then
                                .Doses(0).Dosage = Cur_Med.Dosage
                            End If
                        End If

                        'make sure there's enough med to administer it
                        If Not isprotocol_med Then
                            ' The Decimal that MedCount_Get returns for the dosage text is
                            ' compared with the amount left, .MedCount. An amount left of 0 or
                            ' less skips the test. For example, a dosage worth 2 with 1 left is
                            ' refused.
                            Dim amtAdm As Decimal = MedCount_Get(Cur_Med.Dosage)
                            Dim amtAvail As Decimal = .MedCount
                            If amtAvail > 0 AndAlso amtAdm > amtAvail Then
                                s = "The amount to be administered (" & FmtNumber(amtAdm, True) & ") is greater than the amount left (" &
                                    FmtNumber(amtAvail, True) & ")." & CRLF
                                s &= "This Medication administration will not be allowed."
                                ShowMsg(s, "Insufficient Meds Left")
                                ' The guard is cleared and the item unchecked so that the
                                ' recursive call runs the uncheck branch and removes the record
                                ' that was just added. On a saved revision that branch keeps the
                                ' record, so it is removed here instead. The dosage is restored to
                                ' the value saved before the sliding-scale prompt.
                                If visit_revno > 0 Then
                                    ' Only the first matching record from the end of the list, for
                                    ' this revision, key and number, is removed.
                                    For x = meds_lst.Count - 1 To 0 Step -1
                                        If meds_lst(x).Revision_No = visit_revno AndAlso meds_lst(x).Med_Key = med_key AndAlso meds_lst(x).Med_No = med_no Then
                                            meds_lst.RemoveAt(x) : Exit For
                                        End If
                                    Next
                                    Try
                                        progctrl = True
                                        Item.IsChecked = False
                                    Finally
                                        progctrl = False
                                    End Try
                                    Item.Dosage = the_dosage
                                    Exit Sub
                                End If
                                ' The nested call's Finally clears the guard and restores the
                                ' colour, and this call's Finally does the same again when control
                                ' returns here.
                                proc_med_check_chg = False
                                Item.IsChecked = False
                                Item.Dosage = the_dosage
                                lv_Medication_CheckChgd(Item)
                                Exit Sub
                            End If
                        End If
                    End With
                End If
                dbgNote = 57
            End If
            dbgNote = 58
            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Perform tidy-up work")

            ' Every path that reaches here ends the same way. Checked rows are sorted to the top,
            ' Get_NumMedRecs is called with its result unused, and the row is reselected.
            lv_Sort(lv_Medication, "Put_Checks2Top")
            dbgNote = 59
            Get_NumMedRecs()
            dbgNote = 60
            SelectMed(Item)
            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Done processing")
            dbgNote = 61
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("VisitDtl:lv_Medication_CheckChgd-Error thrown: " & ex.Message)
            ' The error is logged with the dbgNote location. HandleError's return value decides
            ' whether the exception is rethrown to the caller.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log, 235388, "Error selecting medication (locn = " & dbgNote.ToString & ").", ex,
                            "No remedy is available.", "VisitDtl:lv_Medication_CheckChgd")
            If rethrow Then Throw
        Finally                             'reset values if needed and exit gracefully
            ' This runs after every exit from the Try, including each early Exit Sub and the
            ' return from the recursive call.
            Item.DoseTextColor = save_clr
            proc_med_check_chg = False
        End Try
    End Sub


#End Region


End Class
