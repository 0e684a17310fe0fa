Imports RenneFen.Generic
Partial Public Class StudentInfo
    Inherits System.Windows.Window
    'This file contains structure and functions pertaining to the Visits tab



    Private Sub Fill_Tab_Visits()           'fills the Visits tab
        Static first_time As Boolean = True     'flag for 1st time thru
        Static last_stud As Integer = -1        'last Student_Key for this routine
        ' Static locals keep their value between calls, so the tab reloads only when the student
        ' changes. Returning to the same student skips the reload. The starting value -1 forces a
        ' load on the first call.
        If last_stud <> cur_stud.Student_Key Then   'load data for new student only
            last_stud = cur_stud.Student_Key    'set the student key
            Try
                If first_time Then              'if this is 1st time thru
                    first_time = False          'turn off the flag
                    lv_Config_Set(lv_Visits, gv_Visits, "StudentInfo_lv_Visits")  'set the listview column config (display and width)
                    opt_Time_3.IsChecked = True     'set to show this year
                    ' This count is read before disp_Visits is cleared below, so it holds whatever
                    ' was there when this runs.
                    If disp_Visits.Count = 0 Then   'if no visits to show
                        opt_Time_5.IsChecked = True 'default to showing all visits
                    End If
                End If
                disp_Visits.Clear()             'clear the array of Visits to display
                cbo_IHPNames.Items.Clear()      'clear the IHP names combobox
                Try
                    Dim IHP_List As New NAV4_DBAcc.IHPs
                    ' Only the first IHP with a given name is added, so the combobox item carries
                    ' that IHP's IHP_No. The name match is case-sensitive.
                    Dim quick_list As New List(Of String)  'used to compile unique names
                    Dim ix As Integer = IHP_List.Get_IHPs(cur_stud.Student_Key)  'load all IHPs
                    ' The empty entry with value 0 is always at index 0, ahead of the names.
                    NAV4_DBAcc.CntrlHelpers.Add_cbo_Item(cbo_IHPNames, "", 0)      'add an empty row
                    ' If Get_IHPs returns 0 or less, the loop does not run and only the empty row
                    ' remains.
                    For n As Integer = 0 To ix - 1               'for each of those IHPs
                        If Not quick_list.Contains(IHP_List(n).IHP_Name) Then     'if the name isn't already in the list
                            quick_list.Add(IHP_List(n).IHP_Name)    'add the new name
                            NAV4_DBAcc.CntrlHelpers.Add_cbo_Item(cbo_IHPNames, IHP_List(n).IHP_Name, IHP_List(n).IHP_No)  'add the name to the combobox (demo changed - change name to num)
                        End If
                    Next n
                Catch ex As Exception
                    ' A failure here is only logged. The rest of the tab still fills, with the
                    ' combobox possibly partly loaded.
                    If uiTrace Then Logit.LogMulti("StudentInfo.Fill_Tab_Visits: Error loading IHPs - " & ex.Message)
                End Try

                'redisplay the time section
                If opt_Time_0.IsChecked = True Then
                    ' The handler is run again for the checked time option so the visit list
                    ' follows the new student. If no option is checked, no visits are reloaded.
                    opt_Time_Checked(opt_Time_0, New RoutedEventArgs)
                ElseIf opt_Time_1.IsChecked = True Then
                    opt_Time_Checked(opt_Time_1, New RoutedEventArgs)
                ElseIf opt_Time_2.IsChecked = True Then
                    opt_Time_Checked(opt_Time_2, New RoutedEventArgs)
                ElseIf opt_Time_3.IsChecked = True Then
                    opt_Time_Checked(opt_Time_3, New RoutedEventArgs)
                ElseIf opt_Time_4.IsChecked = True Then
                    opt_Time_Checked(opt_Time_4, New RoutedEventArgs)
                ElseIf opt_Time_5.IsChecked = True Then
                    opt_Time_Checked(opt_Time_5, New RoutedEventArgs)
                ElseIf opt_Time_6.IsChecked = True Then
                    opt_Time_Checked(opt_Time_6, New RoutedEventArgs)
                ElseIf opt_Time_7.IsChecked = True Then
                    opt_Time_Checked(opt_Time_7, New RoutedEventArgs)
                ElseIf opt_Time_8.IsChecked = True Then
                    opt_Time_Checked(opt_Time_8, New RoutedEventArgs)
                End If

                'use the editpermission to set the visibility
                If lv_Visits.Items.Count = 0 OrElse UserAccess.GetAccess("tCV") < NA3_Util.UserAccess_Type.READ Then
                    cmd_Visit_Detail.Visibility = Visibility.Collapsed
                Else : cmd_Visit_Detail.Visibility = Visibility.Visible
                End If
                'print is turned on by read permission
                cmd_Print.IsEnabled = cmd_Print.IsEnabled AndAlso UserAccess.GetAccess("tCV_Record") > NA3_Util.UserAccess_Type.NONE
            Catch ex As Exception
                'catch any errors here
                If uiTrace Then Logit.LogMulti("StudentInfo.Fill_Tab_Visits: Error filling fields on the StudentInfo.VISITS tab - " & ex.Message)
                last_stud = -1                  'allow a reload on the next call
            End Try
        End If
    End Sub
    Private Sub AddNew_IHP(ihpNo As Short, seqNo As Integer, nam As String)
        'add an IHP to the db collection and the listview
        Try
            Dim new_IHP As New NAV4_DBAcc.IHP           'create a new IHP record
            new_IHP.Student_Key = cur_stud.Student_Key  'linking data in the db
            new_IHP.IHP_No = ihpNo                      'specific number chosen by user
            new_IHP.Seq_No = seqNo                      'incrementing sequence number
            new_IHP.IHP_Name = nam                      'displayable name
            ' Date.Today has no time part, so FromDate and ChangeDate hold midnight of the current
            ' day.
            new_IHP.FromDate = Date.Today               'date info relating to when created
            new_IHP.Created_By = NA_Globals.NursesInitials
            new_IHP.Changed_By = NA_Globals.NursesInitials
            new_IHP.ChangeDate = Date.Today
            new_IHP.IsNew = True
            new_IHP.School_No = cur_stud.School_No      'set the school number
            ' Me("IHPz") is set to True before the collection is changed below.
            Me("IHPz") = True                       'turn off the existing update trigger
            cmd_IHPChg.Visibility = Visibility.Collapsed   'make the change button invis
            ' The new IHP always becomes the first item in cur_stud.IHPz.
            If cur_stud.IHPz.Count = 0 Then             'if no IHP records exist
                cur_stud.IHPz.Add(new_IHP)              'add the new IHP
            Else : cur_stud.IHPz.Insert(0, new_IHP)     'add to the collection
            End If
            Dim ix As Integer
            ' Index 0 of cbo_ShowIHPs means current IHPs only.
            If cbo_ShowIHPs.SelectedIndex = 0 Then  'if showing current only
                Me.Fill_IHPslv(new_IHP.IHP_No, new_IHP.Seq_No)   'reload the ihplist
                ix = 0                              'use the default of 0
            Else                                    'if showing extra
                cbo_ShowIHPs.SelectedIndex = 0      'select current
                ' The lookup first matches number and sequence, then number only, then falls back
                ' to 0.
                ix = disp_IHPs.FindIndex(new_IHP.IHP_No, new_IHP.Seq_No)  'find the index to the new item
                If ix = -1 Then                     'if it wasn't found
                    ix = disp_IHPs.FindIndex(new_IHP.IHP_No)   'look for just the name
                    If ix = -1 Then                 'if that wasn't found
                        ix = 0                      'use the default of 0
                    End If
                End If
            End If
            ' The selection is cleared first, so the new index below always counts as a change.
            lv_IHPsList.SelectedIndex = -1
            ' ix is checked against the list size because the list may hold fewer items than
            ' expected. With no items, nothing is selected.
            If ix > -1 And ix < lv_IHPsList.Items.Count Then   'if a valid index
                lv_IHPsList.SelectedIndex = ix      'force selection
                lv_IHPsList.ScrollIntoView(lv_IHPsList.Items(ix)) 'make sure the selection is visible
            Else        'if no available indicies
                If lv_IHPsList.Items.Count > 0 Then     'if we have items to show
                    lv_IHPsList.SelectedIndex = 0       'set to the first
                    lv_IHPsList.ScrollIntoView(lv_IHPsList.Items(0))  'and move to that
                End If
            End If
            ' The Finally block below puts prog_ctrl back to toggle_save, even when an error is
            ' raised.
            Dim toggle_save As Boolean = prog_ctrl
            Try
                ' Other handlers can check prog_ctrl to skip their own work while these controls
                ' are changed by code.
                prog_ctrl = True    'don't let other changes happen
                Set_Access_IHPs(False)  'set the IHP controls to read only to keep from screwing up the db
                If OK2ChangeIHPs() Then              'if user has write permission, allow display to change
                    If NA_Globals.UseNicNoc Then
                        cmd_IHPAdd.Visibility = Visibility.Visible      'turn on the change settings
                        opt_IHPNicNoc.IsEnabled = True
                    End If
                    opt_EAPFreeForm.IsEnabled = True
                End If
            Catch ex As Exception
                If uiTrace Then Logit.LogMulti("StudentInfo.cmd_IHPAdd_Click: Error - " & ex.Message)
            Finally
                prog_ctrl = toggle_save
            End Try
            cmd_IHPChg.Visibility = Visibility.Collapsed   'make the change button invis
            ' The NicNoc option uses the cbo_IHP entry. Otherwise the free-form EAP entry is used
            ' and turned on so the new plan can be typed.
            If opt_IHPNicNoc.IsChecked Then
                If cbo_IHP.IsReadOnly Then NAV4_DBAcc.CntrlHelpers.cbo_IsReadOnly(cbo_IHP, False)    'make sure divider is chgd also
                ' SelectedIndex -1 clears the entry so the user starts from a blank field.
                cbo_IHP.SelectedIndex = -1
                cbo_IHP.Focus()
            Else
                If opt_EAPFreeForm.IsChecked = False Then opt_EAPFreeForm.IsChecked = True     'make sure add is allowed
                If cbo_EAP.IsReadOnly Then NAV4_DBAcc.CntrlHelpers.cbo_IsReadOnly(cbo_EAP, False)    'make sure divider is chgd also
                cbo_EAP.SelectedIndex = -1
                cbo_EAP.Focus()
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.logIt Or NAV4_DBAcc.Error_Handler.ErrActions.Alert,
                                          235520,
                                          "Error creating a new IHP/EAP record for this student.",
                                          ex,
                                          "No remedy is available.",
                                          "StudentInfo:AddNew_IHP")
            ' errhdlr decides whether to rethrow. Throw with no argument keeps the original stack
            ' trace.
            If rethrow Then Throw
        End Try
    End Sub


End Class
