' Code-behind for the student window's contact and alert/allergy tabs, working on the in-memory
' record in cur_stud. Contact routines find contacts by the text of gb_ContactType's header, bold
' the radio buttons of non-empty contacts, and refresh the contact view through
' opt_Contacts_Checked. Alert routines keep three things in step: the current alert's Notes
' collection, the display list disp_AA2_Descrip, and the detail controls. Every edit sets
' StudRecModified so the change is later seen as unsaved. Option Compare Text makes the string
' Select Case and = tests below ignore case.
Option Compare Text

Imports DorvaLor
Imports System.Data.Common
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives

Partial Class StudentInfo
   Inherits Window


#Region "Routine/function for updating or deletion of a contact"

   ''' <summary>
   ''' The Static busy flag blocks re-entry while the confirmation box is open. A second call during
   ''' that time gets -1 and does nothing. Exit Try still runs Finally, so busy is always cleared.
   ''' </summary>
   Private Function Del_ContactRec() As Integer
      'Return -1 when busy, 1 when cancelled, 2 when no contact found, -2 on error, 0 when removed

      Static busy As Boolean
      Dim isFamily As Boolean
      Dim conType As String = ""
      Dim conRel As String = ""
      Dim res As Integer = 0
       If busy Then Return -1

      busy = True
      Try
         If MessageBox.Show("Are you sure you want to remove the currently selected contact record?", "Verify Delete",
                            MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then
            res = 1
            Exit Try
         End If
         ' The contact to remove is the one whose type matches the group box header. Find_Contact
         ' also returns that header text in conRel, which drives the reselection below.
         Dim x As Integer = Find_Contact(conType, conRel, isFamily)
         If x = -1 Then
            res = 2
            Exit Try
         End If

         ' Removing from Contax and flagging "Contax" are done together so the deletion is treated
         ' as unsaved.
         cur_stud.Contax.RemoveAt(x)
         Me.StudRecModified("Contax") = True

         'set next selected radio button
         Select Case conRel
            ' The removed contact's type is matched against each button's caption, and that
            ' button's handler is run again to redraw the now-empty contact. A caption that
            ' matches no button leaves the view as it was.
            Case opt_Relation_0.Content.ToString
               opt_Contacts_Checked(opt_Relation_0, New RoutedEventArgs)
            Case opt_Relation_1.Content.ToString
               opt_Contacts_Checked(opt_Relation_1, New RoutedEventArgs)
            Case opt_Relation_2.Content.ToString
               opt_Contacts_Checked(opt_Relation_2, New RoutedEventArgs)
            Case opt_Relation_3.Content.ToString
               opt_Contacts_Checked(opt_Relation_3, New RoutedEventArgs)
            Case opt_Relation_4.Content.ToString
               opt_Contacts_Checked(opt_Relation_4, New RoutedEventArgs)

            Case opt_DocType_0.Content.ToString
               opt_Contacts_Checked(opt_DocType_0, New RoutedEventArgs)
            Case opt_DocType_1.Content.ToString
               opt_Contacts_Checked(opt_DocType_1, New RoutedEventArgs)
            Case opt_DocType_2.Content.ToString
               opt_Contacts_Checked(opt_DocType_2, New RoutedEventArgs)
            Case opt_DocType_3.Content.ToString
               opt_Contacts_Checked(opt_DocType_3, New RoutedEventArgs)
            Case opt_DocType_4.Content.ToString
               opt_Contacts_Checked(opt_DocType_4, New RoutedEventArgs)

         End Select
         Exit Try
      Catch ex As Exception
         rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndDisplay, 235343, "Error removing contact record.", ex, "No remedy is available.", "StudentInfo:cmd_DelContx_Click")
         If rethrow Then Throw

         res = -2
      Finally
         busy = False
      End Try
      Return res
   End Function

#End Region

#Region "Alerts & Allergy Routines"

   Private Sub Fill_CZ_AutoComplete()

   End Sub

   ''' <summary>
   ''' Only rebuilds when the student key differs from the last one seen, held in the Static
   ''' lastSid, with -1 standing for no student. Re-entering the tab for the same student keeps the
   ''' current button and bolding.
   ''' </summary>
   Private Sub Fill_Tab_Contacts()
      'Fills the Contacts Tabs presentation layer
      Static lastSid As Integer = -1

      Dim cont As Integer
      Dim fnt_ctrl As Integer
      Dim rdok As Boolean
      Dim n As Integer 'control array index

      If lastSid <> If(cur_stud Is Nothing, -1, cur_stud.Student_Key) Then

         lastSid = If(cur_stud Is Nothing, -1, cur_stud.Student_Key)
         ' fnt_ctrl will hold the lowest button index (0-9) of any contact that has data, or -1 if
         ' none do.
         fnt_ctrl = -1

         'clear the boldness of the radio buttons
         opt_Relation_0.FontWeight = FontWeights.Regular
         opt_Relation_1.FontWeight = FontWeights.Regular
         opt_Relation_2.FontWeight = FontWeights.Regular
         opt_Relation_3.FontWeight = FontWeights.Regular
         opt_Relation_4.FontWeight = FontWeights.Regular

         opt_DocType_0.FontWeight = FontWeights.Regular
         opt_DocType_1.FontWeight = FontWeights.Regular
         opt_DocType_2.FontWeight = FontWeights.Regular
         opt_DocType_3.FontWeight = FontWeights.Regular
         opt_DocType_4.FontWeight = FontWeights.Regular

         If cur_stud IsNot Nothing Then
            For cont = 0 To cur_stud.Contax.Count() - 1
               With cur_stud.Contax(cont).ContactData
                  ' A contact counts as filled if any of these fields is non-blank after trimming.
                  ' Last_Name and State are not checked, so a contact holding only those stays
                  ' regular weight.
                  If .First_Name.Trim.Length > 0 OrElse
                     .Address1.Trim.Length > 0 OrElse
                     .City.Trim.Length > 0 OrElse .Zip.Trim.Length > 0 OrElse
                     .Notes.Trim.Length > 0 OrElse .Home_Phone.Trim.Length > 0 OrElse
                     .Office_Phone.Trim.Length > 0 OrElse .Cell_Phone.Trim.Length > 0 OrElse
                     .Email.Trim.Length > 0 OrElse .Pager.Trim.Length > 0 Then

                     ' Set_ContactBold keeps the smaller index. Example: Doctor (5) then Father
                     ' (1) gives fnt_ctrl = 1, and Father then Doctor also stays 1.
                     fnt_ctrl = Set_ContactBold(cur_stud.Contax(cont).Contact_Type, fnt_ctrl)
                  End If
               End With
            Next
         End If

         rdok = True
         Try
            ' n is a flat index over both groups: relation buttons 0-4, then document-type buttons
            ' 5-9.
            If opt_Relation_0.IsChecked Then
               n = 0
            ElseIf opt_Relation_1.IsChecked Then
               n = 1
            ElseIf opt_Relation_2.IsChecked Then
               n = 2
            ElseIf opt_Relation_3.IsChecked Then
               n = 3
            ElseIf opt_Relation_4.IsChecked Then
               n = 4
            ElseIf opt_DocType_0.IsChecked Then
               n = 5
            ElseIf opt_DocType_1.IsChecked Then
               n = 6
            ElseIf opt_DocType_2.IsChecked Then
               n = 7
            ElseIf opt_DocType_3.IsChecked Then
               n = 8
            ElseIf opt_DocType_4.IsChecked Then
               n = 9
            Else
               ' When no button is checked, the first button with data is selected. If no contact
               ' has data, the first relation button is selected.
               If fnt_ctrl = -1 Then
                  n = 0 'leave mother as default
               Else
                  n = fnt_ctrl
               End If

               Select Case n
                  Case 0
                     opt_Relation_0.IsChecked = True
                  Case 1
                     opt_Relation_1.IsChecked = True
                  Case 2
                     opt_Relation_2.IsChecked = True
                  Case 3
                     opt_Relation_3.IsChecked = True
                  Case 4
                     opt_Relation_4.IsChecked = True
                  Case 5
                     opt_DocType_0.IsChecked = True
                  Case 6
                     opt_DocType_1.IsChecked = True
                  Case 7
                     opt_DocType_2.IsChecked = True
                  Case 8
                     opt_DocType_3.IsChecked = True
                  Case 9
                     opt_DocType_4.IsChecked = True
               End Select

               ' Setting IsChecked raises the button's Checked event, so the direct handler call
               ' below is skipped for this case.
               rdok = False

            End If

            If rdok Then
               If n < 5 Then
                  ' An already-checked button does not fire Checked again, so its handler is
                  ' called directly. The control is found from the first button of its group plus
                  ' an offset, so n - 5 maps indices 5-9 onto the document-type buttons.
                  opt_Contacts_Checked(NAV4_DBAcc.CntrlHelpers.GetControl(opt_Relation_0, n), New RoutedEventArgs)
               Else
                  opt_Contacts_Checked(NAV4_DBAcc.CntrlHelpers.GetControl(opt_DocType_0, n - 5), New RoutedEventArgs)
               End If
            End If
            Exit Try
         Catch ex As Exception
            ' Errors here are only logged, and only when uiTrace is on. The tab may then be left
            ' partly filled.
            If uiTrace Then Logit.LogMulti("StudentInfo.Fill_Tab: Error filling Contacts tab - " & ex.Message)
         End Try
      End If
   End Sub

   ''' <summary>
   ''' out_type is always "S". out_rel and isFamily come only from the group box header, so the
   ''' header must already be set to the wanted contact type.
   ''' </summary>
   Private Function Find_Contact(ByRef out_type As String, ByRef out_rel As String, ByRef isFamily As Boolean) As Integer
      'Finds a contact record from the current student record
      'given the header of the contact type group box.
      'Return index into contacts if found otherwise return -1

      out_type = "S"
      out_rel = gb_ContactType.Header.ToString()
      ' isFamily is true for the five relation captions (Mother, Father, Guardian, Emergency,
      ' Emergency+) and false for any other header, such as Doctor.
      isFamily = (String.Compare(out_rel, "Mother", StringComparison.InvariantCultureIgnoreCase) = 0) OrElse
                 (String.Compare(out_rel, "Father", StringComparison.InvariantCultureIgnoreCase) = 0) OrElse
                 (String.Compare(out_rel, "Guardian", StringComparison.InvariantCultureIgnoreCase) = 0) OrElse
                 (String.Compare(out_rel, "Emergency", StringComparison.InvariantCultureIgnoreCase) = 0) OrElse
                 (String.Compare(out_rel, "Emergency+", StringComparison.InvariantCultureIgnoreCase) = 0)

      Return cur_stud.Contax.Get_Index(out_rel)
   End Function

   ''' <summary>
   ''' Returns the existing contact for the current header, or creates one, adds it to Contax and
   ''' flags it modified. Callers can therefore write fields straight into the result.
   ''' </summary>
   Private Function GetOrCreateContact() As NAV4_DBAcc.ContLink
      'Goal: Easily retrieve a contact record giving address info, etc.
      Dim rc As NAV4_DBAcc.ContLink
      Dim conType As String = ""
      Dim conRel As String = ""
      Dim isFamily As Boolean = False

      Dim indx As Integer = Find_Contact(conType, conRel, isFamily)
      If indx = -1 Then
         'create new contact
         rc = New NAV4_DBAcc.ContLink

         With rc
            .Source_Key = cur_stud.Student_Key
            .Source_Type = conType
            .Contact_Type = conRel
            If isFamily Then
               ' A new family contact is seeded with the last name from txt_RelName_0. A
               ' non-family contact instead gets LivesWith = False. Either kind gets the school's
               ' state.
               .ContactData.Last_Name = txt_RelName_0.Text.Trim
            Else
               .ContactData.LivesWith = False
            End If
            .ContactData.State = Lcl_School.State
         End With
         cur_stud.Contax.Add(rc)
         Me.StudRecModified("Contax") = True
      Else
         rc = cur_stud.Contax(indx)
      End If
      Return rc
   End Function

   ''' <summary>
   ''' Bolds the button for conType and returns the smaller of k and that button's index, where -1
   ''' means nothing found yet. Example: k = 3 and "Father" returns 1; k = 3 and "Doctor" returns 3.
   ''' An unknown type bolds nothing and returns k.
   ''' </summary>
   Private Function Set_ContactBold(ByVal conType As String, ByVal k As Integer) As Integer

      Set_ContactBold = k
      Select Case conType
         Case "Mother"
            opt_Relation_0.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 0 Then Set_ContactBold = 0
         Case "Father"
            opt_Relation_1.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 1 Then Set_ContactBold = 1
         Case "Guardian"
            opt_Relation_2.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 2 Then Set_ContactBold = 2
         Case "Emergency"
            opt_Relation_3.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 3 Then Set_ContactBold = 3
         Case "Emergency+"
            opt_Relation_4.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 4 Then Set_ContactBold = 4
         Case "Doctor"
            opt_DocType_0.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 5 Then Set_ContactBold = 5
         Case "Dentist"
            opt_DocType_1.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 6 Then Set_ContactBold = 6
         Case "Hospital"
            opt_DocType_2.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 7 Then Set_ContactBold = 7
         Case "Specialist"
            opt_DocType_3.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 8 Then Set_ContactBold = 8
         Case "Other"
            opt_DocType_4.FontWeight = FontWeights.Bold
            If k = -1 OrElse k > 9 Then Set_ContactBold = 9
      End Select

   End Function


#End Region

#Region "shared Alert/Allergy Routines"
   ''' <summary>
   ''' Makes sure the current alert ends with a blank note dated today that the user can type into.
   ''' At most one such note is added per day, because an existing blank note from today is reused.
   ''' </summary>
   Private Sub AssureAA2Additions()
      'Make sure starter blank data is available depending upon the current Alert type

      Dim i As Integer
      Dim filldispDG As Boolean = True
      Dim curANote As NAV4_DBAcc.AlertNote
      Dim curAlert As NAV4_DBAcc.AlertGeneral = Get_CurrentAlert()
      Dim today As Date = Date.Today

      ' An alert with a blank type gets no new note. Only the first displayed note, if there is
      ' one, is refreshed.
      If curAlert.Alert_Type.Trim.Length = 0 Then
         'handle blank records (clear only one master)
         If disp_AA2_Descrip.Count > 0 Then
            updateAA2Notes(disp_AA2_Descrip(0), 1)
         End If
         Exit Sub
      End If

      For i = 0 To curAlert.Notes.Count() - 1
         curANote = curAlert.Notes(i)
         ' A note that is empty after trimming and dated today counts as the open starter note.
         If curANote.Notes.Trim.Length = 0 AndAlso (curANote.DateOfEntry = today) Then
            filldispDG = False
            Exit For
         End If
         curANote = Nothing
      Next

      If filldispDG Then
         Dim newNote As New NAV4_DBAcc.AlertNote
         With newNote
            .Student_Key = curAlert.Student_Key
            .NurseInitials = NA_Globals.NursesInitials
            .DateOfEntry = Date.Today
            .Alert_No = curAlert.Alert_No
            ' The next sequence number follows the highest one in use. Example: notes 1, 2 and 5
            ' give 6.
            .Seq_No = curAlert.Notes.GetHighestSeq_No + 1
            .School_No = cur_stud.School_No
         End With
         curAlert.Notes.Add(newNote)

         ' The new note is added to the model and the display list together, then selected and
         ' scrolled into view.
         disp_AA2_Descrip.Add(New dispAA2Note(newNote))
         updateAA2Notes(disp_AA2_Descrip(disp_AA2_Descrip.Count() - 1), 1)
         dg_AA2_Descrip.ScrollIntoView(disp_AA2_Descrip(disp_AA2_Descrip.Count() - 1))
         If Get_AlertType() > 1 Then
            Set_AlertCounts()
         End If

      ElseIf curAlert.Notes.Count <> disp_AA2_Descrip.Count Then
         disp_AA2_Descrip = New dispAA2Notes(curAlert, True)
         updateAA2Notes(disp_AA2_Descrip(disp_AA2_Descrip.Count() - 1), 1)
         dg_AA2_Descrip.ScrollIntoView(disp_AA2_Descrip(0))
         If Get_AlertType() > 1 Then
            Set_AlertCounts()
         End If
      End If
   End Sub

   'changes are allowed only if there are no unresolved alert notes
   Private Function canChangeAA2s() As Boolean

      ' For alert types 0 and 1, editing is allowed when the Change button is hidden and the Add
      ' button is showing. For other types it follows the grid's read-only state.
      If Get_AlertType() < 2 Then

         Return cmd_AA2Chg.Visibility <> Visibility.Visible AndAlso
                  cmd_AA2Add.Visibility = Visibility.Visible
      Else
         Return Not dg_AA2_Descrip.IsReadOnly
      End If
   End Function

   ''' <summary>
   ''' Returns True only when the flag was actually flipped on itm. In every other case where the
   ''' note is found, itm is reset to the stored value, which undoes a toggle made in the grid. If
   ''' the note is not found, it returns False and leaves itm as it was.
   ''' </summary>
   Private Function canSetConfidential(ByVal itm As dispAA2Note, Optional ByVal allowChange As Boolean = True) As Boolean
      'get current confidential flag
      '  if allowed to change, set flag to the opposite state, if open and allowed to change

      Dim rc As Boolean = False
      Dim cur_Alert As NAV4_DBAcc.AlertGeneral = Get_CurrentAlert()
      Dim i As Integer = cur_Alert.Notes.Get_Index(itm.Alert_No, itm.Seq_No)
      Dim curConf As Boolean

      If i = -1 Then
         canSetConfidential = False
      Else
         curConf = cur_Alert.Notes(i).Confidential
         cur_Alert = Nothing

         ' A flip needs all three: the caller permits it, editing is currently allowed, and the
         ' note is open.
         If allowChange AndAlso canChangeAA2s() AndAlso itm.isOpen Then
            'change confidential flag
            rc = True
            itm.Confidential = Not curConf
         Else
            'force to old setting
            itm.Confidential = curConf
         End If
         canSetConfidential = rc
      End If

   End Function

   Private Sub Clear_Tab_Alerts2()
      'Clear the tab fields
      cmd_AA2Add.Visibility = Visibility.Collapsed
      cmd_AA2Chg.Visibility = Visibility.Collapsed

      disp_AlertsAllergies.Clear()
      disp_AA2_Descrip.Clear()
      cbo_AA2.SelectedIndex = -1
      cbo_AA2.Text = ""
      txt_AA2_Date_0.Text = ""
      txt_AA2_Date_1.Text = ""
      chk_PE_Excused.IsChecked = False
      txt_AA2Notes.Text = ""
      ' A Tag of -1 marks that no note is bound to the notes box, the same value Fill_AA2_Data
      ' uses for an empty list.
      txt_AA2Notes.Tag = -1
   End Sub

   ''' <summary>
   ''' Counts notes flagged Confidential. An empty collection gives 0.
   ''' </summary>
   Private Function countConfidential(ByVal ANotes As NAV4_DBAcc.AlertNotes) As Integer

      countConfidential = 0
      For j As Integer = 0 To ANotes.Count - 1
         If ANotes(j).Confidential Then countConfidential += 1
      Next

   End Function


   ''' <summary>
   ''' Builds an alert numbered one above the student's highest Alert_No, with a single starter note
   ''' numbered 1 and dated today. The method returns the alert without putting it into
   ''' cur_stud.Alertz2, though it already flags "Alertz" as modified.
   ''' </summary>
   Private Function Cre8NewAlert2() As NAV4_DBAcc.AlertGeneral
      'create new Alert record and add to current student

      Dim cur_Alert As New NAV4_DBAcc.AlertGeneral

      Try

         With cur_Alert
            .Student_Key = cur_stud.Student_Key
            .Alert_No = cur_stud.Alertz2.GetHighestAlert_No + 1
            ' The type comes from the checked option. Health history and comment alerts also copy
            ' the type into AlertAllergy. If no option is checked, Alert_Type is left at its
            ' default.
            If opt_AA2_Alert.IsChecked Then
               .Alert_Type = "Alert"
            ElseIf opt_AA2_Allergy.IsChecked Then
               .Alert_Type = "Allergy"
            ElseIf opt_AA2_HH.IsChecked Then
               .Alert_Type = "HealthHist" : .AlertAllergy = "HealthHist"
            ElseIf opt_AA2_Comments.IsChecked Then
               .Alert_Type = "Comment" : .AlertAllergy = "Comment"
            End If
            .StartDate = Date.Today
            .Notes.Add(New NAV4_DBAcc.AlertNote)

            With .Notes(0)
               .Student_Key = cur_Alert.Student_Key
               .Alert_No = cur_Alert.Alert_No
               .Seq_No = 1
               .School_No = Lcl_School.School_No
               .NurseInitials = NA_Globals.NursesInitials
               .DateOfEntry = Date.Today
            End With

            .Modified("Notes") = True

         End With

         Me.StudRecModified("Alertz") = True

      Catch ex As Exception
         Cre8NewAlert2 = New NAV4_DBAcc.AlertGeneral
         Exit Function
      End Try
      Return cur_Alert

   End Function

   ''' <summary>
   ''' The note is removed from the alert's Notes first and then from the display list, which is
   ''' found by Alert_No and Seq_No. The display list is not touched if the note is not in it.
   ''' </summary>
   Private Sub Del_Cur_AA2Note(ByRef cur_ANote As NAV4_DBAcc.AlertNote)

      Dim cur_Alert As NAV4_DBAcc.AlertGeneral = Get_CurrentAlert()

      Try
         'remove each from the physical structure first
         cur_Alert.Notes.Remove(cur_ANote)
         If uiTrace Then Logit.LogMulti("StudentInfo.Del_Cur_AA2Note: Alert note removed: " & cur_ANote.Seq_No.ToString)

         Me.StudRecModified("Alertz") = True
         cur_Alert.Modified("Notes") = True

         'then remove from the notes display structure
         Dim d As Integer = disp_AA2_Descrip.FindIndex(cur_ANote.Alert_No, cur_ANote.Seq_No)
         If d > -1 Then
            disp_AA2_Descrip.RemoveAt(d)
            If uiTrace Then Logit.LogMulti("StudentInfo.Del_Cur_AA2: Refreshed the Alerts/Allergies listview.")
         End If
         ' Deleting today's blank note makes AssureAA2Additions add a fresh one, so the alert
         ' keeps an editable entry.
         AssureAA2Additions()

         cmd_AA2Chg.Visibility = Visibility.Collapsed
         Set_Access_AA2s(True)

      Catch ex As Exception
         If uiTrace Then Logit.LogMulti("StudentInfo.Del_Cur_AA2: Error - " & ex.Message)
         rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndDisplay, 235505, "Error deleting the current Alert record.", ex, "No remedy is available.", "StudentInfo.Del_Cur_AA2")
         If rethrow Then Throw
      End Try

   End Sub

   ''' <summary>
   ''' prog_ctrl is saved and set so that control changes made here can be told apart from user
   ''' edits. The Finally block restores the earlier value rather than False, which keeps nested
   ''' calls correct.
   ''' </summary>
   Private Sub Fill_AA2_Data()
      'handles synchronization for the Alerts/Allergies tab

      Dim prev_ctrl As Boolean = prog_ctrl
      Dim curInd As Integer
      Dim curConfidential As Boolean = False
      Dim cur_Alert As NAV4_DBAcc.AlertGeneral

      Try
         prog_ctrl = True

         ''     Apply the current Alert record's fields individually to controls.
         cur_Alert = Get_CurrentAlert()
         With cur_Alert
            ' The radio buttons are only adjusted for Alert and Allergy types. Other types leave
            ' the selection unchanged.
            If .Alert_Type = "Alert" AndAlso opt_AA2_Alert.IsChecked Then
               'do nothing
            ElseIf .Alert_Type = "Allergy" AndAlso opt_AA2_Allergy.IsChecked Then
               'do nothing
            Else
               'the rest of this is only needed if the current alert type not same as the selected radio button
               If .Alert_Type = "Alert" Then
                  opt_AA2_Alert.IsChecked = True
               ElseIf .Alert_Type = "Allergy" Then
                  opt_AA2_Allergy.IsChecked = True
               End If
            End If
                       
            'handle cases wehre all selected notes are conf
            If disp_AA2_Descrip.Count > 0 AndAlso disp_AA2_Descrip(0).ShowConfidential Then
               curConfidential = True
            End If

            ' When every note is confidential and confidential notes are not being shown, the
            ' description combo is cleared.
            If .Notes.areAllConfidential AndAlso Not curConfidential Then
               'show confidential - assume use does not care
               cbo_AA2.SelectedIndex = -1
               cbo_AA2.Text = ""
            Else
               NAV4_DBAcc.CntrlHelpers.set_cbo_Value(cbo_AA2, .AlertAllergy)
            End If

            ' Dates on or before 1/3/1900 count as unset and show as blank. Set dates show as
            ' MM/dd/yy.
            If .StartDate > #1/3/1900# Then
               txt_AA2_Date_0.Text = .StartDate.ToString("MM/dd/yy")
            Else
               txt_AA2_Date_0.Text = ""
            End If

            If .EndDate > #1/3/1900# Then

               txt_AA2_Date_1.Text = .EndDate.ToString("MM/dd/yy")
            Else
               txt_AA2_Date_1.Text = ""
            End If

            chk_PE_Excused.IsChecked = .PE_Excused

            ''     Fill caution/warning data if Alert record matches
            curInd = disp_AA2_Descrip.FirstSelectedIndex

            ' The display list is rebuilt when its first row belongs to another alert, keeping the
            ' confidential view if it was on. An empty list is not rebuilt here.
            If disp_AA2_Descrip.Count > 0 AndAlso disp_AA2_Descrip(0).Alert_No <> cur_Alert.Alert_No Then
               disp_AA2_Descrip = New dispAA2Notes(cur_Alert, False)
               disp_AA2_Descrip.PresentationOrder()
               If curConfidential Then disp_AA2_Descrip.ShowConfidential(True)
               curInd = disp_AA2_Descrip.FirstSelectedIndex
            End If

            If disp_AA2_Descrip.Count() > 0 Then
               If curInd = -1 Then curInd = 0
               txt_AA2Notes.Text = disp_AA2_Descrip(curInd).Notes
               ' The Tag packs the note key as Alert_No * 1000 + Seq_No. Example: alert 3, note 12
               ' gives 3012.
               txt_AA2Notes.Tag = disp_AA2_Descrip(curInd).Alert_No * 1000 + disp_AA2_Descrip(curInd).Seq_No
               disp_AA2_Descrip(curInd).IsSelected = True
               'set read-only status
               If OK2ChangeAA2s() AndAlso canChangeAA2s() AndAlso disp_AA2_Descrip(curInd).isOpen Then
                  txt_AA2Notes.IsReadOnly = False
               Else
                  txt_AA2Notes.IsReadOnly = True
               End If
            Else
               txt_AA2Notes.Text = ""
               txt_AA2Notes.Tag = -1
            End If

         End With
         Exit Try
      Catch ex As Exception
         Share_Rpts.Put2LogFile("StudentInfo.Fill_AA2_Data: Error - " & ex.Message)
      Finally
         prog_ctrl = prev_ctrl
      End Try
      ' Runs after prog_ctrl is restored, letting pending UI work such as redraws and queued
      ' events happen.
      SafeNativeMethods.Do_Events()
   End Sub

#End Region


End Class
