' Validates and saves the height and weight typed into three pairs of boxes on the student window,
' one pair each for height/weight, acanthosis and blood-pressure screenings, and then copies the
' new pair to the student's related screenings. One focus-loss handler finds the box's index and
' checks that the selected screening's type matches that pair. It then range-checks both boxes,
' stops early when nothing changed, normalizes the number, writes it to the current screening and
' pushes it to the other screenings found for that date. The _changing_data flag stops the handler
' from running again while it is changing values or showing a prompt. Option Compare Text makes
' every = and <> on strings here case-insensitive; StartsWith and IndexOf are not affected.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports RenneFen.FldValidation
Imports NAV4_DBAcc.Screening_Specialties
Imports NAV4_DBAcc.Screening_Types
Imports NAV4_DBAcc.SharedFns
Imports RenneFen.ProjStuf
Imports DorvaLor.Share_Rpts

Partial Public Class StudentInfo
   Inherits Window


   ''' <summary>
   ''' Set only inside the Try of the focus handler and cleared in its Finally. While it is True,
   ''' any nested focus-loss event returns at once, so writing text back, moving focus or showing
   ''' the height prompt can't start a second save.
   ''' </summary>
   Private _changing_data As Boolean
   Private _busy_flag As Boolean


   '====================================
   Private Sub txt_HtWt_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
   Handles txt_HtWt_0.PreviewLostKeyboardFocus, txt_HtWt_1.PreviewLostKeyboardFocus _
         , txt_HtWt_10.PreviewLostKeyboardFocus, txt_HtWt_11.PreviewLostKeyboardFocus _
         , txt_HtWt_20.PreviewLostKeyboardFocus, txt_HtWt_21.PreviewLostKeyboardFocus

      Dim extinfo As String = "", pt1 As String = ""
      Dim pt2 As String = "", prefix As String = "", msg As String = ""
      Dim xi As Integer, xj As Integer


      If _changing_data Then Return
      If StartUp_Shutdown Then Return
      Dim HtIn As Double
      Dim ht As TextBox = Nothing
      ' ht is expected to come back as the box itself, and -1 means the sender is not one of the
      ' six boxes. Index ranges pick the group: 0–9 height/weight, 10–19 acanthosis, 20 and up
      ' blood pressure. Within a group, 0 or 1 as the last digit picks height or weight.
      Dim indx As Integer = ResolveControlIndex(sender, ht)
      If indx = -1 Then Return

      If prog_ctrl Then Return
      If Not StudentSelected() Then Return
      If ht.IsReadOnly Then Return

      Try
         _changing_data = True

         Dim scrn As Screening = Get_CurrentScreening()

         ' A box whose group doesn't match the selected screening's type is ignored, so only the
         ' panel for that type can save.
         If indx < 10 Then
            If scrn.Screening_Type.ToUpper <> "HT/WT" Then Return
         ElseIf indx < 20 Then
            If scrn.Screening_Type.ToUpper <> "ACANTHOSIS" Then Return
         Else
            If scrn.Screening_Type.ToUpper <> "BLOOD PRESS" Then Return
         End If

         If indx < 10 Then
            ' Both boxes of the pair are checked, whichever one lost focus: height must lie in 20
            ' to 96 and weight in 10 to 750. A failing box is cleared, and e.Handled = True
            ' cancels the WPF focus change, so focus stays where it was.
            If Not Chk_Real_Range(txt_HtWt_0, 20, 96, True) Then
               txt_HtWt_0.Text = ""
               e.Handled = True
               Return
            ElseIf Not Chk_Real_Range(txt_HtWt_1, 10, 750, True) Then
               txt_HtWt_1.Text = ""
               e.Handled = True
               Return
            End If

            pt1 = BTZ(txt_HtWt_0.Text.Trim)
            pt2 = BTZ(txt_HtWt_1.Text.Trim)
            ' Nothing is saved when the stored value and both boxes are empty, or when the stored
            ' value already equals the new "height:weight" text, such as "60:120".
            If scrn.Screening_Value.Trim.Length = 0 AndAlso pt1.Length = 0 AndAlso pt2.Length = 0 Then Return
            If scrn.Screening_Value = pt1 & ":" & pt2 Then Return
            prefix = ""

         ElseIf indx < 20 Then
            If Not Chk_Real_Range(txt_HtWt_10, 20, 96, True) Then
               txt_HtWt_10.Text = ""
               e.Handled = True
               Return
            ElseIf Not Chk_Real_Range(txt_HtWt_11, 10, 750, True) Then
               txt_HtWt_11.Text = ""
               e.Handled = True
               Return
            End If

            pt1 = BTZ(txt_HtWt_10.Text.Trim)
            pt2 = BTZ(txt_HtWt_11.Text.Trim)

            ' ExtraInfo is "prefix|height:weight". For example, "abc|60:120" gives prefix = "abc" and
            ' extinfo = "60:120". With no "|", the whole text is treated as the prefix.
            extinfo = scrn.ExtraInfo.Trim
            xi = extinfo.IndexOf("|"c)
            If xi = -1 Then
               prefix = extinfo
               extinfo = ""
            Else
               prefix = extinfo.Substring(0, xi)
               extinfo = (extinfo & " ").Substring(xi + 1).Trim
            End If
            ' An empty pair becomes ":" so that it matches two blank boxes, because pt1 & ":" &
            ' pt2 is then ":". For example, ExtraInfo "abc" gives prefix "abc", and nothing is
            ' saved while both boxes are blank.
            If extinfo = "" Then extinfo = ":"
            If extinfo = pt1 & ":" & pt2 Then Return
         Else
            If Not Chk_Real_Range(txt_HtWt_20, 20, 96, True) Then
               txt_HtWt_20.Text = ""
               e.Handled = True
               Return
            ElseIf Not Chk_Real_Range(txt_HtWt_21, 10, 750, True) Then
               txt_HtWt_21.Text = ""
               e.Handled = True
               Return
            End If

            pt1 = BTZ(txt_HtWt_20.Text.Trim)
            pt2 = BTZ(txt_HtWt_21.Text.Trim)

            ' Same prefix|height:weight split as for acanthosis, but ExtraInfo is not trimmed
            ' first, so any leading spaces stay in the prefix.
            extinfo = scrn.ExtraInfo
            xi = extinfo.IndexOf("|"c)
            If xi = -1 Then
               prefix = extinfo
               extinfo = ""
            Else
               prefix = extinfo.Substring(0, xi)
               extinfo = (extinfo & " ").Substring(xi + 1).Trim
            End If
            If extinfo = "" Then extinfo = ":"
            If extinfo = pt1 & ":" & pt2 Then Return
         End If

         ' Only the box that lost focus is normalized: indices 0, 10 and 20 are height boxes, the
         ' rest are weight boxes.
         Select Case indx
            Case 0, 10, 20
               HtIn = ParseDbl(pt1)

               'temporary rounding
               HtIn = RoundNum(HtIn, 0.005)
               ' pt1 now holds the rounded height text, and that text is stored below instead of
               ' what was typed.
               pt1 = HtIn.ToString

               ' now let user know when a previous screening exists that has a larger 
               ' height than what has been entered
               If HtIn <> 0 Then
                  ' Walks the Ht/Wt screenings dated before this one and reads each one's height
                  ' as the text before ':'. The first earlier height larger than the new one
                  ' raises a Yes/No prompt with No as the default. For example, an earlier
                  ' "62:130" with a new height of 60 prompts. Yes stops the scan and goes on to
                  ' save, so later entries are not checked. No returns focus to the height box,
                  ' cancels the focus change and returns without saving. A new height of 0 skips
                  ' the check.
                  For xi = 0 To cur_stud.Screenz.Count - 1
                     Dim prev_scrn As Screening = cur_stud.Screenz(xi)
                     If String.Compare(prev_scrn.Screening_Type, "Ht/Wt", True) = 0 Then
                        If prev_scrn.Screening_Date < scrn.Screening_Date Then
                           msg = prev_scrn.Screening_Value.Trim
                           xj = msg.IndexOf(":"c)
                           If xj > -1 Then msg = msg.Substring(0, xj)
                           Dim prev_ht As Double = ParseDbl(msg)

                           If HtIn < prev_ht Then
                              SoundBeep()
                              msg = "Are you sure that the height of " & HtIn.ToString & " inches is correct?" & CRLF
                              msg &= "A previous screening recorded a height of " & prev_ht.ToString & " inches." & CRLF & CRLF
                              msg &= "If this is correct, press 'Yes'." & CRLF
                              msg &= "If it is not correct, press 'No'."
                              If MessageBoxResult.No <> MessageBox.Show(msg,
                                "Verify height entry", MessageBoxButton.YesNo, MessageBoxImage.Question,
                                MessageBoxResult.No) Then
                                 Exit For
                              Else
                                 ht.Focus()
                                 e.Handled = True
                                 Return
                              End If
                           End If
                        End If
                     End If
                  Next xi
               End If

            Case Else
               ' Weight box: pt2 becomes the parsed number's text, while pt1 keeps the height
               ' box's text as it was read.
               HtIn = ParseDbl(pt2)
               pt2 = HtIn.ToString
         End Select

         ' Shows the normalized number in the box for indx; _changing_data stops this text change
         ' from re-entering the handler.
         GetControl(Me.txt_HtWt_0, indx).Text = HtIn.ToString

         ' From here extinfo holds the new "height:weight" pair, e.g. "60:120", and this text is
         ' copied to every related screening below.
         extinfo = pt1.Trim & ":" & pt2.Trim
         If indx < 10 Then
            ' The Ht/Wt screening keeps the pair in Screening_Value. It gets the measure "Ht:Wt"
            ' unless the measure already starts with that; StartsWith is case-sensitive, unlike =
            ' here.
            If scrn.Screening_Value = extinfo Then Return
            scrn.Screening_Value = extinfo
            If scrn.Screening_Measure.StartsWith("Ht:Wt") Then
            Else
               scrn.Screening_Measure = "Ht:Wt"
            End If
            Update_HtWt(ParseDbl(pt1), ParseDbl(pt2), scrn.Screening_Date)
            Update_ScreeningHistoryGrid()
         Else
            ' Acanthosis and blood-pressure screenings keep the pair after the prefix in
            ' ExtraInfo, e.g. "abc|60:120". An empty prefix still gives "|60:120".
            prefix = prefix & "|" & extinfo
            If scrn.ExtraInfo = prefix Then Return
            scrn.ExtraInfo = prefix

            If indx < 20 Then
               ' An acanthosis measure starting with Visual or Prior is kept; any other measure
               ' becomes Visual.
               If scrn.Screening_Measure.StartsWith("Visual") OrElse
                  scrn.Screening_Measure.StartsWith("Prior") Then
               Else
                  scrn.Screening_Measure = "Visual"
               End If

               Update_HtWt_Acanth(ParseDbl(pt1), ParseDbl(pt2), scrn.Screening_Date)
            Else

               If scrn.Screening_Measure.StartsWith("Manual") Then
               Else
                  scrn.Screening_Measure = "Manual"
               End If

               Update_HtWt_BP(ParseDbl(pt1), ParseDbl(pt2), scrn.Screening_Date)
               ' When Update_BP_Stats returns more than 1, the screening is marked Fail and not
               ' completed, and the matching check boxes are set to agree. A lower return leaves
               ' Result and Completed as they were, so this code never clears a Fail.
               If 1 < Update_BP_Stats(scrn, True) Then
                  If scrn.Result <> "Fail" Then
                     scrn.Result = "Fail"
                     chk_ScrnRes_Fail.IsChecked = True
                  End If
                  If scrn.Completed Then
                     scrn.Completed = False
                     chk_Disposition_0.IsChecked = False
                  End If
               End If

               Update_ScreeningHistoryGrid()
            End If
         End If

         ' Reached only when a stored value changed, since every unchanged case returned earlier.
         ' The screening is added if it is new, and the window's "Screenz" entry is set.
         Add_Scrn_If_New()
         Me("Screenz") = True
         If indx < 10 Then
            ' After a height/weight edit, the pair goes into the ExtraInfo of the acanthosis
            ' screening that GetClosestScreening picks for this date, keeping that screening's
            ' text before '|'. A result of -1 means there is none and nothing is copied.
            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Acanthosis")
            If xi > -1 Then
               Dim scrnx As Screening = cur_stud.Screenz(xi)
               prefix = scrnx.ExtraInfo
               xj = prefix.IndexOf("|"c)
               If xj <> -1 Then prefix = prefix.Substring(0, xj)
               scrnx.ExtraInfo = prefix & "|" & extinfo

               Update_ScreeningNotes(cur_stud.Screenz(xi), "Ht/Wt")
            End If

            ' The same copy goes to the blood-pressure screenings picked for the measures "Manual"
            ' and "Manual+". Each is rechecked with Update_BP_Stats(…, False) and set to Fail and
            ' not completed when that returns more than 1. Only the current screening's check
            ' boxes are ever changed, not these.
            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Blood Press", "Manual")
            If xi > -1 Then
               Dim scrnx As Screening = cur_stud.Screenz(xi)
               prefix = scrnx.ExtraInfo
               xj = prefix.IndexOf("|"c)
               If xj <> -1 Then prefix = prefix.Substring(0, xj)
               scrnx.ExtraInfo = prefix & "|" & extinfo

               If 1 < Update_BP_Stats(cur_stud.Screenz(xi), False) Then
                  If scrnx.Result <> "Fail" Then
                     scrnx.Result = "Fail"
                  End If
                  If scrnx.Completed Then
                     scrnx.Completed = False
                  End If
               End If

               Update_ScreeningNotes(cur_stud.Screenz(xi), "Ht/Wt")
            End If

            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Blood Press", "Manual+")
            If xi > -1 Then
               Dim scrnx As Screening = cur_stud.Screenz(xi)
               prefix = scrnx.ExtraInfo
               xj = prefix.IndexOf("|"c)
               If xj <> -1 Then prefix = prefix.Substring(0, xj)
               scrnx.ExtraInfo = prefix & "|" & extinfo

               If 1 < Update_BP_Stats(cur_stud.Screenz(xi), False) Then
                  If scrnx.Result <> "Fail" Then
                     scrnx.Result = "Fail"
                  End If
                  If scrnx.Completed Then
                     scrnx.Completed = False
                  End If
               End If

               Update_ScreeningNotes(cur_stud.Screenz(xi), "Ht/Wt")
            End If

         ElseIf indx < 20 Then
            ' After an acanthosis edit, the Ht/Wt screening for this date takes the pair as its
            ' value only if the pair holds something non-zero. The pairs ":", "0:0", "0:" and ":0"
            ' are skipped, so a blank entry can't overwrite a stored height and weight. With no
            ' Ht/Wt screening, a non-blank pair creates one from GetDfltScreening, copies the
            ' administrator and inserts it at the front of the list.
            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Ht/Wt")
            If xi > -1 Then
               If extinfo <> ":" AndAlso extinfo <> "0:0" AndAlso
                  extinfo <> "0:" AndAlso extinfo <> ":0" Then
                  cur_stud.Screenz(xi).Screening_Value = extinfo
               End If
            ElseIf extinfo <> ":" AndAlso extinfo <> "0:0" AndAlso
               extinfo <> "0:" AndAlso extinfo <> ":0" Then
               Dim ptscrn As Screening = GetDfltScreening(3, scrn.Screening_Date)
               With ptscrn
                  .Screening_Value = extinfo
                  .Administered_By = scrn.Administered_By
               End With
               Update_ScreeningNotes(ptscrn, "Acanthosis")
               cur_stud.Screenz.Insert(0, ptscrn)
            End If

            ' The pair is then copied to the Manual and Manual+ blood-pressure screenings, exactly
            ' as after a height/weight edit.
            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Blood Press", "Manual")
            If xi > -1 Then
               Dim scrnx As Screening = cur_stud.Screenz(xi)
               prefix = scrnx.ExtraInfo
               xj = prefix.IndexOf("|"c)
               If xj <> -1 Then prefix = prefix.Substring(0, xj)
               scrnx.ExtraInfo = prefix & "|" & extinfo

               If 1 < Update_BP_Stats(cur_stud.Screenz(xi), False) Then
                  If scrnx.Result <> "Fail" Then
                     scrnx.Result = "Fail"
                  End If
                  If scrnx.Completed Then
                     scrnx.Completed = False
                  End If
               End If

               Update_ScreeningNotes(cur_stud.Screenz(xi), "Acanthosis")
            End If

            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Blood Press", "Manual+")
            If xi > -1 Then
               Dim scrnx As Screening = cur_stud.Screenz(xi)
               prefix = scrnx.ExtraInfo
               xj = prefix.IndexOf("|"c)
               If xj <> -1 Then prefix = prefix.Substring(0, xj)
               scrnx.ExtraInfo = prefix & "|" & extinfo

               If 1 < Update_BP_Stats(cur_stud.Screenz(xi), False) Then
                  If scrnx.Result <> "Fail" Then
                     scrnx.Result = "Fail"
                  End If
                  If scrnx.Completed Then
                     scrnx.Completed = False
                  End If
               End If

               Update_ScreeningNotes(cur_stud.Screenz(xi), "Acanthosis")
            End If

         Else
            ' After a blood-pressure edit, the Ht/Wt screening is updated or created under the
            ' same blank-pair rule as above, and then the acanthosis screening's ExtraInfo gets
            ' the pair.
            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Ht/Wt")
            If xi > -1 Then
               If extinfo <> ":" AndAlso extinfo <> "0:0" AndAlso
                  extinfo <> "0:" AndAlso extinfo <> ":0" Then
                  cur_stud.Screenz(xi).Screening_Value = extinfo
               End If
            ElseIf extinfo <> ":" AndAlso extinfo <> "0:0" AndAlso
               extinfo <> "0:" AndAlso extinfo <> ":0" Then
               Dim ptscrn As Screening = GetDfltScreening(3, scrn.Screening_Date)
               With ptscrn
                  .Screening_Value = extinfo
                  .Administered_By = scrn.Administered_By
               End With
               Update_ScreeningNotes(ptscrn, "Blood Pressure")
               cur_stud.Screenz.Insert(0, ptscrn)
            End If

            xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Acanthosis")
            If xi > -1 Then
               Dim scrnx As Screening = cur_stud.Screenz(xi)
               prefix = scrnx.ExtraInfo
               xj = prefix.IndexOf("|"c)
               If xj <> -1 Then prefix = prefix.Substring(0, xj)
               scrnx.ExtraInfo = prefix & "|" & extinfo

               Update_ScreeningNotes(cur_stud.Screenz(xi), "Blood Pressure")
            End If

            ' Only the other blood-pressure measure is updated: from a Manual+ screening the
            ' Manual one, otherwise the Manual+ one, since the current screening was saved above.
            ' This = ignores case under Option Compare Text.
            If scrn.Screening_Measure = "Manual+" Then
               xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Blood Press", "Manual")
               If xi > -1 Then
                  Dim scrnx As Screening = cur_stud.Screenz(xi)
                  prefix = scrnx.ExtraInfo
                  xj = prefix.IndexOf("|"c)
                  If xj <> -1 Then prefix = prefix.Substring(0, xj)
                  scrnx.ExtraInfo = prefix & "|" & extinfo

                  If 1 < Update_BP_Stats(cur_stud.Screenz(xi), False) Then
                     If scrnx.Result <> "Fail" Then
                        scrnx.Result = "Fail"
                     End If
                     If scrnx.Completed Then
                        scrnx.Completed = False
                     End If
                  End If

                  Update_ScreeningNotes(cur_stud.Screenz(xi), "Blood Pressure")
               End If
            Else
               xi = cur_stud.Screenz.GetClosestScreening(scrn.Screening_Date, 0, "Blood Press", "Manual+")
               If xi > -1 Then
                  Dim scrnx As Screening = cur_stud.Screenz(xi)
                  prefix = scrnx.ExtraInfo
                  xj = prefix.IndexOf("|"c)
                  If xj <> -1 Then prefix = prefix.Substring(0, xj)
                  scrnx.ExtraInfo = prefix & "|" & extinfo

                  If 1 < Update_BP_Stats(cur_stud.Screenz(xi), False) Then
                     If scrnx.Result <> "Fail" Then
                        scrnx.Result = "Fail"
                     End If
                     If scrnx.Completed Then
                        scrnx.Completed = False
                     End If
                  End If

                  Update_ScreeningNotes(cur_stud.Screenz(xi), "Blood Pressure")
               End If
            End If
         End If

      Catch ex As Exception
      Finally
         ' Finally also runs on every Return inside the Try, so the flag is cleared on each exit;
         ' the returns before the Try never set it.
         _changing_data = False
      End Try

   End Sub

   '====================================
   Private Sub txt_ScrnDate_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_ScrnDate.GotFocus
      GotFocusTasks(Me.txt_ScrnDate)
      Me.DisplayInfo.Text = "The screening date may be changed here."
      ' Both date-box handlers clear scrnDate_ForceTab, so it is False once the box has focus and
      ' after each key is released.
      scrnDate_ForceTab = False
   End Sub
   Private Sub txt_ScrnDate_KeyUp(sender As Object, e As KeyEventArgs) Handles txt_ScrnDate.KeyUp
      scrnDate_ForceTab = False
   End Sub

End Class
