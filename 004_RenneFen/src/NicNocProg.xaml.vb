Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

''' <summary>
''' The Tag grammar used throughout is a level digit (0 diagnosis, 1 outcome, 2 indicator, 3
''' intervention, 4 activity) followed by space-separated numbers down to the node itself, so '3 12
''' 345 6540' is intervention 6540 under outcome 345 of diagnosis 12. A trailing ' +' marks a 'Click
''' here to show all' placeholder, ' -' the same node after it has been filled with choices, and '
''' !' a choice that is not yet in the IHP. With Option Compare Text, = and Select Case on these
''' strings ignore case, while String methods such as StartsWith, EndsWith and Contains keep their
''' own comparison rules.
''' </summary>
Public Class NicNocProg

    ''' <summary>
    ''' These hold the last window position and size, kept by the LocationChanged and SizeChanged
    ''' handlers and written under the key 'NicNocProg' when the window closes.
    ''' </summary>
    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0
    Private lastHt As Integer = 0
    Private lastWid As Integer = 0

    ''' <summary>
    ''' This is the editing permission as set by the caller; Loaded clears it for an administrative
    ''' window, and Set_Access shows or hides the edit controls from it.
    ''' </summary>
    Private lclCanEdit As Boolean = False
    Private lclIsAdmin As Boolean = False
    Private lclCallingForm As Window = Nothing

    ''' <summary>
    ''' This is True while the window is being built and during programmatic changes to check boxes
    ''' and combo boxes. Every Checked, Unchecked and SelectionChanged handler returns at once while
    ''' it is set, so only user actions act. Loaded clears it in its Finally block.
    ''' </summary>
    Private prog_ctrl As Boolean = True

    ''' <summary>
    ''' Flag k being Y opens the nodes of level k-1 so that their level-k children show:
    ''' BuildTree_Allnodes reads index 1 for diagnoses, 2 for outcomes and 4 for interventions.
    ''' Loaded and chk_Collapse_Changed keep the string as a run of Y's followed by N's.
    ''' </summary>
    Private ShowLvl As String = "YNNNN"     'First char is the 'Diagnosis', the second is the 'Outcome', etc.
    '                                                 Y = expand, N = collapse
    Private studRec As New Student
    Private NN_Prog As New NNLinks
    ''' <summary>
    ''' This is the IHP being edited, as handed in through IHPRec; every add, remove and level
    ''' change is made on its NicNocs.
    ''' </summary>
    Private cur_IHP As New IHP
    ''' <summary>
    ''' This copy is taken when IHPRec is set; Cancel puts its NicNocs back into cur_IHP.
    ''' </summary>
    Private orig_IHP As New IHP
    ''' <summary>
    ''' Fill_Indicators reads this to fill the three indicator combo boxes.
    ''' </summary>
    Private NOC_Scls As New NOC_Scales      'The NOC scales and their response levels

    ''' <summary>
    ''' SetWindow is called with the same 'NicNocProg' key that the Closing handler passes to
    ''' SetWindowValues.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetWindow("NicNocProg", Me)
    End Sub

    ''' <summary>
    ''' This persists the position and size last captured by Form_LocationChanged and
    ''' Form_SizeChanged, not values read from the window at closing time.
    ''' </summary>
    Private Sub NicNocProg_Closing(sender As Object, EventArgs As CancelEventArgs) Handles Me.Closing
        SetWindowValues("NicNocProg", lastHt, lastWid, lastTop, lastLeft)

    End Sub
    ''' <summary>
    ''' The handler fills the header fields, turns ShowLvl into the level check boxes, builds the
    ''' tree and applies edit access. prog_ctrl is still True from construction, so none of the
    ''' control changes made here reach their event handlers.
    ''' </summary>
    Private Sub NicNocProg_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            Me.Cursor = Cursors.Wait

            If cur_IHP.IHP_Name.Trim.Length > 0 Then
                Title = "IHP: " & cur_IHP.IHP_Name
            Else
                Title = "IHP NIC/NOC Progression"
            End If

            txt_IHPName.Text = cur_IHP.IHP_Name

            ' Dates not later than the cutoff in the code are treated as unset and shown blank;
            ' later dates show as month, two-digit day and two-digit year.
            If cur_IHP.FromDate > #1/3/1900# Then _
                    txt_StartDate.Text = cur_IHP.FromDate.ToString("M/dd/yy") _
                  Else _
                    txt_StartDate.Text = ""

            If cur_IHP.ToDate > #1/3/1900# Then _
                    txt_StopDate.Text = cur_IHP.ToDate.ToString("M/dd/yy") _
                  Else _
                    txt_StopDate.Text = ""

            DisplayInfo.Text = "Select a Diagnosis to start the NIC/NOC progression."

            ' Setting IsChecked fires chk_ShowCodes_Checked, which returns because prog_ctrl is
            ' set. BuildTree_Allnodes later reads this box to decide whether codes prefix the
            ' headers, so the box must be set before the tree is built.
            chk_ShowCodes.IsChecked = My.Settings.NicNocProg_ShowCodes

            ' The loop walks the five flags so that, once an N is met, every later flag becomes N
            ' and its box is unchecked. An invalid character takes the value of the run it sits
            ' in. For 'YNYNN': index 0 matches and checks chk_Diagnosis; index 1 switches lastVal
            ' to N; index 2's Y is rewritten to N and saved; the result is 'YNNNN' with only
            ' chk_Diagnosis checked.
            Dim lastVal As String = "Y"
            For ix As Integer = 0 To 4
                ' 'YN'.Contains is an ordinal test, so a lower-case letter counts as invalid and
                ' is rewritten with the current lastVal.
                If "YN".Contains(ShowLvl.Substring(ix, 1)) Then
                    ' A mismatch is either the first N after the Y run or a Y after an N, which
                    ' must be forced to N; in both cases the level's box ends unchecked.
                    If ShowLvl.Substring(ix, 1) <> lastVal Then
                        If lastVal = "Y" Then
                            lastVal = "N"
                        Else
                            ShowLvl = RepChar(ShowLvl, ix, "N"c)
                            My.Settings.NicNocProg_ShowLvl = ShowLvl
                        End If
                        Select Case ix
                            Case 0
                                chk_Diagnosis.IsChecked = False
                            Case 1
                                chk_Outcome.IsChecked = False
                            Case 2
                                chk_Indicator.IsChecked = False
                            Case 3
                                chk_Intervention.IsChecked = False
                            Case 4
                                chk_Activity.IsChecked = False
                        End Select
                    Else
                        ' When the flag agrees with the run so far, its box is checked while still
                        ' inside the Y run and unchecked after it.
                        Select Case ix
                            Case 0
                                chk_Diagnosis.IsChecked = (lastVal = "Y")
                            Case 1
                                chk_Outcome.IsChecked = (lastVal = "Y")
                            Case 2
                                chk_Indicator.IsChecked = (lastVal = "Y")
                            Case 3
                                chk_Intervention.IsChecked = (lastVal = "Y")
                            Case 4
                                chk_Activity.IsChecked = (lastVal = "Y")
                        End Select
                    End If
                Else
                    ' An invalid character is replaced by the current run value, which is
                    ' persisted and shown in the box.
                    Dim setting As Boolean = (lastVal = "Y")
                    ShowLvl = RepChar(ShowLvl, ix, If(setting, "Y"c, "N"c))
                    My.Settings.NicNocProg_ShowLvl = ShowLvl
                    Select Case ix
                        Case 0
                            chk_Diagnosis.IsChecked = setting
                        Case 1
                            chk_Outcome.IsChecked = setting
                        Case 2
                            chk_Indicator.IsChecked = setting
                        Case 3
                            chk_Intervention.IsChecked = setting
                        Case 4
                            chk_Activity.IsChecked = setting
                    End Select
                End If
            Next

            ' An administrative window is always read-only, whatever CanEdit was set to, so
            ' isAdministrative has to be set before the window loads for this to apply.
            lclCanEdit = lclCanEdit AndAlso Not lclIsAdmin

            ' With empty tags, Add and Remove beep until a node is selected.
            cmd_AddItem.Tag = ""
            cmd_RemoveItem.Tag = ""

            cmd_AddItem.IsEnabled = False
            cmd_RemoveItem.IsEnabled = False

            ' The current-level text and the three scale labels take the indicator colour so that
            ' they match indicator nodes in the tree.
            tb_CurInd.Foreground = tb_Clr_Indicator.Foreground
            lbl_Scales_0.Foreground = tb_Clr_Indicator.Foreground
            lbl_Scales_1.Foreground = tb_Clr_Indicator.Foreground
            lbl_Scales_2.Foreground = tb_Clr_Indicator.Foreground

            cmd_AddItem.Tag = ""
            cmd_RemoveItem.Tag = ""

            cmd_AddItem.IsEnabled = False
            cmd_RemoveItem.IsEnabled = False

            ' The tree is built after ShowLvl and chk_ShowCodes are settled, because node
            ' expansion and header text are taken from them.
            BuildTree_Allnodes()

            ' Set_Access applies lclCanEdit as reduced by the administrative check above.
            Set_Access()

        Catch ex As Exception
            ' Errors here are only logged, and only when uiTrace is set; the window still opens
            ' with whatever was filled before the failure.
            If uiTrace Then Logit.LogMulti("NicNocProg.NicNocProg_Load: Error - " & ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
            ' From here on, user changes to check boxes and combo boxes are acted on.
            prog_ctrl = False
        End Try
    End Sub

    Public Property CallingForm() As Window
        Get
            Return lclCallingForm
        End Get
        Set(value As Window)
            lclCallingForm = value
        End Set
    End Property

    ''' <summary>
    ''' A change made before the window has loaded is only stored, and Loaded applies it through
    ''' Set_Access. After loading, a change to True re-applies access at once, while a change to
    ''' False is only stored.
    ''' </summary>
    Public Property CanEdit() As Boolean
        Get
            Return lclCanEdit
        End Get
        Set(ByVal value As Boolean)
            If lclCanEdit = value Then Exit Property

            lclCanEdit = value
            If Not prog_ctrl AndAlso lclCanEdit Then
                Set_Access()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The IHP is identified as 'Student_Key-IHP_No-Seq_No', for example 1234-2-1; Remote_Cmd
    ''' returns the same string.
    ''' </summary>
    Public ReadOnly Property IHP_ID() As String
        Get
            Return cur_IHP.Student_Key.ToString & "-" & cur_IHP.IHP_No.ToString & "-" & cur_IHP.Seq_No.ToString
        End Get
    End Property

    ''' <summary>
    ''' Setting this keeps the value for editing and a copy from IHPs.Copy as the Cancel baseline.
    ''' It must therefore be set before the window loads and before any edits.
    ''' </summary>
    Public Property IHPRec() As IHP
        Get
            Return cur_IHP
        End Get
        Set(ByVal value As IHP)
            cur_IHP = value
            orig_IHP = IHPs.Copy(cur_IHP)
        End Set
    End Property

    ''' <summary>
    ''' This switches Get_All_NN_Items to the administrative diagnosis list and, once Loaded runs,
    ''' forces the window read-only.
    ''' </summary>
    Public Property isAdministrative() As Boolean
        Get
            Return lclIsAdmin
        End Get
        Set(ByVal value As Boolean)
            lclIsAdmin = value
        End Set
    End Property

    ''' <summary>
    ''' Other code can drive the window through this property. Assigning 'CANCEL' or 'FINISH', in
    ''' any case, runs the same handler as the matching button, and any other value is ignored.
    ''' Reading it returns IHP_ID.
    ''' </summary>
    Public Property Remote_Cmd() As String
        Get
            Return Me.IHP_ID
        End Get
        Set(ByVal value As String)
            Dim input As String = value.ToUpper
            Select Case input
                Case "CANCEL"
                    cmd_Cancel_Click("Remote_Cmd", New RoutedEventArgs)
                Case "FINISH"
                    cmd_Finished_Click("Remote_Cmd", New RoutedEventArgs)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' This is the student record whose 'IHPz' entry the edit handlers set.
    ''' </summary>
    Public Property Student_Rec() As Student
        Get
            Return studRec
        End Get
        Set(ByVal value As Student)
            studRec = value
        End Set
    End Property

    ''' <summary>
    ''' Mod 10000 limits the stored values to four digits before they are saved. Mod keeps the sign,
    ''' so a negative off-screen position stays negative (-10250 becomes -250). The Double result is
    ''' converted to Integer on assignment.
    ''' </summary>
    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub
    ''' <summary>
    ''' The same four-digit limit as for the position is applied to the rendered ActualHeight and
    ''' ActualWidth.
    ''' </summary>
    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    ''' <summary>
    ''' The handler adds the selected '!' choice to the model, then swaps its entry in the choice
    ''' list for a real node. The button's Tag holds the selected node's Tag, such as '2 12 345 7
    ''' !'. The code strips the '!', reads the last number as the new item's number (7) and uses
    ''' Get_Location to find the parent objects.
    ''' </summary>
    Private Sub cmd_AddItem_Click(sender As Object, e As RoutedEventArgs) Handles cmd_AddItem.Click
        ' A missing or empty Tag means nothing addable is selected or the last action cleared it;
        ' each rejected case beeps and leaves the model untouched.
        If cmd_AddItem.Tag Is Nothing Then
            SoundBeep()
            Exit Sub
        End If

        Dim prog As String = cmd_AddItem.Tag.ToString.Trim
        If prog.Length = 0 Then
            SoundBeep()
            Exit Sub
        End If

        ' '2 12 345 7 !' becomes '2 12 345 7', which is the Tag the real node will get.
        prog = prog.Replace("!", "").Trim
        Dim ix As Integer = prog.LastIndexOf(" "c)
        If ix = -1 Then
            SoundBeep()
            Exit Sub
        End If

        ' Prefixing '0' means an empty tail is read as '0' rather than as an empty string, and any
        ' number below 1 is rejected.
        Dim num As Integer = ParseInt("0" & prog.Substring(ix).Trim, -1)
        If num < 1 Then
            SoundBeep()
            Exit Sub
        End If

        ' The new item is not in the model yet, so only the parent positions are found: for '1 12
        ' 345' the result is {position of diagnosis 12, -1}. Each case below checks those
        ' positions against the current counts before adding.
        Dim diag_ix As List(Of Integer) = Get_Location(cur_IHP, prog)

        Select Case prog.Substring(0, 1)
            Case "0" 'A diagnosis
                ' A new diagnosis needs no parent lookup; it copies the three key fields of the
                ' IHP so that the row belongs to this IHP.
                Dim nn_rec As New IHP_NicNoc
                nn_rec.Student_Key = cur_IHP.Student_Key
                nn_rec.IHP_No = cur_IHP.IHP_No
                nn_rec.Seq_No = cur_IHP.Seq_No
                nn_rec.Diagnosis_No = num
                cur_IHP.NicNocs.Add(nn_rec)

            Case "1" 'An Outcome
                ' Slot 0 is the diagnosis position from Get_Location; -1 means no diagnosis with
                ' that number is in the model, so nothing is added.
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count Then
                    Dim outc_rec As New Outcome
                    outc_rec.Outcome_No = num
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes.Add(outc_rec)
                End If

            Case "2" 'An Indicator
                ' Indicators and interventions both hang off an outcome, so they need valid
                ' diagnosis and outcome positions.
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count _
                        AndAlso diag_ix(1) >= 0 AndAlso diag_ix(1) < cur_IHP.NicNocs(diag_ix(0)).Outcomes.Count Then
                    Dim ind_itm As New Indicator
                    ind_itm.Indicator_No = num
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Indicators.Add(ind_itm)
                End If

            Case "3" 'An Intervention
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count _
                        AndAlso diag_ix(1) >= 0 AndAlso diag_ix(1) < cur_IHP.NicNocs(diag_ix(0)).Outcomes.Count Then
                    Dim intv_itm As New Intervention
                    intv_itm.Intervention_No = num
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions.Add(intv_itm)
                End If

            Case "4" 'An activity
                ' An activity is stored only as its number, in the Activities list of its
                ' intervention.
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count _
                        AndAlso diag_ix(1) >= 0 AndAlso diag_ix(1) < cur_IHP.NicNocs(diag_ix(0)).Outcomes.Count _
                        AndAlso diag_ix(2) >= 0 AndAlso diag_ix(2) < cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions.Count Then
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions(diag_ix(2)).Activities.Add(num)
                End If

            Case Else
                SoundBeep()
                Exit Sub

        End Select

        ' The order matters. Remove_Node drops the '!' choice, whose tag starts with prog, and
        ' then Insert_Node adds a real node whose Tag equals prog. If the real node were inserted
        ' first, Remove_Node would meet it by exact match before reaching the choice list and
        ' would delete it instead.
        Remove_Node(prog)
        cur_IHP.NicNocs.Modified = True
        studRec.Modified("IHPz") = False
        Insert_Node(prog, num)

        ' The tags are cleared and both buttons disabled because the selected node no longer
        ' exists; a repeated click or double-click then beeps instead of adding twice.
        cmd_AddItem.IsEnabled = False
        cmd_RemoveItem.IsEnabled = False
        cmd_AddItem.Tag = ""
        cmd_RemoveItem.Tag = ""

    End Sub
    ''' <summary>
    ''' The handler discards edits by putting back the NicNocs captured when IHPRec was set and
    ''' clearing the modified flags, then closes; nothing is written to the database.
    ''' </summary>
    Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Cancel.Click
        studRec.Modified("IHPz") = False
        cur_IHP.NicNocs = orig_IHP.NicNocs
        cur_IHP.NicNocs.Modified = False
        Me.Close()

    End Sub
    ''' <summary>
    ''' The handler saves only when the window is editable and the NicNocs were changed; otherwise
    ''' it just closes. Before saving, it stamps the IHP with the nurse's initials and today's date.
    ''' </summary>
    Private Sub cmd_Finished_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Finished.Click
        If lclCanEdit Then
            With cur_IHP
                If .NicNocs.Modified Then
                    .Changed_By = NA_Globals.NursesInitials
                    .ChangeDate = Date.Today
                    Try
                        Dim ihp_data As New IHPs
                        ihp_data.DB_UpdRec(cur_IHP)
                    Catch ex As Exception
                        ' HandleError logs the error and shows the message, and its return value
                        ' decides whether the exception is rethrown. If it is not rethrown, the
                        ' lines below still clear the modified flags and the window closes.
                        rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ErrLogAndUsrMsg, 235561,
                                                      "Error saving IHP record data.", ex, "No remedy is available.",
                                                      "NicNocProg:cmd_Finished_Click")
                        If rethrow Then
                            Throw
                        End If
                    End Try
                    studRec.Modified("IHPz") = False
                    cur_IHP.NicNocs.Modified = False
                End If
            End With
        End If

        Me.Close()

    End Sub
    ''' <summary>
    ''' Pending edits are saved first so the report reads them from the database. A failed save is
    ''' logged when uiTrace is set, shown to the user, and the report is not printed.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Print.Click
        Dim rpt As GenericReport = Nothing

        ' Because ct is Static, one criteria object is reused across clicks; Clear empties it each
        ' time, so only this IHP's three keys remain.
        Static ct As RptCriteria = Nothing

        Try
            'Save everything first
            If cur_IHP.NicNocs.Modified Then
                Dim dbIHPs As New IHPs
                dbIHPs.DB_UpdRec(cur_IHP)
                cur_IHP.NicNocs.Modified = False
            End If
        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("NicNocProg.cmd_Print_Click: Error - " & ex.Message)
            End If
            MessageBox.Show("Error saving IHP record data. The report was not printed." & CRLF & ex.Message,
                            "IHP", MessageBoxButton.OK, MessageBoxImage.Error)
            Exit Sub
        End Try

        ' The report is looked up by name, and NameAddr carries the codes check box to it as
        ' 'Show' or 'Don't Show'. IsChecked is a Nullable(Of Boolean), and a Nothing value takes
        ' the Else branch.
        rpt = clsRptList.Get_RptByName("IHPs")
        If chk_ShowCodes.IsChecked Then
            rpt.NameAddr = "Show"
        Else
            rpt.NameAddr = "Don't Show"
        End If

        rpt.Title = "IHP: " & cur_IHP.IHP_Name

        If ct Is Nothing Then
            ct = New RptCriteria
        End If
        ct.Clear()

        ' Three numeric column criteria on the IHPs table, with sort orders 1 to 3, restrict the
        ' report to this student key, IHP number and sequence number. Each sqlItem is numbered
        ' with the criteria count at the moment it is made, so the three get 0, 1 and 2.
        Dim rptItem As New sqlItem(ct.Count)
        rptItem.Type = sqlItem.sqlItemType.colm
        rptItem.Level = 1
        rptItem.DataType = sqlItem.sqlItemDataType.numeric
        rptItem.DataLength = 1
        rptItem.DisplayText = "Student Key"
        rptItem.TableName = "IHPs"
        rptItem.ColumnName = "Student_Key"
        rptItem.Comparators = "=<>-^&|~"
        rptItem.Translate = False
        rptItem.SortOrder = 1
        rptItem.DataSelected = cur_IHP.Student_Key.ToString
        ct.Add(rptItem)

        rptItem = New sqlItem(ct.Count)
        rptItem.Type = sqlItem.sqlItemType.colm
        rptItem.Level = 1
        rptItem.DataType = sqlItem.sqlItemDataType.numeric
        rptItem.DataLength = 1
        rptItem.DisplayText = "IHP Number"
        rptItem.TableName = "IHPs"
        rptItem.ColumnName = "IHP_No"
        rptItem.Comparators = "=<>-^&|~"
        rptItem.Translate = False
        rptItem.SortOrder = 2
        rptItem.DataSelected = cur_IHP.IHP_No.ToString
        ct.Add(rptItem)

        rptItem = New sqlItem(ct.Count)
        rptItem.Type = sqlItem.sqlItemType.colm
        rptItem.Level = 1
        rptItem.DataType = sqlItem.sqlItemDataType.numeric
        rptItem.DataLength = 1
        rptItem.DisplayText = "Sequence Number"
        rptItem.TableName = "IHPs"
        rptItem.ColumnName = "Seq_No"
        rptItem.Comparators = "=<>-^&|~"
        rptItem.Translate = False
        rptItem.SortOrder = 3
        rptItem.DataSelected = cur_IHP.Seq_No.ToString
        ct.Add(rptItem)

        ' The select clause is reset from the report's stored select string before PrepareReport
        ' combines it with the criteria; only a report that prepares is recorded as open and
        ' submitted for the student.
        rpt.sqlClause_Select = rpt.Select_String
        If PrepareReport(rpt, ct) Then
            Open_IRpts.Add(rpt)
            clsRptList.Submit(rpt.KeyName, cur_IHP.Student_Key)
        End If

    End Sub
    ''' <summary>
    ''' This takes the same path as the Delete key in the tree, driven by cmd_RemoveItem.Tag.
    ''' </summary>
    Private Sub cmd_RemoveItem_Click(sender As Object, e As RoutedEventArgs) Handles cmd_RemoveItem.Click
        DeleteItem()

    End Sub

    Private Sub cbo_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) _
                                     Handles cbo_Scales_0.PreviewTextInput,
                                             cbo_Scales_1.PreviewTextInput,
                                             cbo_Scales_2.PreviewTextInput
        chk_cbo_Input(sender, e)
    End Sub
    ''' <summary>
    ''' ResolveControlIndex gives the position of the combo that got focus, and -1 stops the
    ''' handler. Position 0 is the current level, 1 the level to maintain and 2 the level to attain,
    ''' and each picks its own help text.
    ''' </summary>
    Private Sub cbo_Scales_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
                                 Handles cbo_Scales_0.GotFocus,
                                         cbo_Scales_1.GotFocus,
                                         cbo_Scales_2.GotFocus
        Dim cbo As ComboBox = Nothing
        Dim cbo_ix As Integer = Share_Rpts.ResolveControlIndex(eventSender, cbo)
        If cbo_ix = -1 Then Exit Sub

        Dim msg As String
        Select Case cbo_ix
            Case 0
                msg = "This allows specifying an indicator measure for the student's current condition."
            Case 1
                msg = "This allows specifying an indicator measure that should be maintained."
            Case 2
                msg = "This allows specifying an indicator measure that should be attained."
            Case Else
                msg = ""
        End Select
        DisplayInfo.Text = msg

    End Sub
    ''' <summary>
    ''' e.Handled stops the event from travelling further. Changes made while prog_ctrl is set, such
    ''' as Fill_Indicators clearing and refilling the lists, are not written to the indicator; nor
    ''' are changes in combos marked IsReadOnly.
    ''' </summary>
    Private Sub cbo_Scales_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
                                            Handles cbo_Scales_0.SelectionChanged,
                                                    cbo_Scales_1.SelectionChanged,
                                                    cbo_Scales_2.SelectionChanged
        e.Handled = True
        If prog_ctrl Then Exit Sub

        Dim cbo As ComboBox = Nothing
        Dim cbo_ix As Integer = Share_Rpts.ResolveControlIndex(sender, cbo)
        If cbo_ix = -1 OrElse cbo.IsReadOnly Then Exit Sub

        Update_Ind_Result(cbo_ix)

    End Sub

    ''' <summary>
    ''' The method applies one level check box. Index 1 opens or closes diagnoses, 2 and 3 open or
    ''' close outcomes, 4 opens or closes the children of outcomes (interventions and their
    ''' siblings), and 0 changes no nodes. It then updates ShowLvl so that a checked level also
    ''' checks every level above it and an unchecked level unchecks every level below, and saves
    ''' ShowLvl to the settings.
    ''' </summary>
    Private Sub chk_Collapse_Changed(isChkd As Boolean, index As Integer)
        ' This Static re-entry guard is shared by all calls. It blocks a nested call only during
        ' the expansion pass, because it is released before the parent and child cascade below.
        Static InChkChk As Boolean

        If prog_ctrl Then Exit Sub
        If InChkChk Then
            Exit Sub
        End If

        InChkChk = True
        ' prog_ctrl is False here, because the method returns otherwise; it goes back to this
        ' value after each temporary raise.
        Dim wasInProgCntrl As Boolean = prog_ctrl
        Try
            Me.Cursor = Cursors.Wait

            For Each diag As TreeViewItem In tv_NNProg.Items
                If index = 1 Then
                    ' Tags ending in '+' or '-' are placeholders and choice lists; they are always
                    ' collapsed here, so a level box never opens a list of choices.
                    If diag.Tag.ToString.EndsWith("-"c) OrElse
                            diag.Tag.ToString.EndsWith("+"c) Then
                        diag.IsExpanded = False
                    Else
                        diag.IsExpanded = isChkd
                    End If
                Else

                    For Each outc As TreeViewItem In diag.Items
                        If index = 2 OrElse
                                index = 3 Then
                            If outc.Tag.ToString.EndsWith("-"c) OrElse
                                    outc.Tag.ToString.EndsWith("+"c) Then
                                outc.IsExpanded = False
                            Else
                                outc.IsExpanded = isChkd
                            End If
                        ElseIf index = 4 Then
                            For Each sub_tvn As TreeViewItem In outc.Items
                                If sub_tvn.Tag.ToString.EndsWith("-"c) OrElse
                                        sub_tvn.Tag.ToString.EndsWith("+"c) Then
                                    sub_tvn.IsExpanded = False
                                Else
                                    sub_tvn.IsExpanded = isChkd
                                End If
                            Next
                        End If
                    Next

                End If
            Next

            ' Indicators and interventions are both children of outcome nodes, so one expansion
            ' shows both. The other box is set to match while prog_ctrl is raised, so its handler
            ' does not run a second pass, and its ShowLvl flag is set directly.
            If index = 2 Then
                ShowLvl = RepChar(ShowLvl, 3, If(isChkd, "Y"c, "N"c))
                prog_ctrl = True
                chk_Intervention.IsChecked = isChkd
            ElseIf index = 3 Then
                ShowLvl = RepChar(ShowLvl, 2, If(isChkd, "Y"c, "N"c))
                prog_ctrl = True
                chk_Indicator.IsChecked = isChkd
            End If

            prog_ctrl = wasInProgCntrl

            ' This records the level's own flag; together with the cascade below, it keeps ShowLvl
            ' as a run of Y's followed by N's.
            ShowLvl = RepChar(ShowLvl, index, If(isChkd, "Y"c, "N"c))

            ' The guard is released before the cascade. A box changed below raises its Checked or
            ' Unchecked handler, which runs a full nested pass for that level and cascades
            ' further. Checking Activity from 'YNNNN' checks Intervention; that nested pass sets
            ' Indicator silently and checks Outcome, whose own pass opens the diagnoses, ending at
            ' 'YYYYY'.
            InChkChk = False
            If isChkd Then
                ' Make sure the 'parents' are set to Yes
                For ix As Integer = index - 1 To 0 Step -1
                    If ShowLvl.Substring(ix, 1) = "N" Then
                        ShowLvl = RepChar(ShowLvl, ix, "Y"c)
                        Select Case ix
                            Case 0
                                chk_Diagnosis.IsChecked = True
                            Case 1
                                chk_Outcome.IsChecked = True
                            Case 2
                                chk_Indicator.IsChecked = True
                            Case 3
                                chk_Intervention.IsChecked = True
                            Case 4
                                chk_Activity.IsChecked = True
                        End Select
                    End If
                Next
            Else
                ' Make sure the 'children' are set to No
                For ix As Integer = index + 1 To 4
                    If ShowLvl.Substring(ix, 1) = "Y" Then
                        ShowLvl = RepChar(ShowLvl, ix, "N"c)
                        Select Case ix
                            Case 0
                                chk_Diagnosis.IsChecked = False
                            Case 1
                                chk_Outcome.IsChecked = False
                            Case 2
                                chk_Indicator.IsChecked = False
                            Case 3
                                chk_Intervention.IsChecked = False
                            Case 4
                                chk_Activity.IsChecked = False
                        End Select
                    End If
                Next
            End If

            My.Settings.NicNocProg_ShowLvl = ShowLvl
        Catch ex As Exception
            ' Errors go to HandleError, whose result decides whether to rethrow; the Finally block
            ' restores the cursor, prog_ctrl and the guard either way.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ErrLogAndUsrMsg, 235364,
                                          "Error expanding/collapsing IHP list (" & index.ToString & ").", ex,
                                          "No remedy is available.", "NicNocProg:chk_Collapse_Changed")
            If rethrow Then
                Throw
            End If
        Finally
            Me.Cursor = Cursors.Arrow
            prog_ctrl = wasInProgCntrl
            InChkChk = False
        End Try
    End Sub
    ''' <summary>
    ''' The box's name is mapped to its level index in ShowLvl (0 Diagnosis to 4 Activity) and
    ''' applied as checked; a box with any other name is ignored. Under Option Compare Text, the
    ''' name match ignores case.
    ''' </summary>
    Private Sub chk_Collapse_Checked(sender As Object, e As RoutedEventArgs) _
                                     Handles chk_Activity.Checked, chk_Diagnosis.Checked, chk_Indicator.Checked,
                                             chk_Intervention.Checked, chk_Outcome.Checked
        If prog_ctrl Then Exit Sub

        Dim collapse_ix As Integer
        Select Case CType(sender, CheckBox).Name
            Case "chk_Diagnosis"
                collapse_ix = 0
            Case "chk_Outcome"
                collapse_ix = 1
            Case "chk_Indicator"
                collapse_ix = 2
            Case "chk_Intervention"
                collapse_ix = 3
            Case "chk_Activity"
                collapse_ix = 4
            Case Else
                Exit Sub
        End Select

        chk_Collapse_Changed(True, collapse_ix)

    End Sub
    Private Sub chk_Collapse_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
                                    Handles chk_Activity.GotFocus, chk_Diagnosis.GotFocus,
                                            chk_Indicator.GotFocus, chk_Intervention.GotFocus,
                                            chk_Outcome.GotFocus
        DisplayInfo.Text = "Specify whether these items should be displayed (unchecked) or not (checked)."

    End Sub
    ''' <summary>
    ''' The same name-to-level mapping as chk_Collapse_Checked is used here, applied as unchecked.
    ''' </summary>
    Private Sub chk_Collapse_Unchecked(sender As Object, e As RoutedEventArgs) _
                                       Handles chk_Activity.Unchecked, chk_Diagnosis.Unchecked, chk_Indicator.Unchecked,
                                               chk_Intervention.Unchecked, chk_Outcome.Unchecked
        If prog_ctrl Then Exit Sub

        Dim collapse_ix As Integer
        Select Case CType(sender, CheckBox).Name
            Case "chk_Diagnosis"
                collapse_ix = 0
            Case "chk_Outcome"
                collapse_ix = 1
            Case "chk_Indicator"
                collapse_ix = 2
            Case "chk_Intervention"
                collapse_ix = 3
            Case "chk_Activity"
                collapse_ix = 4
            Case Else
                Exit Sub
        End Select

        chk_Collapse_Changed(False, collapse_ix)

    End Sub

    ''' <summary>
    ''' The method saves the choice, then walks every node down to six levels, adding or removing
    ''' the leading code on each header through Add_Remove_Code. A '+' placeholder and everything
    ''' under it are skipped, because its header is fixed text and it has no children. '-' lists are
    ''' passed in and left alone by Add_Remove_Code, while their choices are still visited.
    ''' </summary>
    Private Sub chk_ShowCodes_Changed(isChkd As Boolean)
        If prog_ctrl Then Exit Sub
        Me.Cursor = Cursors.Wait
        My.Settings.NicNocProg_ShowCodes = isChkd

        For Each diag As TreeViewItem In tv_NNProg.Items
            If diag.Tag.ToString.EndsWith("+"c) Then
            Else
                Add_Remove_Code(diag, isChkd)
                For Each outc As TreeViewItem In diag.Items
                    If outc.Tag.ToString.EndsWith("+"c) Then
                    Else
                        Add_Remove_Code(outc, isChkd)
                        For Each sub_item As TreeViewItem In outc.Items
                            If sub_item.Tag.ToString.EndsWith("+"c) Then
                            Else
                                Add_Remove_Code(sub_item, isChkd)
                                For Each activity As TreeViewItem In sub_item.Items
                                    If activity.Tag.ToString.EndsWith("+"c) Then
                                    Else
                                        Add_Remove_Code(activity, isChkd)
                                        For Each actvty As TreeViewItem In activity.Items
                                            If actvty.Tag.ToString.EndsWith("+"c) Then
                                            Else
                                                Add_Remove_Code(actvty, isChkd)
                                                For Each sub_actvty As TreeViewItem In actvty.Items
                                                    If sub_actvty.Tag.ToString.EndsWith("+"c) Then
                                                    Else
                                                        Add_Remove_Code(sub_actvty, isChkd)
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next

        Me.Cursor = Cursors.Arrow

    End Sub
    Private Sub chk_ShowCodes_Checked(sender As Object, e As RoutedEventArgs) Handles chk_ShowCodes.Checked
        chk_ShowCodes_Changed(True)

    End Sub
    Private Sub chk_ShowCodes_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_ShowCodes.GotFocus
        DisplayInfo.Text = "Specify whether Nic/Noc codes will be displayed with the text."

    End Sub
    Private Sub chk_ShowCodes_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_ShowCodes.Unchecked
        chk_ShowCodes_Changed(False)

    End Sub

    Private Sub tv_NNProg_GotFocus(sender As Object, e As RoutedEventArgs) Handles tv_NNProg.GotFocus
        DisplayInfo.Text = "You can compress, expand, add to, or remove items in this list."

    End Sub
    ''' <summary>
    ''' Delete is marked handled so the TreeView does not also act on it. DeleteItem works from
    ''' cmd_RemoveItem.Tag and beeps when that tag is empty.
    ''' </summary>
    Private Sub tv_NNProg_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles tv_NNProg.PreviewKeyDown
        If e.Key = Key.Delete Then
            e.Handled = True
            DeleteItem()
        End If

    End Sub
    ''' <summary>
    ''' When the tree loses keyboard focus, the selected node turns from black back to its level
    ''' colour. Levels are searched from the top, and the search stops at the first selected node;
    ''' at the third level only tags starting with '2' or '3' are recoloured.
    ''' </summary>
    Private Sub tv_NNProg_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
                                                   Handles tv_NNProg.PreviewLostKeyboardFocus
        For Each diag As TreeViewItem In tv_NNProg.Items
            If diag.IsSelected Then
                diag.Foreground = tb_Clr_Diagnosis.Foreground
                Exit Sub
            End If
            For Each outcome As TreeViewItem In diag.Items
                If outcome.IsSelected Then
                    outcome.Foreground = tb_Clr_Outcome.Foreground
                    Exit Sub
                End If
                For Each sub_loc As TreeViewItem In outcome.Items
                    If sub_loc.IsSelected Then
                        If sub_loc.Tag Is Nothing Then Continue For
                        Dim temp As String = sub_loc.Tag.ToString
                        If temp.Length = 0 Then Continue For
                        Select Case temp.Substring(0, 1)
                            Case "2"
                                sub_loc.Foreground = tb_Clr_Indicator.Foreground
                                Exit Sub
                            Case "3"
                                sub_loc.Foreground = tb_Clr_Intervention.Foreground
                                Exit Sub
                            Case Else
                                Continue For
                        End Select
                    End If
                    For Each activity As TreeViewItem In sub_loc.Items
                        If activity.IsSelected Then
                            activity.Foreground = tb_Clr_Activity.Foreground
                            Exit Sub
                        End If
                    Next
                Next
            Next
        Next

    End Sub
    ''' <summary>
    ''' A double-click adds only when the Add button is enabled, which tv_NNProg_SelectedItemChanged
    ''' does only for '!' choices.
    ''' </summary>
    Private Sub tv_NNProg_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles tv_NNProg.MouseDoubleClick
        If cmd_AddItem.IsEnabled Then
            cmd_AddItem_Click(tv_NNProg, New RoutedEventArgs)
        End If

    End Sub
    ''' <summary>
    ''' The handler gives the old node back its level colour and turns the new one black. When
    ''' editing is allowed, it then sets the button captions, the indicator panel and the button
    ''' states from the new node's Tag suffix: '+' fills the placeholder with choices, '-' allows
    ''' nothing, '!' allows Add, and a plain tag allows Remove. Finally both buttons' Tags get the
    ''' node's Tag, which the add, remove and level-update code read.
    ''' </summary>
    Private Sub tv_NNProg_SelectedItemChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object)) _
                                              Handles tv_NNProg.SelectedItemChanged
        Dim prog As String = ""
        Dim desc As String = "IHP Item"

        If e.OldValue IsNot Nothing Then
            With CType(e.OldValue, TreeViewItem)
                prog = .Tag.ToString
                If prog.Length > 0 Then
                    Select Case prog.Substring(0, 1)
                        Case "0"
                            ' Level colours are taken from the Foreground of the tb_Clr_*
                            ' elements, chosen by the tag's level digit.
                            .Foreground = tb_Clr_Diagnosis.Foreground
                        Case "1"
                            .Foreground = tb_Clr_Outcome.Foreground
                        Case "2"
                            .Foreground = tb_Clr_Indicator.Foreground
                        Case "3"
                            .Foreground = tb_Clr_Intervention.Foreground
                        Case "4"
                            .Foreground = tb_Clr_Activity.Foreground
                    End Select
                End If
            End With
        End If

        ' Highlight the 'new' selected element 
        If e.NewValue IsNot Nothing Then
        With CType(e.NewValue, TreeViewItem)
            If .Tag IsNot Nothing Then

                .Foreground = Brushes.Black

                ' A read-only window stops here, so the button Tags keep their previous values,
                ' which start empty, and the indicator combos are not refilled.
                If Not lclCanEdit Then Exit Sub

                prog = .Tag.ToString
                If prog.Length > 0 Then
                    Select Case prog.Substring(0, 1)
                        Case "0"
                            desc = "Diagnosis"
                        Case "1"
                            desc = "Outcome"
                        Case "2"
                            desc = "Indicator"
                        Case "3"
                            desc = "Intervention"
                        Case "4"
                            desc = "Activity"
                    End Select

                    If desc <> "IHP Item" Then
                        cmd_AddItem.Content = "_Add " & desc
                        cmd_RemoveItem.Content = "_Remove " & desc

                        If desc = "Indicator" Then
                            ' Substring(2) drops the level digit and its space, turning '2 12 345
                            ' 7' into '12 345 7'.
                            Fill_Indicators(prog.Substring(2))
                            ' The level panel shows only for real indicators, because
                            ' placeholders, lists and choices have no stored levels.
                            If prog.EndsWith("-"c) OrElse
                                    prog.EndsWith("+"c) OrElse
                                    prog.EndsWith("!"c) Then
                                sp_InicatorLevels.Visibility = Visibility.Collapsed
                            Else
                                sp_InicatorLevels.Visibility = Visibility.Visible
                            End If
                        Else
                            If sp_InicatorLevels.Visibility = Visibility.Visible Then
                                sp_InicatorLevels.Visibility = Visibility.Collapsed
                            End If
                        End If

                        If prog.EndsWith("+"c) Then
                            ' Filling happens on selection, so clicking the placeholder opens the
                            ' list; the buttons stay off because the node itself is not an item.
                            Expand2ShowAll(prog)
                            cmd_AddItem.IsEnabled = False
                            cmd_RemoveItem.IsEnabled = False
                        ElseIf prog.EndsWith("-"c) Then
                            cmd_AddItem.IsEnabled = False
                            cmd_RemoveItem.IsEnabled = False
                        ElseIf prog.EndsWith("!"c) Then
                            cmd_AddItem.IsEnabled = True
                            cmd_RemoveItem.IsEnabled = False
                        Else
                            cmd_AddItem.IsEnabled = False
                            cmd_RemoveItem.IsEnabled = True
                        End If
                    End If
                End If
            End If
        End With
        End If

        ' Add and Remove both read these tags; they hold the Tag with its suffix, which
        ' cmd_AddItem_Click strips.
        cmd_AddItem.Tag = prog
        cmd_RemoveItem.Tag = prog

    End Sub

    ''' <summary>
    ''' The method adds or removes the 'number - ' prefix on one node's header. Adding takes the
    ''' last number of the Tag after dropping a trailing '!': tag '2 12 345 7' with header 'Text'
    ''' gives '7 - Text'. Removing keeps what follows the first hyphen, provided that hyphen is not
    ''' the last character: '7 - Text' gives 'Text'.
    ''' </summary>
    Private Sub Add_Remove_Code(ByRef tvn As TreeViewItem, withCode As Boolean)
        ' The tvn.Tag has the code for this item ('0 23', '1 3 4', etc.)
        '     and the tvn.Header has the 'key - name'
        Dim Key As String = tvn.Header.ToString
        Dim prog As String = tvn.Tag.ToString

        ' '-' nodes head the choice lists and carry fixed 'More ...' text, so they get no code.
        If prog.EndsWith("-"c) Then Exit Sub

        If withCode Then        ' Add the code first
            If prog.EndsWith("!"c) Then
                prog = prog.Substring(0, prog.Length - 1).Trim
            End If
            Dim loc As Integer = prog.LastIndexOf(" "c)
            If loc > -1 Then
                Key = prog.Substring(loc).Trim & " - " & Key
                tvn.Header = Key
            End If
        Else                    ' Remove the code
            Dim loc As Integer = Key.IndexOf("-"c)
            If loc > -1 AndAlso loc < Key.Length - 1 Then
                tvn.Header = Key.Substring(loc + 1).Trim
            End If
        End If

    End Sub
    ''' <summary>
    ''' The method rebuilds the whole tree from cur_IHP.NicNocs. After the real children of each
    ''' diagnosis, outcome and intervention, and after the diagnoses at the top, it adds a bold '+'
    ''' placeholder; Insert_Node relies on that placeholder, or the list it becomes, staying last.
    ''' Under an outcome the order is indicators, indicator placeholder, interventions, intervention
    ''' placeholder. Header text comes from NNLinks.GetText, with line breaks turned into ': ' and
    ''' the code prefixed when codes are shown.
    ''' </summary>
    Private Sub BuildTree_Allnodes()
        Dim wasCursor As Cursor = Me.Cursor

        Me.Cursor = Cursors.Wait

        tv_NNProg.Items.Clear()

        For Each diag As IHP_NicNoc In cur_IHP.NicNocs
            Dim tvnDgn As New TreeViewItem
            tvnDgn.BeginInit()
            Dim descrip As String = NNLinks.GetText(Acc_DB.NN_Type.diag, diag.Diagnosis_No)
            descrip = descrip.Replace(CRLF, ": ")
            If chk_ShowCodes.IsChecked Then
                descrip = diag.Diagnosis_No.ToString & " - " & descrip
            End If
            tvnDgn.Header = descrip
            tvnDgn.Foreground = tb_Clr_Diagnosis.Foreground
            ' Expansion follows ShowLvl: a diagnosis is open when the Outcome flag is Y, an
            ' outcome when the Indicator flag is Y, and an intervention when the Activity flag is
            ' Y.
            tvnDgn.IsExpanded = (ShowLvl.Substring(1, 1) = "Y")
            tvnDgn.Tag = "0 " & diag.Diagnosis_No.ToString

            For Each outc As Outcome In diag.Outcomes
                Dim tvnOut As New TreeViewItem
                tvnOut.BeginInit()
                descrip = NNLinks.GetText(Acc_DB.NN_Type.outc, outc.Outcome_No)
                descrip = descrip.Replace(CRLF, ": ")
                If chk_ShowCodes.IsChecked Then
                    descrip = outc.Outcome_No.ToString & " - " & descrip
                End If
                tvnOut.Header = descrip
                tvnOut.Foreground = tb_Clr_Outcome.Foreground
                tvnOut.IsExpanded = (ShowLvl.Substring(2, 1) = "Y")
                tvnOut.Tag = "1 " & diag.Diagnosis_No.ToString & " " & outc.Outcome_No.ToString

                For Each item As Indicator In outc.Indicators
                    Dim tvnOth As New TreeViewItem
                    tvnOth.BeginInit()
                    ' Indicator text is looked up by outcome number and indicator number together,
                    ' just as activity text uses the intervention number and activity number.
                    descrip = NNLinks.GetText(Acc_DB.NN_Type.NOCScales, outc.Outcome_No, item.Indicator_No)
                    descrip = descrip.Replace(CRLF, ": ")
                    If chk_ShowCodes.IsChecked Then
                        descrip = item.Indicator_No.ToString & " - " & descrip
                    End If
                    tvnOth.Header = descrip
                    tvnOth.Foreground = tb_Clr_Indicator.Foreground
                    tvnOth.FontWeight = FontWeights.Normal
                    tvnOth.IsExpanded = False
                    ' Indicator tags include their diagnosis and outcome, as in '2 12 345 7', so
                    ' Get_Location can find the indicator without walking tree parents.
                    tvnOth.Tag = "2 " & diag.Diagnosis_No.ToString & " " & outc.Outcome_No.ToString & " " &
                                 item.Indicator_No.ToString
                    tvnOth.EndInit()
                    tvnOut.Items.Add(tvnOth)
                Next

                Dim tvnOth1 As New TreeViewItem
                tvnOth1.BeginInit()
                tvnOth1.Header = "Click here to show all Indicators"
                tvnOth1.Foreground = tb_Clr_Indicator.Foreground
                tvnOth1.FontWeight = FontWeights.Bold
                tvnOth1.IsExpanded = False
                ' A placeholder shares its parent's numbers and ends in ' +'; selecting it runs
                ' Expand2ShowAll for that level.
                tvnOth1.Tag = "2 " & diag.Diagnosis_No.ToString & " " & outc.Outcome_No.ToString & " +"
                tvnOth1.EndInit()
                tvnOut.Items.Add(tvnOth1)

                For Each item As Intervention In outc.Interventions
                    Dim tvnItm As New TreeViewItem
                    tvnItm.BeginInit()
                    descrip = NNLinks.GetText(Acc_DB.NN_Type.intv, item.Intervention_No)
                    descrip = descrip.Replace(CRLF, ": ")
                    If chk_ShowCodes.IsChecked Then
                        descrip = item.Intervention_No.ToString & " - " & descrip
                    End If
                    tvnItm.Header = descrip
                    tvnItm.Foreground = tb_Clr_Intervention.Foreground
                    tvnItm.IsExpanded = (ShowLvl.Substring(4, 1) = "Y")
                    tvnItm.Tag = "3 " & diag.Diagnosis_No.ToString & " " & outc.Outcome_No.ToString & " " &
                                 item.Intervention_No.ToString

                    For Each activity As Integer In item.Activities
                        Dim tvnAct As New TreeViewItem
                        tvnAct.BeginInit()
                        descrip = NNLinks.GetText(Acc_DB.NN_Type.actv, item.Intervention_No, activity)
                        descrip = descrip.Replace(CRLF, ": ")
                        If chk_ShowCodes.IsChecked Then
                            descrip = activity.ToString & " - " & descrip
                        End If
                        tvnAct.Header = descrip
                        tvnAct.Tag = "4 " & diag.Diagnosis_No.ToString & " " & outc.Outcome_No.ToString & " " &
                                     item.Intervention_No.ToString & " " & activity.ToString
                        tvnAct.Foreground = tb_Clr_Activity.Foreground
                        tvnAct.FontWeight = FontWeights.Normal
                        tvnAct.IsExpanded = False
                        tvnAct.EndInit()
                        tvnItm.Items.Add(tvnAct)
                    Next

                    Dim tvnAct1 As New TreeViewItem
                    tvnAct1.BeginInit()
                    tvnAct1.Header = "Click here to show all Activities"
                    tvnAct1.Foreground = tb_Clr_Activity.Foreground
                    tvnAct1.FontWeight = FontWeights.Bold
                    tvnAct1.IsExpanded = False
                    tvnAct1.Tag = "4 " & diag.Diagnosis_No.ToString & " " & outc.Outcome_No.ToString & " " &
                                  item.Intervention_No.ToString & " +"
                    tvnAct1.EndInit()
                    tvnItm.Items.Add(tvnAct1)

                    tvnItm.EndInit()
                    tvnOut.Items.Add(tvnItm)
                Next
                Dim tvnItm1 As TreeViewItem = New TreeViewItem
                tvnItm1.BeginInit()
                tvnItm1.Header = "Click here to show all Interventions"
                tvnItm1.Foreground = tb_Clr_Intervention.Foreground
                tvnItm1.FontWeight = FontWeights.Bold
                tvnItm1.IsExpanded = False
                tvnItm1.Tag = "3 " & diag.Diagnosis_No.ToString & " " & outc.Outcome_No.ToString & " +"
                tvnOut.Items.Add(tvnItm1)
                tvnItm1.EndInit()

                tvnOut.EndInit()
                tvnDgn.Items.Add(tvnOut)
            Next

            Dim tvnOut1 As TreeViewItem = New TreeViewItem
            tvnOut1.BeginInit()
            tvnOut1.Header = "Click here to show all Outcomes"
            tvnOut1.Foreground = tb_Clr_Outcome.Foreground
            tvnOut1.FontWeight = FontWeights.Bold
            tvnOut1.IsExpanded = False
            tvnOut1.Tag = "1 " & diag.Diagnosis_No.ToString & " +"
            tvnOut1.EndInit()
            tvnDgn.Items.Add(tvnOut1)

            tvnDgn.EndInit()
            tv_NNProg.Items.Add(tvnDgn)
        Next

        Dim tvn As TreeViewItem = New TreeViewItem
        tvn.BeginInit()
        tvn.Header = "Click here to show all Diagnoses"
        tvn.Foreground = tb_Clr_Diagnosis.Foreground
        tvn.FontWeight = FontWeights.Bold
        tvn.IsExpanded = False
        ' The top-level diagnoses placeholder is always the last top-level item, so Insert_Node
        ' puts new diagnoses just before it.
        tvn.Tag = "0 +"
        tvn.EndInit()
        tv_NNProg.Items.Add(tvn)

        ' The cursor that was current on entry is restored, so a caller that set Wait keeps it.
        Me.Cursor = wasCursor

    End Sub
    ''' <summary>
    ''' The method removes the selected item from the model and the tree, then offers it again as a
    ''' '!' choice if the choice list for its level is open. It is driven by cmd_RemoveItem.Tag,
    ''' which holds the selected node's Tag. Removing a diagnosis, outcome or intervention takes the
    ''' objects stored inside it out of the model with it, and Remove_Node drops the matching
    ''' subtree.
    ''' </summary>
    Private Sub DeleteItem()
        If cmd_RemoveItem.Tag Is Nothing Then
            SoundBeep()
            Exit Sub
        End If

        Dim prog As String = cmd_RemoveItem.Tag.ToString.Trim
        If prog.Length = 0 Then
            SoundBeep()
            Exit Sub
        End If

        ' For an existing item every slot is found, so '3 12 345 6540' gives {diagnosis position,
        ' outcome position, intervention position}; a -1 or out-of-range slot skips the model
        ' change.
        Dim diag_ix As List(Of Integer) = Get_Location(cur_IHP, prog)

        Select Case prog.Substring(0, 1)
            Case "0" 'A diagnosis
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count Then
                    cur_IHP.NicNocs.RemoveAt(diag_ix(0))
                    cur_IHP.NicNocs.Modified = True
                End If

            Case "1" 'An Outcome
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count _
                            AndAlso diag_ix(1) >= 0 AndAlso diag_ix(1) < cur_IHP.NicNocs(diag_ix(0)).Outcomes.Count Then
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes.RemoveAt(diag_ix(1))
                    cur_IHP.NicNocs.Modified = True
                End If

            Case "2" 'An Indicator
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count _
                            AndAlso diag_ix(1) >= 0 AndAlso diag_ix(1) < cur_IHP.NicNocs(diag_ix(0)).Outcomes.Count _
                            AndAlso diag_ix(2) >= 0 AndAlso
                            diag_ix(2) < cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Indicators.Count Then
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Indicators.RemoveAt(diag_ix(2))
                    cur_IHP.NicNocs.Modified = True
                End If

            Case "3" 'An Intervention
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count _
                            AndAlso diag_ix(1) >= 0 AndAlso diag_ix(1) < cur_IHP.NicNocs(diag_ix(0)).Outcomes.Count _
                            AndAlso diag_ix(2) >= 0 AndAlso
                            diag_ix(2) < cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions.Count Then
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions.RemoveAt(diag_ix(2))
                    cur_IHP.NicNocs.Modified = True
                End If

            Case "4" 'An activity
                If diag_ix(0) >= 0 AndAlso diag_ix(0) < cur_IHP.NicNocs.Count _
                    AndAlso diag_ix(1) >= 0 AndAlso diag_ix(1) < cur_IHP.NicNocs(diag_ix(0)).Outcomes.Count _
                    AndAlso diag_ix(2) >= 0 AndAlso
                    diag_ix(2) < cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions.Count _
                    AndAlso diag_ix(3) >= 0 AndAlso
                    diag_ix(3) < cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions(diag_ix(2)) _
                             .Activities.Count Then
                    cur_IHP.NicNocs(diag_ix(0)).Outcomes(diag_ix(1)).Interventions(diag_ix(2)).Activities.RemoveAt(
                        diag_ix(3))
                    cur_IHP.NicNocs.Modified = True
                End If

        End Select

        ' The tree changes follow the model change. Remove_Node drops the node by its exact tag,
        ' and Insert_Unused adds the number back at the top of the open choice list for that
        ' level, if there is one.
        Remove_Node(prog)
        cur_IHP.NicNocs.Modified = True
        studRec.Modified("IHPz") = False
        Insert_Unused(prog)

        ' As after adding, the tags are cleared and the buttons disabled because the selected node
        ' is gone.
        cmd_AddItem.IsEnabled = False
        cmd_RemoveItem.IsEnabled = False
        cmd_AddItem.Tag = ""
        cmd_RemoveItem.Tag = ""

    End Sub
    ''' <summary>
    ''' The method turns a '+' placeholder into a list of choices. It collects the numbers already
    ''' used at that level under the same parent, asks Get_All_NN_Items for every allowed item for
    ''' that parent, and adds a '!' node for each number not yet used. The placeholder is found
    ''' again through its parent tags, relabelled 'More ...', expanded, and retagged to end in '-';
    ''' this stops it from being filled twice and lets Insert_Unused and Remove_Node find it.
    ''' </summary>
    Private Sub Expand2ShowAll(prog As String)
        Dim prog_parts() As String = prog.Split(" "c)
        Dim done As Boolean = False

        If prog_parts.Length < 1 Then Exit Sub

        Select Case prog_parts(0)
            Case "0"
                ' Every diagnosis number already in the IHP is left out of the choices.
                Dim usedDgns As New List(Of Integer)
                For dgn As Integer = 0 To cur_IHP.NicNocs.Count - 1
                    usedDgns.Add(cur_IHP.NicNocs(dgn).Diagnosis_No)
                Next

                ' -1 is passed as the parent code because the diagnosis query has no parent.
                Dim allDiag As List(Of TxtNum) = Get_All_NN_Items(0, -1)

                For Each load As TreeViewItem In tv_NNProg.Items
                    If load.Tag.ToString = prog Then
                        load.BeginInit()
                        ' The choices keep the query's order, which for diagnoses is by text.
                        For item As Integer = 0 To allDiag.Count - 1
                            Dim key As Integer = allDiag(item).Number
                            If usedDgns.Contains(key) Then Continue For

                            Dim newItem As New TreeViewItem
                            Dim newName As String = allDiag(item).Text.Replace(CRLF, ": ")
                            If chk_ShowCodes.IsChecked Then
                                newName = key.ToString & " - " & newName
                            End If
                            newItem.Header = newName
                            newItem.Foreground = tb_Clr_Diagnosis.Foreground
                            newItem.FontWeight = FontWeights.Regular
                            newItem.IsExpanded = False
                            ' Choice 12 gets the tag '0 12 !'; cmd_AddItem_Click strips the '!' to
                            ' get the real node's tag.
                            newItem.Tag = "0 " & key.ToString & " !"
                            load.Items.Add(newItem)
                        Next

                        ' Retagging to '0 -' stops the list from being filled again when the node
                        ' is reselected.
                        load.Header = "More Diagnoses"
                        load.IsExpanded = True
                        load.Tag = "0 -"
                        load.EndInit()
                        Exit Sub
                    End If
                Next

            Case "1"
                If prog_parts.Length < 2 Then Exit Sub
                Dim diag As Integer = ParseInt(prog_parts(1), -1)
                If diag < 1 Then Exit Sub

                Dim usedOutcs As New List(Of Integer)
                ' Only the first diagnosis with this number supplies the used outcomes.
                For dgn As Integer = 0 To cur_IHP.NicNocs.Count - 1
                    If cur_IHP.NicNocs(dgn).Diagnosis_No = diag Then
                        For outcm As Integer = 0 To cur_IHP.NicNocs(dgn).Outcomes.Count - 1
                            usedOutcs.Add(cur_IHP.NicNocs(dgn).Outcomes(outcm).Outcome_No)
                        Next
                        done = True
                        Exit For
                    End If
                    If done Then Exit For
                Next

                Dim allOutcs As List(Of TxtNum) = Get_All_NN_Items(1, diag)

                Dim found As Boolean = False
                Dim pt As Integer = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                ' The parent tag is derived from the placeholder: '1 12 +' loses its last part to
                ' give '1 12', and swapping the level digit gives '0 12'.
                Dim parents As String = prog.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                found = False
                For Each load As TreeViewItem In tv_NNProg.Items
                    If load.Tag.ToString = parents Then
                        For Each outcToLoad As TreeViewItem In load.Items
                            If outcToLoad.Tag.ToString = prog Then
                                outcToLoad.BeginInit()
                                ' Outcome choices appear in outcome-number order, as the query
                                ' sorts them.
                                For item As Integer = 0 To allOutcs.Count - 1
                                    Dim key As Integer = allOutcs(item).Number
                                    If usedOutcs.Contains(key) Then Continue For

                                    Dim newItem As New TreeViewItem
                                    Dim newName As String = allOutcs(item).Text.Replace(CRLF, ": ")
                                    If chk_ShowCodes.IsChecked Then
                                        newName = key.ToString & " - " & newName
                                    End If
                                    newItem.Header = newName
                                    newItem.Foreground = tb_Clr_Outcome.Foreground
                                    newItem.FontWeight = FontWeights.Regular
                                    newItem.IsExpanded = False
                                    newItem.Tag = "1 " & diag.ToString & " " & key.ToString & " !"
                                    outcToLoad.Items.Add(newItem)
                                Next

                                outcToLoad.Header = "More Outcomes"
                                outcToLoad.IsExpanded = True
                                ' The list node keeps the outcome level digit and now ends in '
                                ' -', so it is not filled again.
                                outcToLoad.Tag = "1" & prog.Substring(1).Replace("-", "").Trim & " -"
                                outcToLoad.EndInit()
                                found = True
                                Exit For
                            End If
                        Next
                    End If
                    If found Then Exit Sub
                Next

            Case "2"
                If prog_parts.Length < 3 Then Exit Sub
                Dim diag As Integer = ParseInt(prog_parts(1), -1)
                Dim outcm As Integer = ParseInt(prog_parts(2), -1)
                If diag < 1 OrElse outcm < 0 Then Exit Sub

                Dim usedInds As New List(Of Integer)
                For obj_dgn As Integer = 0 To cur_IHP.NicNocs.Count - 1
                    If cur_IHP.NicNocs(obj_dgn).Diagnosis_No = diag Then
                        For obj_ocm As Integer = 0 To cur_IHP.NicNocs(obj_dgn).Outcomes.Count - 1
                            If cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Outcome_No = outcm Then
                                For ind As Integer = 0 To cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Indicators.Count _
                                                           - 1
                                    usedInds.Add(cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Indicators(ind).Indicator_No)
                                Next
                                done = True
                                Exit For
                            End If
                        Next
                    End If
                    If done Then Exit For
                Next

                ' Indicators are listed per outcome number, not per diagnosis.
                Dim allInds As List(Of TxtNum) = Get_All_NN_Items(2, outcm)

                Dim pt1 As Integer = prog.LastIndexOf(" "c)
                If pt1 = -1 Then Exit Sub

                ' The parents are two levels up: '2 12 345 +' gives the outcome tag '1 12 345' and
                ' then the diagnosis tag '0 12'.
                Dim parent1 As String = prog.Substring(0, pt1).Trim
                parent1 = "1" & parent1.Substring(1)
                Dim pt2 As Integer = parent1.LastIndexOf(" "c)
                If pt2 = -1 Then Exit Sub

                Dim parent2 As String = parent1.Substring(0, pt2).Trim
                parent2 = "0" & parent2.Substring(1)
                Dim found As Boolean = False
                For Each load As TreeViewItem In tv_NNProg.Items
                    If load.Tag.ToString = parent2 Then
                        For Each outcToFind As TreeViewItem In load.Items
                            If outcToFind.Tag.ToString = parent1 Then
                                For Each outcToLoad As TreeViewItem In outcToFind.Items
                                    ' The placeholder is matched by level digit and '+' suffix
                                    ' rather than by full tag, which picks the indicator
                                    ' placeholder among the outcome's children.
                                    If outcToLoad.Tag.ToString.StartsWith("2") AndAlso
                                       outcToLoad.Tag.ToString.EndsWith("+") Then
                                        outcToLoad.BeginInit()
                                        For item As Integer = 0 To allInds.Count - 1
                                            Dim key As Integer = allInds(item).Number
                                            If usedInds.Contains(key) Then Continue For

                                            Dim newItem As New TreeViewItem
                                            Dim newName As String = allInds(item).Text.Replace(CRLF, ": ")
                                            If chk_ShowCodes.IsChecked Then
                                                newName = key.ToString & " - " & newName
                                            End If
                                            newItem.Header = newName
                                            newItem.Foreground = tb_Clr_Indicator.Foreground
                                            newItem.FontWeight = FontWeights.Regular
                                            newItem.IsExpanded = False
                                            newItem.Tag = "2 " & diag.ToString & " " & outcm.ToString & " " &
                                                          key.ToString & " !"
                                            outcToLoad.Items.Add(newItem)
                                        Next

                                        outcToLoad.Header = "More Indicators"
                                        outcToLoad.IsExpanded = True
                                        ' '2 12 345 +' becomes '2 12 345 -'.
                                        outcToLoad.Tag = prog.Replace("+", "-")
                                        outcToLoad.EndInit()
                                        found = True
                                        Exit For
                                    End If
                                    If found Then Exit For
                                Next
                            End If
                            If found Then Exit For
                        Next
                    End If
                    If found Then Exit For
                Next

            Case "3"
                If prog_parts.Length < 3 Then Exit Sub
                Dim diag As Integer = ParseInt(prog_parts(1), -1)
                Dim outcm As Integer = ParseInt(prog_parts(2), -1)
                If diag < 1 OrElse outcm < 0 Then Exit Sub

                Dim usedIntvs As New List(Of Integer)
                For obj_dgn As Integer = 0 To cur_IHP.NicNocs.Count - 1
                    If cur_IHP.NicNocs(obj_dgn).Diagnosis_No = diag Then
                        For obj_ocm As Integer = 0 To cur_IHP.NicNocs(obj_dgn).Outcomes.Count - 1
                            If cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Outcome_No = outcm Then
                                For intv As Integer = 0 To cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Interventions _
                                            .Count - 1
                                    usedIntvs.Add(cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Interventions(intv) _
                                                      .Intervention_No)
                                Next
                                done = True
                                Exit For
                            End If
                        Next
                    End If
                    If done Then Exit For
                Next

                ' These are the interventions allowed for the outcome, read through the
                ' outcome-to-intervention links.
                Dim allIntvs As List(Of TxtNum) = Get_All_NN_Items(3, outcm)

                Dim pt1 As Integer = prog.LastIndexOf(" "c)
                If pt1 = -1 Then Exit Sub

                Dim parent1 As String = prog.Substring(0, pt1).Trim
                parent1 = "1" & parent1.Substring(1)
                Dim pt2 As Integer = parent1.LastIndexOf(" "c)
                If pt2 = -1 Then Exit Sub

                Dim parent2 As String = parent1.Substring(0, pt2).Trim
                parent2 = "0" & parent2.Substring(1)
                Dim found As Boolean = False
                For Each load As TreeViewItem In tv_NNProg.Items
                    If load.Tag.ToString = parent2 Then
                        For Each outcToFind As TreeViewItem In load.Items
                            If outcToFind.Tag.ToString = parent1 Then
                                For Each outcToLoad As TreeViewItem In outcToFind.Items
                                    ' Unlike the indicator case, the intervention placeholder is
                                    ' matched by its exact tag.
                                    If outcToLoad.Tag.ToString = prog Then
                                        outcToLoad.BeginInit()
                                        For item As Integer = 0 To allIntvs.Count - 1
                                            Dim key As Integer = allIntvs(item).Number
                                            If usedIntvs.Contains(key) Then Continue For

                                            Dim newItem As New TreeViewItem
                                            Dim newName As String = allIntvs(item).Text.Replace(CRLF, ": ")
                                            If chk_ShowCodes.IsChecked Then
                                                newName = key.ToString & " - " & newName
                                            End If
                                            newItem.Header = newName
                                            newItem.Foreground = tb_Clr_Intervention.Foreground
                                            newItem.FontWeight = FontWeights.Regular
                                            newItem.IsExpanded = False
                                            newItem.Tag = "3 " & diag.ToString & " " & outcm.ToString & " " &
                                                          key.ToString & " !"
                                            outcToLoad.Items.Add(newItem)
                                        Next

                                        outcToLoad.Header = "More Interventions"
                                        outcToLoad.IsExpanded = True
                                        outcToLoad.Tag = prog.Replace("+", "-")
                                        outcToLoad.EndInit()
                                        found = True
                                        Exit For
                                    End If
                                    If found Then Exit For
                                Next
                            End If
                            If found Then Exit For
                        Next
                    End If
                    If found Then Exit For
                Next

            Case "4"
                If prog_parts.Length < 4 Then Exit Sub
                Dim diag As Integer = ParseInt(prog_parts(1), -1)
                Dim outcm As Integer = ParseInt(prog_parts(2), -1)
                Dim intv As Integer = ParseInt(prog_parts(3), -1)
                If diag < 1 OrElse outcm < 0 OrElse intv < 0 Then Exit Sub

                Dim usedActs As New List(Of Integer)
                For obj_dgn As Integer = 0 To cur_IHP.NicNocs.Count - 1
                    If cur_IHP.NicNocs(obj_dgn).Diagnosis_No = diag Then
                        For obj_ocm As Integer = 0 To cur_IHP.NicNocs(obj_dgn).Outcomes.Count - 1
                            If cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Outcome_No = outcm Then
                                For obj_ntv As Integer = 0 To cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Interventions _
                                            .Count - 1
                                    If cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Interventions(obj_ntv).Intervention_No =
                                       intv Then
                                        ' This shares the intervention's own Activities list,
                                        ' which is only read, for the Contains test below.
                                        usedActs = cur_IHP.NicNocs(obj_dgn).Outcomes(obj_ocm).Interventions(obj_ntv) _
                                            .Activities
                                        done = True
                                        Exit For
                                    End If
                                Next
                            End If
                            If done Then Exit For
                        Next
                    End If
                    If done Then Exit For
                Next

                ' Activities are listed per intervention number.
                Dim allActs As List(Of TxtNum) = Get_All_NN_Items(4, intv)

                Dim pt0 As Integer = prog.LastIndexOf(" "c)
                If pt0 = -1 Then Exit Sub

                ' The parents are three levels up: '4 12 345 6540 +' gives '3 12 345 6540', then
                ' '1 12 345', then '0 12'.
                Dim parent0 As String = prog.Substring(0, pt0).Trim
                parent0 = "3" & parent0.Substring(1)
                Dim pt1 As Integer = parent0.LastIndexOf(" "c)
                If pt1 = -1 Then Exit Sub

                Dim parent1 As String = parent0.Substring(0, pt1).Trim
                parent1 = "1" & parent1.Substring(1)
                Dim pt2 As Integer = parent1.LastIndexOf(" "c)
                If pt2 = -1 Then Exit Sub

                Dim parent2 As String = parent1.Substring(0, pt2).Trim
                parent2 = "0" & parent2.Substring(1)
                Dim found As Boolean = False
                For Each load As TreeViewItem In tv_NNProg.Items
                    If load.Tag.ToString = parent2 Then
                        For Each outcToFind As TreeViewItem In load.Items
                            If outcToFind.Tag.ToString = parent1 Then
                                For Each outcToLoad As TreeViewItem In outcToFind.Items
                                    If outcToLoad.Tag.ToString = parent0 Then
                                        For Each ntvToLoad As TreeViewItem In outcToLoad.Items
                                            If ntvToLoad.Tag.ToString.StartsWith("4") AndAlso
                                                    ntvToLoad.Tag.ToString.EndsWith("+") Then

                                                ntvToLoad.BeginInit()
                                                For item As Integer = 0 To allActs.Count - 1
                                                    Dim key As Integer = allActs(item).Number
                                                    If usedActs.Contains(key) Then Continue For

                                                    Dim newItem As New TreeViewItem
                                                    Dim newName As String = allActs(item).Text.Replace(CRLF, ": ")
                                                    If chk_ShowCodes.IsChecked Then
                                                        newName = key.ToString & " - " & newName
                                                    End If
                                                    newItem.Header = newName
                                                    newItem.Foreground = tb_Clr_Activity.Foreground
                                                    newItem.FontWeight = FontWeights.Regular
                                                    newItem.IsExpanded = False
                                                    newItem.Tag = "4 " & diag.ToString & " " & outcm.ToString & " " &
                                                                  intv.ToString & " " & key.ToString & " !"
                                                    ntvToLoad.Items.Add(newItem)
                                                Next

                                                ntvToLoad.Header = "More Activities"
                                                ntvToLoad.IsExpanded = True
                                                ntvToLoad.Tag = prog.Replace("+", "-")
                                                ntvToLoad.EndInit()
                                                found = True
                                                Exit For
                                            End If
                                            If found Then Exit For
                                        Next
                                    End If
                                    If found Then Exit For
                                Next
                            End If
                            If found Then Exit For
                        Next
                    End If
                    If found Then Exit For
                Next

        End Select

    End Sub
    ''' <summary>
    ''' The method loads the three scale combos for the selected indicator and selects its stored
    ''' current, maintain and increase-to levels. prog is the node's Tag without its level digit,
    ''' for example '12 345 7' for tag '2 12 345 7'. Each combo gets a blank first entry followed by
    ''' the scale's labels, so SelectedIndex 0 means no level and index n means the n-th label,
    ''' matching the values Update_Ind_Result stores.
    ''' </summary>
    Private Sub Fill_Indicators(prog As String)
        Dim wasInPrgCntrl As Boolean = prog_ctrl
        Dim dgn_code As Integer
        Dim ocm_code As Integer

        Try
            ' prog_ctrl is raised while the lists are cleared, filled and selected, so
            ' cbo_Scales_SelectionChanged does not write these changes back; the Finally block
            ' restores the previous value.
            prog_ctrl = True
            cbo_Scales_0.Items.Clear()
            cbo_Scales_1.Items.Clear()
            cbo_Scales_2.Items.Clear()

            ' A '-' choice list has no indicator of its own.
            If prog.EndsWith("-"c) Then Exit Sub

            ' The level digit is put back so that Get_Location reads prog as an indicator tag.
            Dim indx As List(Of Integer) = Get_Location(cur_IHP, "2 " & prog)
            If indx.Count < 3 Then
                Exit Sub
            End If

            ' Because the level digit is already gone, parts 1 and 2 are the outcome and indicator
            ' numbers (345 and 7 for '12 345 7'), and they are passed to Get_ScaleCode in that
            ' order.
            Dim prog_items() As String = prog.Split(" "c)
            If prog_items.Length >= 3 Then
                dgn_code = ParseInt(prog_items(1))
                ocm_code = ParseInt(prog_items(2))
            End If

            Dim scl_code As String = NOC_Scales.Get_ScaleCode(dgn_code, ocm_code)
            Dim scls As Collection(Of String) = NOC_Scls.Get_Scale(scl_code)

            Add_cbo_Item(cbo_Scales_0, "")
            Add_cbo_Item(cbo_Scales_1, "")
            Add_cbo_Item(cbo_Scales_2, "")
            For scl As Integer = 0 To scls.Count - 1
                scl_code = scls(scl)
                Add_cbo_Item(cbo_Scales_0, scl_code)
                Add_cbo_Item(cbo_Scales_1, scl_code)
                Add_cbo_Item(cbo_Scales_2, scl_code)
            Next

            With cur_IHP.NicNocs(indx(0)).Outcomes(indx(1)).Indicators(indx(2))
                cbo_Scales_0.SelectedIndex = .CurrentLevel
                cbo_Scales_1.SelectedIndex = .MaintainLevel
                cbo_Scales_2.SelectedIndex = .Increase2Level
            End With

        Catch ex As Exception
            ' Failures are written to the log file, and the combos stay as far as they got.
            Share_Rpts.Put2LogFile("NicNocProg.Fill_Indicators: Error - " & ex.Message)

        Finally
            prog_ctrl = wasInPrgCntrl

        End Try

    End Sub
    ''' <summary>
    ''' The function reads every item allowed at one level for a parent, as text and number pairs in
    ''' each query's order. index selects the level: 0 diagnoses, 1 outcomes of diagnosis cod1, 2
    ''' indicators of outcome cod1, 3 interventions of outcome cod1, 4 activities of intervention
    ''' cod1. Any other index returns an empty list, and only rows flagged Use_It = 1 are offered.
    ''' </summary>
    Private Function Get_All_NN_Items(index As Integer, cod1 As Integer) As List(Of TxtNum)
        Dim sqlStr As String = ""

        Dim NN_Indc As New List(Of TxtNum)

        Select Case index
            Case 0  'Get all Diagnoses
                sqlStr = "Select Diagnosis_Text as txt, Diagnosis_No as num from Diagnoses Where"
                ' An administrative window lists only diagnosis 8888; all other windows list every
                ' diagnosis except it.
                If lclIsAdmin Then
                    sqlStr &= " Diagnosis_No = 8888"
                Else
                    sqlStr &= " Diagnosis_No <> 8888"
                End If
                ' A diagnosis is offered only if it links to a used outcome that in turn links to
                ' a used intervention.
                sqlStr &= " And Diagnosis_No IN("
                sqlStr &= " Select Distinct Diagnosis_No From Diag2Outc"
                sqlStr &= " Where Use_It = 1"
                sqlStr &= " And Outcome_No IN (Select Distinct Outcome_No From Outc2Intv"
                sqlStr &= " Where Use_It = 1))"
                sqlStr &= " Order By Diagnosis_Text"

            Case 1  'Get all Outcomes for the diagnosis code (cod1)
                sqlStr = "Select Distinct Long_Descrip as txt, Outcome_No as num From Outcomes"
                sqlStr &= " Where Outcome_No IN (Select Distinct Outcome_No From Diag2Outc"
                ' cod1 is an Integer, so only digits and a sign can enter the SQL text.
                sqlStr &= " Where Diagnosis_No = " & cod1.ToString
                sqlStr &= " And Use_It = 1)"
                sqlStr &= " Order By Outcome_No"

            Case 2  'Get all Indicators for the outcome code (cod1)
                sqlStr = "Select Distinct Indicator_Text as txt, Indicator_No as num From Indicators"
                sqlStr &= " Where Outcome_No = " & cod1.ToString
                sqlStr &= " And Use_It = 1"
                sqlStr &= " Order By Indicator_No"

            Case 3  'Get all Interventions for the outcome code (cod1)
                sqlStr = "Select Distinct Long_Descrip as txt, Intervention_No as num From Interventions"
                sqlStr &= " Where Intervention_No IN (Select Distinct Intervention_No From Outc2Intv"
                sqlStr &= " Where Outcome_No = " & cod1.ToString
                sqlStr &= " And Use_It = 1)"
                sqlStr &= " Order By Intervention_No"

            Case 4  'Get all Activities for the intervention code (cod1)
                sqlStr = "Select Distinct Activity_Text as txt, Activity_No as num From Activities"
                sqlStr &= " Where Intervention_No = " & cod1.ToString
                sqlStr &= " And Use_It = 1"
                sqlStr &= " Order By Activity_No"

            Case Else
                Return NN_Indc

        End Select

        Dim txt As String
        Dim val As Integer
        Dim DRead As SqlClient.SqlDataReader = Nothing

        Try
            DRead = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlStr)
            ' Rows whose text is missing (read as '???') or whose number is not positive are
            ' skipped, and '&apos;' entities in the text are turned back into apostrophes.
            If DRead.HasRows Then
                Do While DRead.Read
                    txt = GenDB.drStr(DRead, "txt", "???")
                    val = GenDB.drInt(DRead, "num", 0)
                    If txt <> "???" AndAlso val > 0 Then
                        txt = txt.Replace("&apos;", "'")
                        NN_Indc.Add(New TxtNum(txt, val))
                    End If
                Loop
            End If
        Catch ex As Exception
            ' On a database error the caller gets an empty list, so no choices are shown; the
            ' error is logged only when uiTrace is set.
            NN_Indc = New List(Of TxtNum)
            If uiTrace Then
                Logit.LogMulti("NicNocProg.Get_All_NN_Items: Error - " & ex.Message)
            End If
        Finally
            ' The reader is closed whether or not reading succeeded.
            DB_Access.CloseDataReader(DRead)
        End Try

        Return NN_Indc

    End Function
    ''' <summary>
    ''' The function turns a Tag into positions in curIHP's collections. The list has one slot per
    ''' level (1 for a diagnosis, 2 for an outcome, 3 for an indicator or intervention, 4 for an
    ''' activity), each -1 until found. A tag with too few parts or a number below 1 returns all
    ''' -1s, and an unknown level digit returns an empty list. '2 12 345 7', with diagnosis 12
    ''' first, outcome 345 second and indicator 7 third, returns {0, 1, 2}; an item not yet in the
    ''' model leaves its slot at -1, which is how cmd_AddItem_Click finds parents.
    ''' </summary>
    Private Function Get_Location(ByRef curIHP As IHP, prog As String) As List(Of Integer)
        ' This drops the level digit and splits the rest. The appended spaces keep Substring safe
        ' on short input and add an empty last element, so '1 12 345' yields '12', '345' and ''. A
        ' trailing '!' or '+' becomes one more part.
        Dim prog_items() As String = ((prog.Trim & " ").Substring(1).Trim & " ").Split(" "c)
        Dim ret_val As New List(Of Integer)
        ' The appended space makes an empty tag read as level ' ', which falls to Case Else.
        Dim sType As String = (prog & " ").Substring(0, 1)
        Dim targDiag As Integer
        Dim targOutc As Integer
        Dim targIndc As Integer
        Dim targActy As Integer

        Select Case sType
            Case "0"          'Diagnosis
                ret_val.Add(-1)
                targDiag = ParseInt(prog_items(0), -1)
                If targDiag < 1 Then
                    Return ret_val
                End If
            Case "1"          'Outcome
                ret_val.Add(-1)
                ret_val.Add(-1)
                If prog_items.Length < 2 Then
                    Return ret_val
                End If
                targDiag = ParseInt(prog_items(0), -1)
                targOutc = ParseInt(prog_items(1), -1)
                If targDiag < 1 OrElse targOutc < 1 Then
                    Return ret_val
                End If
            ' Indicators and interventions share the third slot; sType, already '2' or '3', later
            ' chooses which list is searched.
            Case "2", "3"      'Indicator, Intervention
                ret_val.Add(-1)
                ret_val.Add(-1)
                ret_val.Add(-1)
                If prog_items.Length < 3 Then
                    Return ret_val
                End If
                targDiag = ParseInt(prog_items(0), -1)
                targOutc = ParseInt(prog_items(1), -1)
                targIndc = ParseInt(prog_items(2), -1)  'or targIntv
                If targDiag < 1 OrElse targOutc < 1 OrElse targIndc < 1 Then
                    Return ret_val
                End If
                If prog.StartsWith("2") Then
                    sType = "2"
                Else
                    sType = "3"
                End If
            ' Activity tags carry four numbers: diagnosis, outcome, intervention and activity.
            Case "4"          'Activity
                ret_val.Add(-1)
                ret_val.Add(-1)
                ret_val.Add(-1)
                ret_val.Add(-1)
                If prog_items.Length < 4 Then
                    Return ret_val
                End If
                targDiag = ParseInt(prog_items(0), -1)
                targOutc = ParseInt(prog_items(1), -1)
                targIndc = ParseInt(prog_items(2), -1)
                targActy = ParseInt(prog_items(3), -1)
                If targDiag < 1 OrElse targOutc < 1 OrElse targIndc < 1 OrElse targActy < 1 Then
                    Return ret_val
                End If
            Case Else
                Return ret_val
        End Select

        ' The scan does not stop at a matching diagnosis, outcome or intervention. It returns
        ' early only on a full indicator or activity match, so with repeated numbers a later match
        ' overwrites an earlier slot. For an intervention tag targActy is 0, so the activity loop
        ' matches only a stored 0.
        For dgn As Integer = 0 To curIHP.NicNocs.Count - 1
            With curIHP.NicNocs(dgn)
                If .Diagnosis_No = targDiag Then
                    ret_val(0) = dgn
                    For obj_ocm As Integer = 0 To .Outcomes.Count - 1
                        With .Outcomes(obj_ocm)
                            If .Outcome_No = targOutc Then
                                ret_val(1) = obj_ocm
                                ' Indicator tags search the outcome's Indicators; intervention and
                                ' activity tags search Interventions and, for activities, that
                                ' intervention's Activities list.
                                If sType = "2" Then
                                    For obj_ind As Integer = 0 To .Indicators.Count - 1
                                        If .Indicators(obj_ind).Indicator_No = targIndc Then
                                            ret_val(2) = obj_ind
                                            Return ret_val
                                        End If
                                    Next
                                Else
                                    For obj_ivn As Integer = 0 To .Interventions.Count - 1
                                        With .Interventions(obj_ivn)
                                            If .Intervention_No = targIndc Then
                                                ret_val(2) = obj_ivn
                                                For obj_act As Integer = 0 To .Activities.Count - 1
                                                    If .Activities(obj_act) = targActy Then
                                                        ret_val(3) = obj_act
                                                        Return ret_val
                                                    End If
                                                Next
                                            End If
                                        End With
                                    Next
                                End If
                            End If
                        End With
                    Next
                End If
            End With
        Next

        Return ret_val

    End Function
    ''' <summary>
    ''' The method adds the tree node for an item just added to the model, where prog is the item's
    ''' Tag without '!' and num is its number. The node is expanded and placed before the trailing
    ''' placeholder or choice list of its parent. A new diagnosis or outcome gets its own '+'
    ''' placeholders, and a new intervention gets an activities placeholder. Parents are found by
    ''' rebuilding their tags from prog, as in Expand2ShowAll.
    ''' </summary>
    Private Sub Insert_Node(prog As String, num As Integer)
        Dim descrip As String
        Dim parents As String
        Dim pt As Integer

        Select Case (prog & " ").Substring(0, 1)
            Case "0"          'Diagnosis
                Dim tvnDgn As New TreeViewItem
                tvnDgn.BeginInit()
                descrip = NNLinks.GetText(Acc_DB.NN_Type.diag, num)
                descrip = descrip.Replace(CRLF, ": ")
                If chk_ShowCodes.IsChecked Then
                    descrip = num.ToString & " - " & descrip
                End If
                tvnDgn.Header = descrip
                tvnDgn.Foreground = tb_Clr_Diagnosis.Foreground
                tvnDgn.IsExpanded = True
                tvnDgn.Tag = prog

                Dim tvnOut1 As New TreeViewItem
                tvnOut1.BeginInit()
                tvnOut1.Header = "Click here to show all Outcomes"
                tvnOut1.Foreground = tb_Clr_Outcome.Foreground
                tvnOut1.FontWeight = FontWeights.Bold
                tvnOut1.IsExpanded = False
                tvnOut1.Tag = "1 " & num.ToString & " +"
                tvnOut1.EndInit()
                tvnDgn.Items.Add(tvnOut1)

                tvnDgn.EndInit()
                ' Count - 1 puts the node before the last top-level item, the diagnoses
                ' placeholder or list.
                tv_NNProg.Items.Insert(tv_NNProg.Items.Count - 1, tvnDgn)

            Case "1"          'Outcome
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = prog.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        Dim tvnOut As New TreeViewItem
                        tvnOut.BeginInit()
                        descrip = NNLinks.GetText(Acc_DB.NN_Type.outc, num)
                        descrip = descrip.Replace(CRLF, ": ")
                        If chk_ShowCodes.IsChecked Then
                            descrip = num.ToString & " - " & descrip
                        End If
                        tvnOut.Header = descrip
                        tvnOut.Foreground = tb_Clr_Outcome.Foreground
                        tvnOut.IsExpanded = True
                        tvnOut.Tag = prog

                        Dim tvnOth1 As New TreeViewItem
                        tvnOth1.BeginInit()
                        tvnOth1.Header = "Click here to show all Indicators"
                        tvnOth1.Foreground = tb_Clr_Indicator.Foreground
                        tvnOth1.FontWeight = FontWeights.Bold
                        tvnOth1.IsExpanded = False
                        ' '1 12 345' gives the placeholders '2 12 345 +' and '3 12 345 +',
                        ' indicators first, matching the order of BuildTree_Allnodes.
                        tvnOth1.Tag = "2" & prog.Substring(1) & " +"
                        tvnOth1.EndInit()
                        tvnOut.Items.Add(tvnOth1)

                        Dim tvnItm1 As New TreeViewItem
                        tvnItm1.BeginInit()
                        tvnItm1.Header = "Click here to show all Interventions"
                        tvnItm1.Foreground = tb_Clr_Intervention.Foreground
                        tvnItm1.FontWeight = FontWeights.Bold
                        tvnItm1.IsExpanded = False
                        tvnItm1.Tag = "3" & prog.Substring(1) & " +"
                        tvnItm1.EndInit()
                        tvnOut.Items.Add(tvnItm1)

                        tvnOut.EndInit()
                        ' The outcome goes before the diagnosis's last child, its outcomes
                        ' placeholder or list.
                        tvnDgnLoad.Items.Insert(tvnDgnLoad.Items.Count - 1, tvnOut)

                        Exit Sub
                    End If
                Next

            Case "2"          'Indicator
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = prog.Substring(0, pt).Trim
                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For ix As Integer = 0 To tvnOutLoad.Items.Count - 1
                                    With CType(tvnOutLoad.Items(ix), TreeViewItem)
                                        ' The first child ending in '-' is the open indicator
                                        ' list, because indicators and their list come before the
                                        ' interventions; the new indicator goes just before it,
                                        ' after the existing indicators. An indicator can only be
                                        ' added from that list, so it is open whenever this runs.
                                        If .Tag.ToString.EndsWith("-"c) Then
                                            Dim tvnOth As New TreeViewItem
                                            tvnOth.BeginInit()

                                            pt = parentOutc.LastIndexOf(" "c)
                                            ' The outcome number is the last part of the parent
                                            ' outcome tag, and the prefixed '0' makes an empty
                                            ' part read as '0'.
                                            Dim outcnum As Integer = ParseInt(
                                                "0" & parentOutc.Substring(pt).Trim, 0)
                                            descrip = NNLinks.GetText(Acc_DB.NN_Type.NOCScales, outcnum, num)
                                            descrip = descrip.Replace(CRLF, ": ")
                                            If chk_ShowCodes.IsChecked Then
                                                descrip = num.ToString & " - " & descrip
                                            End If
                                            tvnOth.Header = descrip
                                            tvnOth.Foreground = tb_Clr_Indicator.Foreground
                                            tvnOth.FontWeight = FontWeights.Normal
                                            tvnOth.IsExpanded = True
                                            tvnOth.Tag = prog
                                            tvnOth.EndInit()
                                            tvnOutLoad.Items.Insert(ix, tvnOth)
                                            Exit Sub
                                        End If
                                    End With
                                Next
                            End If
                        Next
                    End If
                Next

            Case "3"          'Intervention
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = prog.Substring(0, pt).Trim

                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                Dim tvnItm As New TreeViewItem
                                tvnItm.BeginInit()
                                descrip = NNLinks.GetText(Acc_DB.NN_Type.intv, num)
                                descrip = descrip.Replace(CRLF, ": ")
                                If chk_ShowCodes.IsChecked Then
                                    descrip = num.ToString & " - " & descrip
                                End If
                                tvnItm.Header = descrip
                                tvnItm.Foreground = tb_Clr_Intervention.Foreground
                                tvnItm.IsExpanded = True
                                tvnItm.Tag = prog

                                Dim tvnAct1 As New TreeViewItem
                                tvnAct1.BeginInit()
                                tvnAct1.Header = "Click here to show all Activities"
                                tvnAct1.Foreground = tb_Clr_Activity.Foreground
                                tvnAct1.FontWeight = FontWeights.Bold
                                tvnAct1.IsExpanded = False
                                tvnAct1.Tag = "4" & prog.Substring(1) & " +"
                                tvnItm.Items.Add(tvnAct1)
                                tvnAct1.EndInit()

                                tvnItm.EndInit()
                                ' The intervention goes before the outcome's last child, the
                                ' interventions placeholder or list.
                                tvnOutLoad.Items.Insert(tvnOutLoad.Items.Count - 1, tvnItm)
                                Exit Sub
                            End If
                        Next
                    End If
                Next

            Case "4"          'Activity
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentAct = prog.Substring(0, pt).Trim
                parentAct = "3" & parentAct.Substring(1)
                pt = parentAct.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = parentAct.Substring(0, pt).Trim
                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For Each tvnItmLoad As TreeViewItem In tvnOutLoad.Items
                                    If tvnItmLoad.Tag.ToString = parentAct Then
                                        For ix As Integer = 0 To tvnItmLoad.Items.Count - 1
                                            With CType(tvnItmLoad.Items(ix), TreeViewItem)
                                                ' The activities list is the intervention's last
                                                ' child, so Count - 1 puts the new activity just
                                                ' before it.
                                                If .Tag.ToString.EndsWith("-"c) Then
                                                    Dim tvnAct As New TreeViewItem
                                                    tvnAct.BeginInit()

                                                    pt = parentAct.LastIndexOf(" "c)
                                                    Dim intvnum As Integer = ParseInt(
                                                        "0" & parentAct.Substring(pt).Trim, 0)
                                                    descrip = NNLinks.GetText(Acc_DB.NN_Type.actv, intvnum, num)
                                                    descrip = descrip.Replace(CRLF, ": ")
                                                    If chk_ShowCodes.IsChecked Then
                                                        descrip = num.ToString & " - " & descrip
                                                    End If
                                                    tvnAct.Header = descrip
                                                    tvnAct.Foreground = tb_Clr_Activity.Foreground
                                                    tvnAct.FontWeight = FontWeights.Normal
                                                    tvnAct.IsExpanded = True
                                                    tvnAct.Tag = prog
                                                    tvnAct.EndInit()
                                                    tvnItmLoad.Items.Insert(tvnItmLoad.Items.Count - 1, tvnAct)
                                                    Exit Sub
                                                End If
                                            End With
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
        End Select

    End Sub
    ''' <summary>
    ''' After a delete, the method puts the removed number back as a '!' choice at the top of the
    ''' open choice list for its level under the same parent. number is the last part of prog, for
    ''' example 7 for '2 12 345 7'. If that level's placeholder was never opened and still ends in
    ''' '+', nothing is added; opening it later queries the database and lists the number because it
    ''' is no longer used.
    ''' </summary>
    Private Sub Insert_Unused(prog As String)
        Dim parents As String
        Dim pt As Integer = prog.LastIndexOf(" "c)
        If pt = -1 Then Exit Sub

        Dim number As Integer = ParseInt("0" & prog.Substring(pt).Trim, 0)
        Dim sType As String = (prog & " ").Substring(0, 1)

        Select Case sType
            Case "0"          'Diagnosis
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString.EndsWith("-"c) Then
                        Dim tvnDgn As New TreeViewItem
                        tvnDgn.BeginInit()
                        parents = NNLinks.GetText(Acc_DB.NN_Type.diag, number)
                        parents = parents.Replace(CRLF, ": ")
                        If chk_ShowCodes.IsChecked Then
                            parents = number.ToString & " - " & parents
                        End If
                        tvnDgn.Header = parents
                        tvnDgn.Foreground = tb_Clr_Diagnosis.Foreground
                        tvnDgn.FontWeight = FontWeights.Regular
                        tvnDgn.IsExpanded = False
                        ' A choice tag is the real tag plus ' !', so '0 12' becomes '0 12 !'.
                        tvnDgn.Tag = prog & " !"
                        tvnDgn.EndInit()
                        ' An empty list uses Add; otherwise the choice goes first in the list.
                        If tvnDgnLoad.Items.Count = 0 Then
                            tvnDgnLoad.Items.Add(tvnDgn)
                        Else
                            tvnDgnLoad.Items.Insert(0, tvnDgn)
                        End If
                        Exit Sub
                    End If
                Next

            Case "1"          'Outcome
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = prog.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            ' Under a diagnosis, the only child ending in '-' is the outcomes
                            ' list.
                            If tvnOutLoad.Tag.ToString.EndsWith("-"c) Then
                                Dim tvnOut As New TreeViewItem
                                tvnOut.BeginInit()
                                parents = NNLinks.GetText(Acc_DB.NN_Type.outc, number)
                                parents = parents.Replace(CRLF, ": ")
                                If chk_ShowCodes.IsChecked Then
                                    parents = number.ToString & " - " & parents
                                End If
                                tvnOut.Header = parents
                                tvnOut.Foreground = tb_Clr_Outcome.Foreground
                                tvnOut.FontWeight = FontWeights.Regular
                                tvnOut.IsExpanded = False
                                tvnOut.Tag = prog & " !"
                                tvnOut.EndInit()
                                If tvnOutLoad.Items.Count = 0 Then
                                    tvnOutLoad.Items.Add(tvnOut)
                                Else
                                    tvnOutLoad.Items.Insert(0, tvnOut)
                                End If
                                Exit Sub
                            End If
                        Next
                    End If
                Next

            Case "2"          'Indicator
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = prog.Substring(0, pt).Trim
                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For Each tvnOthLoad As TreeViewItem In tvnOutLoad.Items
                                    ' Both the indicator list and the intervention list live under
                                    ' the outcome, so the level digit picks the indicator list.
                                    If tvnOthLoad.Tag.ToString.StartsWith("2") AndAlso
                                            tvnOthLoad.Tag.ToString.EndsWith("-"c) Then
                                        Dim tvnOth As New TreeViewItem
                                        tvnOth.BeginInit()

                                        pt = parentOutc.LastIndexOf(" "c)
                                        Dim outcnum As Integer = ParseInt(
                                            "0" & parentOutc.Substring(pt).Trim, 0)
                                        parents = NNLinks.GetText(Acc_DB.NN_Type.NOCScales, outcnum, number)
                                        parents = parents.Replace(CRLF, ": ")
                                        If chk_ShowCodes.IsChecked Then
                                            parents = number.ToString & " - " & parents
                                        End If
                                        tvnOth.Header = parents
                                        tvnOth.Foreground = tb_Clr_Indicator.Foreground
                                        tvnOth.FontWeight = FontWeights.Regular
                                        tvnOth.IsExpanded = False
                                        tvnOth.Tag = prog & " !"
                                        tvnOth.EndInit()
                                        If tvnOthLoad.Items.Count = 0 Then
                                            tvnOthLoad.Items.Add(tvnOth)
                                        Else
                                            tvnOthLoad.Items.Insert(0, tvnOth)
                                        End If
                                        Exit Sub
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

            ' The intervention list is found the same way as the indicator list, by level digit
            ' '3' and the '-' suffix, under the outcome and diagnosis rebuilt from prog.
            Case "3"          'Intervention
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = prog.Substring(0, pt).Trim

                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For Each tvnItmLoad As TreeViewItem In tvnOutLoad.Items
                                    If tvnItmLoad.Tag.ToString.StartsWith("3") AndAlso
                                            tvnItmLoad.Tag.ToString.EndsWith("-"c) Then
                                        Dim tvnItm As New TreeViewItem
                                        tvnItm.BeginInit()
                                        parents = NNLinks.GetText(Acc_DB.NN_Type.intv, number)
                                        parents = parents.Replace(CRLF, ": ")
                                        If chk_ShowCodes.IsChecked Then
                                            parents = number.ToString & " - " & parents
                                        End If
                                        tvnItm.Header = parents
                                        tvnItm.Foreground = tb_Clr_Intervention.Foreground
                                        tvnItm.FontWeight = FontWeights.Regular
                                        tvnItm.IsExpanded = False
                                        tvnItm.Tag = prog & " !"
                                        tvnItm.EndInit()
                                        If tvnItmLoad.Items.Count = 0 Then
                                            tvnItmLoad.Items.Add(tvnItm)
                                        Else
                                            tvnItmLoad.Items.Insert(0, tvnItm)
                                        End If
                                        Exit Sub
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

            Case "4"          'Activity
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                ' Three parent tags are rebuilt: '4 12 345 6540 3' gives '3 12 345 6540', then '1
                ' 12 345', then '0 12'.
                Dim parentAct = prog.Substring(0, pt).Trim
                parentAct = "3" & parentAct.Substring(1)
                pt = parentAct.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = parentAct.Substring(0, pt).Trim
                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For Each tvnItmLoad As TreeViewItem In tvnOutLoad.Items
                                    If tvnItmLoad.Tag.ToString = parentAct Then
                                        For Each tvnActLoad As TreeViewItem In tvnItmLoad.Items
                                            If tvnActLoad.Tag.ToString.EndsWith("-"c) Then
                                                Dim tvnAct As New TreeViewItem
                                                tvnAct.BeginInit()

                                                pt = parentAct.LastIndexOf(" "c)
                                                ' Activity text needs the intervention number, which
                                                ' is the last part of the intervention tag.
                                                Dim intvnum As Integer = ParseInt(
                                                    "0" & parentAct.Substring(pt).Trim, 0)
                                                parents = NNLinks.GetText(Acc_DB.NN_Type.actv, intvnum, number)
                                                parents = parents.Replace(CRLF, ": ")
                                                If chk_ShowCodes.IsChecked Then
                                                    parents = number.ToString & " - " & parents
                                                End If
                                                tvnAct.Header = parents
                                                tvnAct.Foreground = tb_Clr_Activity.Foreground
                                                tvnAct.FontWeight = FontWeights.Regular
                                                tvnAct.IsExpanded = False
                                                tvnAct.Tag = prog & " !"
                                                tvnAct.EndInit()
                                                If tvnActLoad.Items.Count = 0 Then
                                                    tvnActLoad.Items.Add(tvnAct)
                                                Else
                                                    tvnActLoad.Items.Insert(0, tvnAct)
                                                End If
                                                Exit Sub
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
        End Select

    End Sub
    ''' <summary>
    ''' The method removes the node for prog from the tree. A real node is matched by exact Tag,
    ''' while a '!' choice, whose tag is prog plus ' !', is matched with StartsWith inside the
    ''' choice list of its level. Real items come before their level's list among siblings, so when
    ''' both exist the real node is reached first; this is why cmd_AddItem_Click removes the choice
    ''' before inserting the real node.
    ''' </summary>
    Private Sub Remove_Node(prog As String)
        Dim parents As String
        Dim pt As Integer
        Select Case (prog & " ").Substring(0, 1)
            Case "0"          'Diagnosis
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    ' At the top level only the diagnoses list ends in '-': a choice is removed
                    ' from it; otherwise a diagnosis node with the exact tag is removed.
                    If tvnDgnLoad.Tag.ToString.EndsWith("-"c) Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString.StartsWith(prog) Then
                                ' Each removal is followed at once by Exit Sub, so the For Each
                                ' over the collection being changed never advances again.
                                tvnDgnLoad.Items.Remove(tvnOutLoad)
                                Exit Sub
                            End If
                        Next
                    Else
                        If tvnDgnLoad.Tag.ToString = prog Then
                            tv_NNProg.Items.Remove(tvnDgnLoad)
                            Exit Sub
                        End If
                    End If
                Next

            Case "1"          'Outcome
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                ' The parent diagnosis tag is rebuilt, so '1 12 345' gives '0 12'.
                parents = prog.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString.EndsWith("-"c) Then
                                For Each tvnOthLoad As TreeViewItem In tvnOutLoad.Items
                                    If tvnOthLoad.Tag.ToString.StartsWith(prog) Then
                                        tvnOutLoad.Items.Remove(tvnOthLoad)
                                        Exit Sub
                                    End If
                                Next
                            Else
                                If tvnOutLoad.Tag.ToString = prog Then
                                    tvnDgnLoad.Items.Remove(tvnOutLoad)
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                Next

            Case "2"          'Indicator
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = prog.Substring(0, pt).Trim
                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For Each tvnOthLoad As TreeViewItem In tvnOutLoad.Items
                                    ' Inside the indicator list a choice is removed; any other
                                    ' sibling is compared exactly, which finds a real indicator
                                    ' node.
                                    If tvnOthLoad.Tag.ToString.StartsWith("2") AndAlso
                                            tvnOthLoad.Tag.ToString.EndsWith("-"c) Then
                                        For Each tvnItm As TreeViewItem In tvnOthLoad.Items
                                            If tvnItm.Tag.ToString.StartsWith(prog) Then
                                                tvnOthLoad.Items.Remove(tvnItm)
                                                Exit Sub
                                            End If
                                        Next
                                    Else
                                        If tvnOthLoad.Tag.ToString = prog Then
                                            tvnOutLoad.Items.Remove(tvnOthLoad)
                                            Exit Sub
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

            Case "3"          'Intervention
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = prog.Substring(0, pt).Trim

                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For Each tvnItmLoad As TreeViewItem In tvnOutLoad.Items
                                    ' The intervention list is handled the same way: a choice
                                    ' inside it, or a real intervention by exact tag.
                                    If tvnItmLoad.Tag.ToString.StartsWith("3") AndAlso
                                            tvnItmLoad.Tag.ToString.EndsWith("-"c) Then
                                        For Each tvnItm As TreeViewItem In tvnItmLoad.Items
                                            If tvnItm.Tag.ToString.StartsWith(prog) Then
                                                tvnItmLoad.Items.Remove(tvnItm)
                                                Exit Sub
                                            End If
                                        Next
                                    Else
                                        If tvnItmLoad.Tag.ToString = prog Then
                                            tvnOutLoad.Items.Remove(tvnItmLoad)
                                            Exit Sub
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

            Case "4"          'Activity
                pt = prog.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentAct = prog.Substring(0, pt).Trim
                parentAct = "3" & parentAct.Substring(1)
                pt = parentAct.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                Dim parentOutc As String = parentAct.Substring(0, pt).Trim
                parentOutc = "1" & parentOutc.Substring(1)
                pt = parentOutc.LastIndexOf(" "c)
                If pt = -1 Then Exit Sub

                parents = parentOutc.Substring(0, pt).Trim
                parents = "0" & parents.Substring(1)
                For Each tvnDgnLoad As TreeViewItem In tv_NNProg.Items
                    If tvnDgnLoad.Tag.ToString = parents Then
                        For Each tvnOutLoad As TreeViewItem In tvnDgnLoad.Items
                            If tvnOutLoad.Tag.ToString = parentOutc Then
                                For Each tvnItmLoad As TreeViewItem In tvnOutLoad.Items
                                    If tvnItmLoad.Tag.ToString = parentAct Then
                                        For Each tvnActLoad As TreeViewItem In tvnItmLoad.Items
                                            ' Under an intervention, an activity is matched either
                                            ' directly among its children or, inside the
                                            ' activities list, as a choice.
                                            If tvnActLoad.Tag.ToString.StartsWith(prog) Then
                                                tvnItmLoad.Items.Remove(tvnActLoad)
                                                Exit Sub

                                            ElseIf tvnActLoad.Tag.ToString.EndsWith("-"c) Then
                                                For Each tvnNnNLoad As TreeViewItem In tvnActLoad.Items
                                                    If tvnNnNLoad.Tag.ToString.StartsWith(prog) Then
                                                        tvnActLoad.Items.Remove(tvnNnNLoad)
                                                        Exit Sub
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
        End Select

    End Sub
    ''' <summary>
    ''' When editing is allowed, the method shows the Add and Remove buttons and unlocks the three
    ''' scale combos; otherwise it hides and locks them, and it labels the window's state.
    ''' cbo_Scales_SelectionChanged ignores read-only combos, so this also decides whether level
    ''' changes are stored.
    ''' </summary>
    Private Sub Set_Access()
        If lclCanEdit Then
            cmd_AddItem.Visibility = Visibility.Visible
            cmd_RemoveItem.Visibility = Visibility.Visible
            cbo_IsReadOnly(cbo_Scales_0, False)
            cbo_IsReadOnly(cbo_Scales_1, False)
            cbo_IsReadOnly(cbo_Scales_2, False)
            lbl_IsEditable.Content = "Editable"
        Else
            cmd_AddItem.Visibility = Visibility.Collapsed
            cmd_RemoveItem.Visibility = Visibility.Collapsed
            cbo_IsReadOnly(cbo_Scales_0, True)
            cbo_IsReadOnly(cbo_Scales_1, True)
            cbo_IsReadOnly(cbo_Scales_2, True)
            lbl_IsEditable.Content = "Not Editable"
        End If

    End Sub
    ''' <summary>
    ''' The method stores one combo's selection as the matching level of the selected indicator: 0
    ''' current, 1 maintain, 2 increase-to. SelectedIndex -1 (no selection) is stored as 0 and
    ''' anything above 5 as 5, so picking index 3 in combo 1 sets MaintainLevel to 3. The indicator
    ''' is located from cmd_AddItem.Tag, which tv_NNProg_SelectedItemChanged set to the selected
    ''' node's tag.
    ''' </summary>
    Private Sub Update_Ind_Result(Indx As Integer)
        Dim val As Integer

        If Indx = 0 Then
            val = cbo_Scales_0.SelectedIndex

        ElseIf Indx = 1 Then
            val = cbo_Scales_1.SelectedIndex

        ElseIf Indx = 2 Then
            val = cbo_Scales_2.SelectedIndex

        Else
            Exit Sub

        End If

        If val < 0 Then
            val = 0
        ElseIf val > 5 Then
            val = 5
        End If
        Dim prog As String = cmd_AddItem.Tag.ToString

        Dim ind_loc As List(Of Integer) = Get_Location(cur_IHP, prog)
        ' If any slot is out of range, meaning the tag is not an indicator in the model, the
        ' change is dropped.
        If ind_loc.Count < 3 OrElse
                ind_loc(0) < 0 OrElse ind_loc(0) >= cur_IHP.NicNocs.Count OrElse
                ind_loc(1) < 0 OrElse ind_loc(1) >= cur_IHP.NicNocs(ind_loc(0)).Outcomes.Count OrElse
                ind_loc(2) < 0 OrElse ind_loc(2) >= cur_IHP.NicNocs(ind_loc(0)).Outcomes(ind_loc(1)).Indicators.Count Then
            Exit Sub
        End If

        With cur_IHP.NicNocs(ind_loc(0)).Outcomes(ind_loc(1)).Indicators(ind_loc(2))
            Select Case Indx
                Case 0
                    ' An unchanged level returns early, so the IHP is not marked modified.
                    If .CurrentLevel = val Then Exit Sub
                    .CurrentLevel = val
                Case 1
                    If .MaintainLevel = val Then Exit Sub
                    .MaintainLevel = val
                Case 2
                    If .Increase2Level = val Then Exit Sub
                    .Increase2Level = val
            End Select
        End With

        cur_IHP.NicNocs.Modified = True
        studRec.Modified("IHPz") = False

    End Sub

End Class
