' Manages the IHP/EAP tab of the student window. Fill_Tab_IHPs loads the current student's records
' into cur_stud.IHPz. Fill_IHPslv turns them into list rows in disp_IHPs, one row per name, and
' Fill_IHP copies one record into the editing controls. The rows in disp_IHPs and disp_IHPDtls map
' back to their record in cur_stud.IHPz through FindSourceIndex, which the index helpers, ChkIHP
' and Delete_IHP all use. Control updates made by the code run with prog_ctrl set to True, and the
' saved value is restored afterwards, while OK2ChangeIHPs decides whether add, change and delete
' are offered. Option Compare Text makes the = comparisons of names case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Markup
Imports NA_rtfEditor.NA_rtfEditor

Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class StudentInfo
  Inherits Window
  Implements IComponentConnector

#Region "IHPs, EAPs, Notes"

  ''' <summary>Check to see if OK to leave IHPs tab.</summary>
  ''' <param name="setFocus">false means don't set cell focus</param>
  ''' <returns>true means OK to leave</returns>
  Private Function ChkIHP(ByRef setFocus As Boolean) As Boolean
    Dim currX As Integer
    Dim IHPndx As Integer
    Dim stud_IHPCndx As Integer
    Dim IHPRec As IHP

    If uiTrace Then Logit.LogMulti("StudentInfo:ChkIHP-Entering")
    ' IHPndx only gates the check, so with no selected list row leaving is allowed; the loop
    ' itself validates every row in disp_IHPDtls.
    IHPndx = Get_IHPIndex()
    If IHPndx = -1 Then Return True ' Something wrong, but let it go.

    For currX = 0 To disp_IHPDtls.Count() - 1 Step 1
      ' FindSourceIndex maps the grid row back to its record in cur_stud.IHPz, and rows with no
      ' match (-1) are skipped.
      stud_IHPCndx = disp_IHPDtls(currX).FindSourceIndex(cur_stud.IHPz)
      If stud_IHPCndx > -1 Then
        IHPRec = cur_stud.IHPz(stud_IHPCndx)
        ' A record with no student key or IHP number ends the whole check with True, so rows after
        ' it are not examined.
        If IHPRec.Student_Key < 1 OrElse IHPRec.IHP_No < 1 Then
          If uiTrace Then Logit.LogMulti("StudentInfo:ChkIHP-No current IHP; exiting.")
          Return True
        End If

        ' Only records changed today are validated, and only while the notes box is editable; the
        ' other rows just have their date cell colors reset to the window brush.
        If Date.Compare(IHPRec.ChangeDate, Date.Today) = 0 AndAlso Not txt_IHPNotes.IsReadOnly Then
          If uiTrace Then Logit.LogMulti("StudentInfo:ChkIHP-Checking start date")
          ' Both dates earlier than the first cutoff means neither has been entered, which is
          ' accepted.
          If Date.Compare(IHPRec.FromDate, #1/1/1900#) < 0 AndAlso Date.Compare(IHPRec.ToDate, #1/1/1900#) < 0 Then
            disp_IHPDtls(currX).FromDateColor = brush_Window
          Else
            ' Example: a From date before the second cutoff gets the required color, a message and
            ' focus on column 0. It then returns False, which keeps the user on the tab.
            If Date.Compare(IHPRec.FromDate, #1/3/2008#) < 0 Then
              disp_IHPDtls(currX).FromDateColor = brush_Required
              SharedFns.ShowMsg("Please enter the 'Start' date for this IHP/EAP," & CRLF &
                                "or press <Shift><Del> to delete the IHP/EAP.",
                                "IHP/EAP Start Date Required")
              If setFocus Then CntrlHelpers.dg_SetCellFocus(dg_IHPs, currX, 0)
              Return False
            Else
              ' A To date earlier than today is flagged in column 1; a To date of today or later
              ' passes and both colors are reset.
              If Date.Compare(IHPRec.ToDate, Date.Today) < 0 Then
                disp_IHPDtls(currX).ToDateColor = brush_Required
                disp_IHPDtls(currX).FromDateColor = brush_Window
                SharedFns.ShowMsg("Please enter the 'Stop' date for this IHP/EAP," & CRLF &
                                  "or press <Shift><Del> to delete the IHP/EAP.",
                                  "IHP/EAP Stop Date Required")
                If setFocus Then CntrlHelpers.dg_SetCellFocus(dg_IHPs, currX, 1)
                Return False
              Else
                disp_IHPDtls(currX).ToDateColor = brush_Window
                disp_IHPDtls(currX).FromDateColor = brush_Window
              End If
            End If
          End If
        Else
          If Not txt_IHPNotes.IsReadOnly Then
            disp_IHPDtls(currX).ToDateColor = brush_Window
            disp_IHPDtls(currX).FromDateColor = brush_Window
          End If
        End If
        IHPRec = Nothing
      End If
    Next currX

    If uiTrace Then Logit.LogMulti("StudentInfo:ChkIHP-Leaving")
    Return True

  End Function

  ''' <summary>
  ''' Empties every IHP/EAP control and hides the add, change and display buttons; callers that need
  ''' those buttons must show them again afterwards, as Fill_IHPslv and Delete_IHP do.
  ''' </summary>
  Private Sub Clear_Tab_IHPs()
    cmd_IHPAdd.Visibility = Visibility.Collapsed
    cmd_IHPChg.Visibility = Visibility.Collapsed

    disp_IHPs.Clear()
    disp_IHPDtls.Clear()
    txt_IHPNotes.Text = ""

    cbo_IHP.SelectedIndex = -1
    cbo_EAP.SelectedIndex = -1
    txt_IHPName.Text = ""
    rtb_EAP.SetRTF("")
    rtb_EAP.IsReadonly = True
    cmd_IHPDisplay.Visibility = Visibility.Collapsed
    chk_IHPMedOrders.IsChecked = False

  End Sub

  ''' <summary>
  ''' The Nic/Noc list, in Conv_from_NN_List's form, that a new IHP of type ihpNo starts with. No table
  ''' or list of the program holds a per-type template, so the list starts empty and is built in the
  ''' Nic/Noc progression form.
  ''' </summary>
  Private Function BuildIHP_NicNoc(ihpNo As Short) As String
    Return ""
  End Function

  Private Function Conv_from_NN_List(ByRef nicnocList As String, studKey As Integer,
                                     ihpNo As Short, seqNo As Integer) As IHP_NicNocs
    ' This conversion routine assumes a new NicNoc record has just been
    '   added to the database (which 'magically' takes care of the seq_no).
    ' The list ('nicnocList') passed in is in the form:
    '   dd>oo[aa bb cc]>ii[aa bb cc]
    ' where:
    '   dd is the diagnosis number,
    '   oo is the outcome number,
    '   aa,bb,cc, etc are the indicator numbers,
    '   ii is the intervention number, and
    '   aa,bb,cc, etc are the activity numbers.
    Dim Nic_Noc As New NNLinks
    Dim DxNdx, OutNdx, OutNo, IntNo As Integer
    Dim DgsLst As List(Of Integer) = Nic_Noc.GetUsableDiagnoses
    Dim OtcmsLst As List(Of Integer) = Nic_Noc.GetUsableOutcomes
    Dim Tbl() As String
    Dim Nums() As String
    Dim pos, Row As Integer
    Dim txt, dxTxt, otTxt As String
    Dim Cols() As String
    Dim IHPnicnocs As New IHP_NicNocs
    Dim currDx As IHP_NicNoc
    Dim currOt As Outcome

    ' Rows are separated by '|' and blank rows are skipped; the '>' parts of a row give the
    ' diagnosis, outcome and intervention in that order.
    Tbl = nicnocList.Split("|"c)
    For Row = 0 To Tbl.Length - 1 Step 1
      txt = Tbl(Row).Trim
      If txt.Length > 0 Then
        Cols = txt.Split(">"c)
        If Cols.Length > 0 Then
          DxNdx = SharedFns.ParseInt(Cols(0), 0)
          ' A diagnosis that parses to 0 or is not in the usable list drops the whole row.
          If DxNdx > 0 AndAlso DgsLst.Contains(DxNdx) Then
            ' Consecutive rows with the same diagnosis share one IHP_NicNoc. Example: '12>34[1
            ' 2]>56[7 8]|12>34>57[9]' gives diagnosis 12 with outcome 34 (indicators 1, 2),
            ' interventions 56 (activities 7, 8) and 57 (activity 9), if 12 and 34 are usable.
            If IHPnicnocs.Count = 0 OrElse IHPnicnocs(IHPnicnocs.Count - 1).Diagnosis_No <> DxNdx Then
              ' Add an Indicator record
              currDx = New IHP_NicNoc
              currDx.Student_Key = studKey
              currDx.IHP_No = ihpNo
              currDx.Seq_No = seqNo
              currDx.Diagnosis_No = DxNdx
              IHPnicnocs.Add(currDx)
            Else
              ' Use the existing Indicator record
              currDx = IHPnicnocs(IHPnicnocs.Count - 1)
            End If

            If Cols.Length > 1 Then
              dxTxt = Cols(1)
              ' The outcome is parsed from what GetLeadingNos returns; a non-positive or unusable
              ' outcome skips the rest of the row, its intervention included.
              OutNdx = SharedFns.ParseInt(GetLeadingNos(dxTxt, True), 0)
              If OutNdx > 0 AndAlso OtcmsLst.Contains(OutNdx) Then
                ' Indicators are read only when the outcome is new; a repeat of the last outcome
                ' reuses it and ignores any bracket list in the repeated part.
                If currDx.Outcomes.Count = 0 OrElse currDx.Outcomes(currDx.Outcomes.Count - 1).Outcome_No <> OutNdx Then
                  currOt = New Outcome
                  currOt.Outcome_No = OutNdx
                  currDx.Outcomes.Add(currOt)

                  ' Collect the indicators for the outcome
                  pos = dxTxt.IndexOf("["c)
                  If pos > -1 Then
                    ' We need to add indicator records for this ioa record.
                    dxTxt = dxTxt.Substring(pos).Replace("[", "").Replace("]", "").Trim
                    If dxTxt.Length > 0 Then
                      Nums = dxTxt.Split(" "c)
                      For pos = 0 To Nums.GetUpperBound(0) Step 1
                        OutNo = SharedFns.ParseInt(Nums(pos), 0)
                        If OutNo > 0 Then
                          currOt.Indicators.Add(New Indicator With {.Indicator_No = OutNo})
                        End If
                      Next pos
                    End If
                  End If
                Else
                  ' Use the existing Indicator record
                  currOt = currDx.Outcomes(currDx.Outcomes.Count - 1)
                End If

                If Cols.Length > 2 Then
                  otTxt = Cols(2)
                  ' Collect the intervention
                  IntNo = SharedFns.ParseInt(GetLeadingNos(otTxt, True), 0)
                  If IntNo > 0 Then
                    ' A repeat of the last intervention number adds nothing, so its activities
                    ' come only from its first occurrence.
                    If currOt.Interventions.Count = 0 OrElse currOt.Interventions(currOt.Interventions.Count - 1).Intervention_No <> IntNo Then
                      currOt.Interventions.Add(New Intervention)

                      Dim currActs As Intervention = currOt.Interventions(currOt.Interventions.Count - 1)
                      currActs.Intervention_No = IntNo

                      ' Collect the activities for the intervention
                      pos = otTxt.IndexOf("["c)
                      If pos > -1 Then
                        otTxt = otTxt.Substring(pos).Replace("[", "").Replace("]", "").Trim
                        If otTxt.Length > 0 Then
                          Nums = otTxt.Split(" "c)
                          For pos = 0 To Nums.GetUpperBound(0) Step 1
                            OutNo = SharedFns.ParseInt(Nums(pos), 0)
                            If OutNo > 0 Then
                              currActs.Activities.Add(OutNo)
                            End If
                          Next pos
                        End If
                      End If
                      currActs = Nothing
                    End If
                  End If
                End If
              End If
            End If
          End If
        End If
      End If
    Next Row

    Return IHPnicnocs

  End Function

  ''' <summary>
  ''' Deletes in the database first and from cur_stud.IHPz only afterwards, so a failed delete
  ''' leaves the in-memory list as it was. With deleteAll every sequence of that student and IHP
  ''' number goes; otherwise only the selected sequence does.
  ''' </summary>
  Private Sub Delete_IHP(deleteAll As Boolean)
    Dim currX As Integer
    Dim posStr, title As String
    Dim foundIt As Boolean

    If Not OK2ChangeIHPs() Then
      SharedFns.SoundBeep()
      posStr = "You must press the 'Allow Changes' button before you will be allowed to delete an IHP/EAP."
      title = "Changes not yet Allowed"
      SharedFns.ShowMsg(posStr, title)
      Exit Sub
    Else
      If uiTrace Then Logit.LogMulti("StudentInfo.Delete_IHP: Starting delete process.")
    End If

    If lv_IHPsList.Items.Count = 0 Then
      If uiTrace Then Logit.LogMulti("StudentInfo.Delete_IHP: Exiting since no IHPs in listview.")
      Exit Sub
    End If

    ' Get_CurrentIHPIndex may select the first row as a side effect when nothing is selected.
    currX = Get_CurrentIHPIndex()
    If currX = -1 Then
      posStr = "Please select the IHP that you want to delete."
      Call SharedFns.ShowMsg(posStr, "Nothing to delete")
      If uiTrace Then Logit.LogMulti("StudentInfo.Delete_IHP: Exiting since no IHP selected.")
      Exit Sub
    End If

    ' The list row is remembered before anything is removed, so the selection can be restored near
    ' the same place.
    Dim curLBNdx As Integer = lv_IHPsList.SelectedIndex
    posStr = "Are you sure want to completely delete the selected IHP/EAP?" & CRLF & CRLF
    posStr &= "To completely remove this IHP/EAP from your records, press 'OK'." & CRLF
    posStr &= "To cancel this operation and keep this record, press 'Cancel'."
    Dim res As MessageBoxResult = MessageBox.Show(posStr, "Verify IHP/EAP Deletion",
                                                 MessageBoxButton.OKCancel,
                                                 MessageBoxImage.Question,
                                                 MessageBoxResult.Cancel)
    ' Cancel is also the dialog's default result, so dismissing the dialog keeps the record.
    If res = MessageBoxResult.Cancel Then Exit Sub

    ' We're doing this delete!
    Try
      Dim currIHP As IHP = cur_stud.IHPz(currX)
      If deleteAll Then
        cur_stud.IHPz.DB_Delete(NA_Globals.DBType, currIHP.Student_Key, currIHP.IHP_No)
      Else
        cur_stud.IHPz.DB_Delete(NA_Globals.DBType, currIHP.Student_Key, currIHP.IHP_No, currIHP.Seq_No)
      End If
      currIHP = Nothing
    Catch ex As Exception
      posStr = "Failed to delete this IHP/EAP." & CRLF & CRLF
      posStr &= " Error: " & ex.Message
      SharedFns.ShowMsg(posStr, "Database Deletion Failed")
      If uiTrace Then Logit.LogMulti("StudentInfo.Delete_IHP: Exiting since IHP deletion failed; error=" & ex.Message)
      Exit Sub
    End Try

    ' The name is read before RemoveAt so the list row can still be matched once the record is
    ' gone.
    posStr = cur_stud.IHPz(currX).IHP_Name
    Dim delIHP As IHP = cur_stud.IHPz(currX)
    cur_stud.IHPz.RemoveAt(currX)
    If deleteAll Then
      ' Walking backwards keeps the remaining indexes valid while RemoveAt shifts later items.
      For currX = cur_stud.IHPz.Count - 1 To 0 Step -1
        If cur_stud.IHPz(currX).Student_Key = delIHP.Student_Key AndAlso cur_stud.IHPz(currX).IHP_No = delIHP.IHP_No Then
          cur_stud.IHPz.RemoveAt(currX)
        End If
      Next currX
    End If
    delIHP = Nothing

    ' A '[New]' name is searched for as an empty string.
    If posStr = "[New]" Then posStr = ""
    foundIt = False
    ' The list holds one row per name, so the row is removed only when no remaining record carries
    ' that name.
    For currX = cur_stud.IHPz.Count - 1 To 0 Step -1
      If cur_stud.IHPz(currX).IHP_Name = posStr Then
        foundIt = True
        Exit For
      End If
    Next currX

    If Not foundIt Then
      disp_IHPs.RemoveAt(curLBNdx)
      lv_IHPsList.Items.Refresh()
    End If

    disp_IHPDtls.Clear()
    Me("IHPz") = True
    If cur_stud.IHPz.Count = 0 Then
      Clear_Tab_IHPs()
      cmd_IHPAdd.Visibility = Visibility.Visible
    Else
      ' Clamps the remembered row into the shorter list; deleting the last of three rows moves the
      ' selection from 2 to 1.
      If curLBNdx >= lv_IHPsList.Items.Count Then
        curLBNdx = lv_IHPsList.Items.Count - 1
      ElseIf curLBNdx < 0 Then
        curLBNdx = 0
      End If

      ' Setting -1 first forces a selection change even when the index is unchanged, so the
      ' details reload for the record now shown there.
      If lv_IHPsList.SelectedIndex = curLBNdx Then lv_IHPsList.SelectedIndex = -1
      lv_IHPsList.SelectedIndex = curLBNdx
      Set_Access_IHPs(True)
    End If

    If uiTrace Then Logit.LogMulti("StudentInfo.Delete_IHP: Exiting procedure.")
  End Sub

  ''' <summary>
  ''' Copies one record into the controls with prog_ctrl True, and restores the saved prog_ctrl
  ''' value in Finally even when an error is only logged.
  ''' </summary>
  Private Sub Fill_IHP(ByRef ihpRec As IHP)
    ' Call this from inside an ObjFromTable routine with the prog_ctrl variable being
    '   properly set to protect against unwanted changes being triggered.
    Dim entry As String
    Dim saveCtrl As Boolean = prog_ctrl

    Try
      prog_ctrl = True
      With ihpRec
        ' Numbers outside 1 to 1000 are shown as free-form EAPs. The EAP combo is matched by name,
        ' falling back to an index lookup if nothing got selected, and the rich text is loaded.
        If .IHP_No > 1000 OrElse .IHP_No < 1 Then
          opt_EAPFreeForm.IsChecked = True
          entry = .IHP_Name
          CntrlHelpers.set_cbo_Value(cbo_EAP, entry, False, "-", True)
          If cbo_EAP.SelectedIndex = -1 Then
            cbo_EAP.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_EAP, entry, False, "", True)
          End If
          Generic.RTF_Control_Fill(.FreeFormEAP, rtb_EAP)
        Else
          ' Without NicNoc, neither the option nor the IHP combo is touched for numbered records.
          If NA_Globals.UseNicNoc Then
            opt_IHPNicNoc.IsChecked = True
            ' Index 1 is the first entry after the blank one that Fill_Tab_IHPs adds.
            If .IHP_No > 100 Then
              ' The [New] entry has this number.
              cbo_IHP.SelectedIndex = 1
            Else
              CntrlHelpers.set_cbo_Value(cbo_IHP, Generic.Get_IHP_Name(.IHP_No), False)
            End If
          End If
        End If
        txt_IHPName.Text = .IHP_Name
        chk_IHPMedOrders.IsChecked = .Med_OrdersOnFile
        txt_IHPNotes.Text = .Notes
      End With

      Set_Access_IHPs(False)

      If OK2ChangeIHPs() Then cmd_IHPAdd.Visibility = Visibility.Visible

    Catch ex As Exception
      Logit.LogMulti("StudentInfo.Fill_IHP: Error - " & ex.Message)
    Finally
      prog_ctrl = saveCtrl
    End Try

  End Sub

  ''' <summary>
  ''' Default refill; ihpNo 0 selects the first displayed row.
  ''' </summary>
  Private Sub Fill_IHPslv()
    Fill_IHPslv(0, -1)
  End Sub
  ''' <summary>
  ''' Rebuilds disp_IHPs from cur_stud.IHPz under the chosen filter, then reselects the row matching
  ''' ihpNo and seqNo.
  ''' </summary>
  Private Sub Fill_IHPslv(ihpNo As Short, seqNo As Integer)
    Dim display_option As Integer
    Dim currX, saveX As Integer
    Dim canAdd As Boolean
    Dim ihpFromDate As Date
    Dim usedIHPs As New List(Of String)
    Dim dispIHPrec As dispIHP
    Dim saveCtrl As Boolean = prog_ctrl

    Try
      prog_ctrl = True

      disp_IHPDtls.Clear()
      disp_IHPs.Clear()
      ' Clear_Tab_IHPs hides the change button, so its visibility is saved around the call.
      Dim btnVis As Visibility = cmd_IHPChg.Visibility
      Clear_Tab_IHPs()
      cmd_IHPChg.Visibility = btnVis

      ' An unselected filter combo falls back to option 0.
      display_option = cbo_ShowIHPs.SelectedIndex
      If display_option = -1 Then
        cbo_ShowIHPs.SelectedIndex = 0
        display_option = 0
      End If
    Catch ex As Exception
      Logit.LogMulti("StudentInfo.Fill_IHPslv: Error(0) - " & ex.Message)
    Finally
      prog_ctrl = saveCtrl
    End Try

    saveX = -1
    ihpFromDate = SharedFns.Get_RecentStartDate()
    For currX = 0 To cur_stud.IHPz.Count() - 1 Step 1
      With cur_stud.IHPz(currX)
        Select Case display_option
          Case 0
            ' Option: 0-Only most recent record for each IHP
            canAdd = .IsNew OrElse Date.Compare(.ToDate, Date.Today) >= 0
          Case 1
            ' Option: 1-All most-recent start dates
            canAdd = Date.Compare(.FromDate, ihpFromDate) >= 0
          Case 2
            ' Option: 2-All IHPs ever
            canAdd = True
        End Select  'display_option

        ' Only the first record of each name, in cur_stud.IHPz order, becomes a row.
        ' usedIHPs.Contains compares case-sensitively, unlike the = name tests under Option
        ' Compare Text.
        If canAdd AndAlso Not usedIHPs.Contains(.IHP_Name) Then
          usedIHPs.Add(.IHP_Name)
          dispIHPrec = New dispIHP(cur_stud.IHPz(currX))
          disp_IHPs.Add(dispIHPrec)
          ' ihpNo 0 picks the first row, and an exact IHP and sequence match always wins. A match
          ' on IHP number alone counts only if nothing was chosen yet, or if the choice is row 0
          ' and ihpNo is 0. Example: ihpNo 5, seqNo 2 with rows (5,1) and (5,2) ends with saveX 1.
          If ihpNo = 0 AndAlso disp_IHPs.Count() = 1 Then
            saveX = 0
          ElseIf ihpNo = dispIHPrec.IHP_No AndAlso seqNo = dispIHPrec.Seq_No Then
            saveX = disp_IHPs.Count() - 1
          ElseIf ihpNo = dispIHPrec.IHP_No Then
            If saveX < 0 OrElse (saveX = 0 AndAlso ihpNo = 0) Then
              saveX = disp_IHPs.Count() - 1
            End If
          End If
        End If

      End With
    Next currX

    lv_IHPsList.ItemsSource = disp_IHPs
    ' With no rows or without NicNoc, nothing is selected and the detail grid is emptied and
    ' rebound.
    If disp_IHPs.Count > 0 AndAlso NA_Globals.UseNicNoc Then
      If UserAccess.GetAccess("tSI_IHPs") > NA3_Util.UserAccess_Type.NONE AndAlso StudentSelected() Then
        cmd_IHPDisplay.Visibility = Visibility.Visible
      Else
        cmd_IHPDisplay.Visibility = Visibility.Collapsed
      End If

      If saveX = -1 Then saveX = 0
      ' Resetting to -1 and then setting the index with prog_ctrl False lets the selection handler
      ' load the details even when the index is unchanged; any exception from it is ignored.
      lv_IHPsList.SelectedIndex = -1
      Try
        prog_ctrl = False
        lv_IHPsList.SelectedIndex = saveX
      Catch ex As Exception
      Finally
        prog_ctrl = saveCtrl
      End Try
    Else
      cmd_IHPDisplay.Visibility = Visibility.Collapsed
      disp_IHPDtls.Clear()
      dg_IHPs.ItemsSource = disp_IHPDtls
    End If

    ' Change shows only with permission and at least one row; Add is shown here only when
    ' permitted and the list is empty.
    If Not OK2ChangeIHPs() OrElse lv_IHPsList.Items.Count < 1 Then
      cmd_IHPChg.Visibility = Visibility.Collapsed
      If OK2ChangeIHPs() AndAlso lv_IHPsList.Items.Count = 0 Then
        cmd_IHPAdd.Visibility = Visibility.Visible
      End If
    Else
      cmd_IHPChg.Visibility = Visibility.Visible
    End If

  End Sub

  ''' <summary>
  ''' Reloads only when the student differs from the Static lastStudKey, and never during start-up
  ''' or shutdown; combo contents are built the first time cbo_IHP has fewer than two items.
  ''' </summary>
  Private Sub Fill_Tab_IHPs()
    Dim tmpLst As New Collection(Of String)
    Static lastStudKey As Integer = -1
    Static letterRptNdx As Integer = -1
    Dim sqlWhere As String

    If Not StartUp_Shutdown AndAlso lastStudKey <> cur_stud.Student_Key Then
      lastStudKey = cur_stud.Student_Key
      If cbo_IHP.Items.Count < 2 Then
        cbo_ShowIHPs.Items.Clear()
        CntrlHelpers.Add_cbo_Item(cbo_ShowIHPs, "Current IHPs only")
        CntrlHelpers.Add_cbo_Item(cbo_ShowIHPs, "This year's IHPs")
        CntrlHelpers.Add_cbo_Item(cbo_ShowIHPs, "IHPs history")
        ' The blank first entry gets key -1; Get_IHPNum returns index 0 or -1 directly and only
        ' reads keys from index 1 on.
        CntrlHelpers.Add_cbo_Item(cbo_IHP, "", -1)
        For currX As Integer = 0 To IHPsLst_All.Count - 1 Step 1
          CntrlHelpers.Add_cbo_Item(cbo_IHP, IHPsLst_All(currX).Text, IHPsLst_All(currX).Number)
        Next currX
        lv_IHPsList.ItemsSource = disp_IHPs
        dg_IHPs.ItemsSource = disp_IHPDtls

        disp_SL_CreatedBy = New dispSimpleList
        Generic.Load_NurseInits(disp_SL_CreatedBy, ProjStuf.NA_Users, True, False)
        dg_cbo_IHPCreatedBy.ItemsSource = disp_SL_CreatedBy

        If Not NA_Globals.UseNicNoc Then
          opt_IHPNicNoc.IsEnabled = False
          cmd_IHPDisplay.Visibility = Visibility.Collapsed
        End If

        sqlWhere = "FormLetter_Name IS Not Null"
        sqlWhere &= " And FormLetter_Type = 'EAPs'"
        If CurrentUser = UserType.Networked OrElse CurrentUser = UserType.Networked_WithBU Then
          sqlWhere = sqlWhere & " And School_No IN(999, " & allSchls.ListofActiveSchools & ")"
        End If
        sqlWhere &= " Order by FormLetter_Name, School_No"
        SharedFns.Load_col_from_Tbl(NA_Globals.DBType, tmpLst, "FormLetters", "School_No", "FormLetter_Name", sqlWhere, "000")

        ' Every EAP entry carries the FormLetter report index as its key.
        letterRptNdx = Open_IRpts.Get_Index("FormLetter")
        cbo_EAP.Items.Clear()
        For currX As Integer = 0 To tmpLst.Count - 1 Step 1
          CntrlHelpers.Add_cbo_Item(cbo_EAP, tmpLst(currX), letterRptNdx)
        Next currX

        tmpLst = Generic.GetCarePlanList()
        cbo_CarePlans.Items.Clear()
        For currX As Integer = 0 To tmpLst.Count - 1 Step 1
          CntrlHelpers.Add_cbo_Item(cbo_CarePlans, tmpLst(currX), -1)
        Next currX
      End If

      cur_stud.IHPz.Clear()
      cur_stud.IHPz.Get_IHPs(cur_stud.Student_Key)
      For currX As Integer = 0 To cur_stud.IHPz.Count - 1 Step 1
        With cur_stud.IHPz(currX)
          ' An EAP name stored on the student but missing from the combo is added at the top, so
          ' Fill_IHP can select it.
          If .IHP_No > 1000 Then
            Dim eapNdx As Integer = -1
            Dim currEAP As Integer = CntrlHelpers.Get_cbo_index(cbo_EAP, .IHP_Name, False, "-", True)
            If eapNdx = currEAP Then
              If cbo_EAP.Items.Count = 0 Then
                CntrlHelpers.Add_cbo_Item(cbo_EAP, .IHP_Name, letterRptNdx)
              Else
                CntrlHelpers.Insert_cbo_Item(cbo_EAP, 0, .IHP_Name, letterRptNdx)
              End If
            End If
          End If
        End With
      Next currX

      If OK2ChangeIHPs() Then cmd_IHPChg.Visibility = Visibility.Visible
      ' The load counts only if the first record belongs to the current student, and ShowSomeIHPs
      ' runs when the filter leaves the list empty; otherwise everything is cleared.
      If cur_stud.IHPz.Count > 0 AndAlso cur_stud.Student_Key = cur_stud.IHPz(0).Student_Key Then
        Fill_IHPslv()
        If lv_IHPsList.Items.Count = 0 Then ShowSomeIHPs()
      Else
        disp_IHPs.Clear()
        disp_IHPDtls.Clear()
        cur_stud.IHPz.Clear()
        If cur_stud.IHPz.Count = 0 Then
          Clear_Tab_IHPs()
        Else
          Fill_IHPslv()
        End If
        Set_Access_IHPs(False)
        If OK2ChangeIHPs() Then
          cmd_IHPAdd.Visibility = Visibility.Visible
          If disp_IHPDtls.Count > 0 Then
            cmd_IHPChg.Visibility = Visibility.Visible
          Else
            cmd_IHPChg.Visibility = Visibility.Collapsed
          End If
        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Returns a fresh IHP, not Nothing, when nothing is selected, so callers must test its keys
  ''' rather than test for null.
  ''' </summary>
  Private Function Get_CurrentIHP() As IHP
    Dim currNdx As Integer = Get_CurrentIHPIndex()

    If currNdx = -1 Then
      Return New IHP
    Else
      Return cur_stud.IHPz(currNdx)
    End If
  End Function
  ''' <summary>
  ''' Prefers the detail grid's selection over the list's and selects row 0 when neither has one.
  ''' The row is mapped to its index in cur_stud.IHPz, giving -1 when both collections are empty or
  ''' the mapping fails.
  ''' </summary>
  Private Function Get_CurrentIHPIndex() As Integer
    Dim currX As Integer = -1

    If disp_IHPDtls.Count > 0 Then
      currX = disp_IHPDtls.FirstSelectedIndex
      If currX = -1 Then
        currX = 0
        disp_IHPDtls(currX).IsSelected = True
      End If
      currX = disp_IHPDtls(currX).FindSourceIndex(cur_stud.IHPz)
    ElseIf disp_IHPs.Count > 0 Then
      currX = disp_IHPs.FirstSelectedIndex
      If currX = -1 Then
        currX = 0
        disp_IHPs(currX).IsSelected = True
      End If
      currX = disp_IHPs(currX).FindSourceIndex(cur_stud.IHPz)
    End If

    Return currX
  End Function

  ''' <summary>Gets the index of the selected IHP.</summary>
  ''' <returns>the index of the selected IHP, or -1</returns>
  Private Function Get_IHPIndex() As Integer
    Dim currX As Integer = -1

    If lv_IHPsList.SelectedIndex = -1 Then Return currX

    ' SelectedItem is cast to dispIHP because Fill_IHPslv binds disp_IHPs as the list's
    ' ItemsSource.
    currX = CType(lv_IHPsList.SelectedItem, dispIHP).FindSourceIndex(cur_stud.IHPz)
    Return currX
  End Function

  ''' <summary>
  ''' Returns -1 with no selection and 0 for the blank entry; from index 1 on it returns the item's
  ''' key, clamped so nothing below -1 comes back.
  ''' </summary>
  Private Function Get_IHPNum() As Integer
    Dim currX As Integer = cbo_IHP.SelectedIndex

    If currX > 0 Then
      currX = CntrlHelpers.Get_cbo_SelectedKey(cbo_IHP)
      If currX < -1 Then currX = -1
    End If

    Return currX
  End Function

  ''' <summary>
  ''' All five conditions must hold: write access, a school number other than 999, not an
  ''' administrator, NicNoc in use and a student selected.
  ''' </summary>
  Private Function OK2ChangeIHPs() As Boolean
    If UserAccess.GetAccess("tSI_IHPs") <> NA3_Util.UserAccess_Type.WRITE Then Return False
    If cur_stud.School_No = 999 Then Return False
    If NA_Globals.IsAdministrator Then Return False
    If Not NA_Globals.UseNicNoc Then Return False
    If Not StudentSelected() Then Return False

    Return True
  End Function

#End Region

  End Class
