' Handles focus, keystroke and focus-loss events for the Admin window's text boxes: assessment
' dates, form letters, saved selection-criteria names, report selection values, screening and
' immunization dates, export file names, the list-item editor, medication text and teacher
' details. Each GotFocus handler calls GotFocusTasks and puts a hint in DisplayInfo. Each
' PreviewLostKeyboardFocus handler checks the entry, then reformats it, stores it in the current
' objects or saves it to the database; on bad input it sets e.Handled to keep the focus. Boxes
' that share a handler are mapped to an index by ResolveControlIndex. Static InProcess flags stop
' a handler from running inside itself when message boxes or Focus calls raise focus events again.
' Option Compare Text makes every "=" string test here ignore case.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Deployment.Application.ApplicationDeployment
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Xml.XPath
Imports System.Xml.Serialization

Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.VarInfo_Module.VarType
Imports NAV4_DBAcc.VersionInfo_Module
Imports NA_rtfEditor
Imports DorvaLor
Imports DorvaLor.FldValidation
Imports DorvaLor.Share_Rpts

Imports Microsoft.Win32.Registry
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Admin
    Inherits System.Windows.Window

#Region " Local Module Declarations "

    ' Current school for primary local collections.

    ' Object to hold the SELECT FROM phrase; selected fields, and selection criteria.

    ' Collection of items to display in selection criteria.

#End Region

#Region " Class Level Definitions and Properties "

#End Region

#Region " Form Processing "
    ''' <summary>
    ''' One handler serves both ends of the assessment range; any box whose name does not end in
    ''' "From" is treated as the "To" box.
    ''' </summary>
    Private Sub txt_ImmAssess_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_ImmAssessFrom.GotFocus, txt_ImmAssessTo.GotFocus

        If CType(eventSender, TextBox).Name.EndsWith("From") Then
            GotFocusTasks(Me.txt_ImmAssessFrom)
            Me.DisplayInfo.Text = "Enter the beginning date of the assessment period."
        Else
            GotFocusTasks(Me.txt_ImmAssessTo)
            Me.DisplayInfo.Text = "Enter the ending date of the assessment period."
        End If
    End Sub
    ''' <summary>
    ''' Checks a date when the user leaves either assessment box. An empty entry or 1/01/1900 clears
    ''' the box. Any other valid date is shown with a two-digit year. An invalid date keeps the
    ''' focus in the box.
    ''' </summary>
    Private Sub txt_ImmAssess_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_ImmAssessFrom.PreviewLostKeyboardFocus, txt_ImmAssessTo.PreviewLostKeyboardFocus

        ' A Static local keeps its value between calls and is shared by both boxes, so the message
        ' box and the TB.Focus call below cannot start a second pass while this one runs.
        Static InProcess As Boolean
        Dim msg As String
        Dim tmp As String
        Dim TB As TextBox

        ' Nothing is checked while the window is starting up or shutting down.
        If InProcess OrElse StartUp_Shutdown Then Return
        Try
            InProcess = True

            ' Test for changed date entry.
            TB = CType(sender, TextBox)
            ' This Return is inside the Try, so the Finally block still clears InProcess.
            If TB.IsReadOnly Then Return
            tmp = TB.Text

            ' Test and reformat entered date value.
            If Date_Chk(tmp, 3, "M/dd/yyyy") Then
                If tmp.Length = 0 OrElse tmp = "1/01/1900" Then
                    TB.Text = ""
                Else
                    TB.Text = CDate(tmp).ToString("M/dd/yy")
                End If
            Else
                SoundBeep()
                msg = "That is not a valid date." & CRLF
                msg &= "Please enter a Valid Assessment Date."
                ShowMsg(msg, "Invalid Date Entered")
                TB.Focus()
                ' Setting e.Handled cancels the focus change, so the user must correct the date
                ' before leaving the box.
                e.Handled = True
            End If

        Catch ex As Exception
        Finally
            InProcess = False
        End Try

    End Sub

    Private Sub txt_Letter_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles rtb_Letter.GotFocus

        ' IsChecked is a nullable Boolean, so an unchecked or indeterminate option gives the
        ' view-only hint. Either way the selected report is scrolled back into view.
        If Me.opt_RptFor_3.IsChecked Then
            Me.DisplayInfo.Text = "Enter or edit text for form letters."
        Else
            Me.DisplayInfo.Text = "The displayed text may only be viewed, not changed."
        End If
        Me.lst_Reports.ScrollIntoView(Me.lst_Reports.SelectedItem)

    End Sub

    Private Sub txt_LetterName_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_LetterName.GotFocus

        GotFocusTasks(Me.txt_LetterName)
        Me.DisplayInfo.Text = "Enter the name of this form letter."

    End Sub

    Private Sub txt_CriteriaName_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_CriteriaName.GotFocus

        GotFocusTasks(Me.txt_CriteriaName)
        Me.DisplayInfo.Text = "Enter a name for this set of selection criteria."

    End Sub
    ''' <summary>
    ''' Checks the name typed for a saved set of selection criteria, then stores it in rpt_SelFlds
    ''' with a school number. It also adds a new entry to saved_SelCrit and lst_SavedCrit when no
    ''' saved set has the same name and school. If a different saved set already has that name and
    ''' school, the user must confirm the replace.
    ''' </summary>
    Private Sub txt_CriteriaName_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_CriteriaName.PreviewLostKeyboardFocus

        Static InProcess As Boolean
        Dim crName As String
        Dim curSel As String
        Dim crSchool As Integer
        Dim SelIdx As Integer
        Dim isnew As Boolean
        Dim i As Integer
        Dim cur As Cursor

        isnew = True
        cur = Me.Cursor
        If Not InProcess Then
            Try

                InProcess = True
                Me.Cursor = Cursors.Wait

                ' Get the current criteria name; test length and contents.
                crName = Me.txt_CriteriaName.Text.Trim
                ' A blank name clears the criteria name and stops here; the Finally block still
                ' restores the cursor.
                If crName.Length = 0 Then
                    rpt_SelFlds.Name = ""
                    Return
                End If
                ' The name is cut to 64 characters, and the cut text is written back so the user
                ' sees what will be stored.
                If crName.Length > 64 Then
                    crName = crName.Substring(0, 64)
                    Me.txt_CriteriaName.Text = crName
                End If
                ' Under Option Compare Text this test ignores case, so a name that differs only in
                ' case from the current one is not processed again.
                If crName = rpt_SelFlds.Name Then Return

                ' Set criteria's school to the current user's school; for administrators or an out-of-range school, to 999.
                If NA_Globals.IsAdministrator Then
                    crSchool = 999
                Else
                    ' Only school numbers from 1 to 999 are kept. Zero, negative numbers and
                    ' numbers of 1000 or more fall back to 999, which is also the school used for
                    ' administrators.
                    If tLcl_School.School_No > 0 AndAlso tLcl_School.School_No < 1000 Then
                        crSchool = tLcl_School.School_No
                    Else
                        crSchool = 999
                    End If
                End If

                ' Get the selected item's text from the Report's saved selection criteria list.
                SelIdx = Me.lst_SavedCrit.SelectedIndex
                If SelIdx > -1 Then
                    curSel = Get_lst_ItemText(Me.lst_SavedCrit, SelIdx)
                    ' List rows read "school - name", so the text after the first hyphen is the
                    ' name. For example, "12 - Fall list" gives "Fall list". Appending a space
                    ' keeps Substring in range when the hyphen is the last character: "12 -" gives
                    ' an empty name.
                    SelIdx = curSel.IndexOf("-")
                    If SelIdx > -1 Then
                        curSel = (curSel & " ").Substring(SelIdx + 1).Trim
                    End If
                Else
                    ' With no row selected, this marker is used as the selected name so the
                    ' compare below matches nothing real.
                    curSel = "~~~###~~~"
                End If

                ' Verify there is not another set of selection criteria with the same name and school combination.
                For i = 0 To Me.saved_SelCrit.Count - 1
                    ' A saved set counts as a duplicate only when both the name (ignoring case)
                    ' and the school number match.
                    If String.Compare(crName, Me.saved_SelCrit(i).Text, StringComparison.InvariantCultureIgnoreCase) = 0 _
                                AndAlso crSchool = Me.saved_SelCrit(i).Number Then
                        isnew = False
                        ' The match is the row that is already selected, so the user is keeping
                        ' that set's name and no prompt is needed.
                        If String.Compare(crName, curSel, StringComparison.InvariantCultureIgnoreCase) = 0 Then Exit For
                        curSel = "You already have a set of Selection Criteria saved with the name '" & crName & "'." & CRLF & CRLF
                        curSel &= "Do you want to replace it?" & CRLF
                        curSel &= "Press 'Yes' to continue and replace, or" & CRLF
                        curSel &= "Press 'No' to terminate this operation."
                        ' No is the default button. Choosing No returns before rpt_SelFlds is
                        ' changed; choosing Yes goes on, and because isnew is False no second
                        ' entry is added.
                        If System.Windows.MessageBox.Show(curSel, "Verify Replace", MessageBoxButton.YesNo,
                                        MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then
                            Return
                        End If
                    End If
                Next
                Me.rpt_SelFlds.School_No = crSchool
                Me.rpt_SelFlds.Name = crName

                ' New sets go first in saved_SelCrit but into list row 1, so list rows sit one
                ' position after their collection items. The empty-collection case appends
                ' instead. Either way row 1 is then selected.
                If isnew Then
                    If Me.saved_SelCrit.Count = 0 Then
                        Me.saved_SelCrit.Add(New TxtNum(crName, crSchool))
                        Add_lst_Item(Me.lst_SavedCrit, crSchool.ToString & " - " & crName)
                    Else
                        Me.saved_SelCrit.Insert(0, New TxtNum(crName, crSchool))
                        Insert_lst_Item(Me.lst_SavedCrit, 1, crSchool.ToString & " - " & crName)
                    End If
                    Me.lst_SavedCrit.SelectedIndex = 1
                End If

            Catch ex As Exception
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.FixAndRetry, 235224,
                              "Error attempting to save letter data to database.", ex,
                              "No remedy is available.", "Admin:cmd_SaveLetter_Click")
                ' HandleError decides whether the exception is raised again to the caller.
                If rethrow Then Throw

            Finally
                ' The Finally block runs on every Return above, so the cursor and InProcess are
                ' always reset.
                Me.Cursor = cur
                InProcess = False
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Index 0 is a single criterion value, and indexes 1 and 2 are the start and end of a range.
    ''' The report step is set to 3 while a value is typed; the focus-loss handler sets it back to
    ''' 1.
    ''' </summary>
    Private Sub txt_FldText_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) _
            Handles txt_FldText0.GotFocus, txt_FldText1.GotFocus, txt_FldText2.GotFocus

        Dim tbx As TextBox = Nothing
        Dim ndx As Integer

        ndx = ResolveControlIndex(sender, tbx)
        If ndx = -1 Then Return

        GotFocusTasks(tbx)
        Select Case ndx
            Case 0
                Me.DisplayInfo.Text = "Enter the selection criterion in this input area."
            Case 1
                Me.DisplayInfo.Text = "Enter the first item in the range of this selection criteria."
            Case 2
                Me.DisplayInfo.Text = "Enter the last item in the range of this selection criteria."
            Case Else
                Me.DisplayInfo.Text = ""
        End Select

        Set_RptStepNo(3)

    End Sub
    ''' <summary>
    ''' Checks a typed criterion value when its box loses focus, then builds the text shown for it
    ''' in lv_FldsList. Get_SelectionData supplies the display row and field definition being
    ''' edited; when it returns False nothing is done.
    ''' </summary>
    Private Sub txt_FldText_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles txt_FldText0.PreviewLostKeyboardFocus, txt_FldText1.PreviewLostKeyboardFocus, txt_FldText2.PreviewLostKeyboardFocus

        Dim saveprog As Boolean = prog_ctrl
        Dim tmp As String
        Dim ndx As Integer
        Dim tbx As TextBox = Nothing
        Dim fld As sqlItem
        Dim sel As dispAuxRec

        ndx = ResolveControlIndex(sender, tbx)
        If ndx = -1 Then Return

        sel = New dispAuxRec
        fld = New sqlItem(-1)
        If Get_SelectionData(sel, fld) Then
            tmp = tbx.Text
            ' Only non-empty text is checked, against the box's Tag type and the field's data
            ' length. Invalid text is cleared and the focus is put back.
            If tmp.Length <> 0 AndAlso Not Validate_SelectionText(tmp, tbx.Tag.ToString, ndx, fld.DataLength) Then
                tbx.Text = ""
                tbx.Focus()
                Return
            Else
                tbx.Text = tmp
            End If

            ' Ranges are stored as "start - end". For example, 10 typed in box 1 with 20 in box 2
            ' gives "10 - 20". A single value whose comparator starts with "<" becomes " - 5"
            ' (open start), and one starting with ">" becomes "5 - " (open end). The appended
            ' space keeps Substring valid when Comparators is empty.
            If ndx > 0 Then
                If ndx = 1 Then
                    tmp = tmp & " - " & Me.txt_FldText2.Text.Trim
                Else
                    tmp = Me.txt_FldText1.Text.Trim & " - " & tmp
                End If
            ElseIf (fld.Comparators & " ").Substring(0, 1) = "<" Then
                tmp = " - " & tmp
            ElseIf (fld.Comparators & " ").Substring(0, 1) = ">" Then
                tmp &= " - "
            End If

            fld.Reverse = Me.chk_ReverseSel.IsChecked.Value
            fld.DataSelected = tmp
            sel.Column2 = Build_SelDisplay(fld)

            Try
                ' prog_ctrl is raised while the list is rebound and set back to its earlier value
                ' afterwards. Setting ItemsSource to Nothing and then back makes the ListView read
                ' the rows again, so the changed Column2 text is shown.
                prog_ctrl = True
                Me.lv_FldsList.ItemsSource = Nothing
                Me.lv_FldsList.ItemsSource = Me.disp_FldsList
                Me.lv_FldsList.SelectedItem = sel
                Me.lv_FldsList.ScrollIntoView(sel)
            Catch ex As Exception
                Put2LogFile("Admin.txt_FldText_PreviewLostKeyboardFocus: Error - " & ex.Message)
            Finally
                prog_ctrl = saveprog
            End Try

            ' The step goes back to 1 after a single value or a range end. After a range start it
            ' goes back only when the range-end box is hidden.
            If ndx = 0 OrElse ndx = 2 Then
                Set_RptStepNo(1)
            Else
                Dim x As TextBox = GetControl(Me.txt_FldText0, 2)
                If Not x.IsVisible Then
                    Set_RptStepNo(1)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Double-clicking a date box fills in today's date, and a time box the current time, then
    ''' moves to the next control. Text, number and unknown types only beep.
    ''' </summary>
    Private Sub txt_FldText_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) _
            Handles txt_FldText0.MouseDoubleClick, txt_FldText1.MouseDoubleClick, txt_FldText2.MouseDoubleClick

        Dim tbx As TextBox
        Dim typ As String

        tbx = CType(sender, TextBox)
        If tbx.IsReadOnly Then Return

        typ = tbx.Tag.ToString.ToUpper
        If typ = "TEXT" Then
            SoundBeep()
        ElseIf typ = "NUMBER" Then
            SoundBeep()
        ElseIf typ = "DATE" Then
            tbx.Text = Date.Today.ToString("M/dd/yy")
            tbx.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
        ElseIf typ = "TIME" Then
            ' The time is passed to FmtTime as a number of the form hhmm. For example, 14:05 gives
            ' 14 * 100 + 5 = 1405.
            tbx.Text = FmtTime(Date.Now.Hour * 100 + Date.Now.Minute)
            tbx.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
        Else
            SoundBeep()
        End If

    End Sub
    ''' <summary>
    ''' Filters each key typed into a criterion box by its Tag type. Chk_KeyPress returns -1 to
    ''' reject the key. It returns 0 to replace the text with msg and keep editing. It returns 1 to
    ''' have msg checked as a finished entry and, if it passes, to move to the next control.
    ''' </summary>
    Private Sub txt_FldText_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) _
            Handles txt_FldText0.PreviewTextInput, txt_FldText1.PreviewTextInput, txt_FldText2.PreviewTextInput

        Static InProcess As Boolean
        Dim tbx As TextBox
        Dim msg As String
        Dim typ As String
        Dim retStat As Integer
        Dim origTxt As String
        Dim strt As Integer
        Dim lngth As Integer
        Dim ndx As Integer

        If InProcess Then Return
        Try
            InProcess = True
            msg = ""

            tbx = Nothing
            ndx = ResolveControlIndex(sender, tbx)
            If ndx = -1 Then Return

            origTxt = tbx.Text
            ' The caret start and selection length are read before the text changes so the caret
            ' can be placed again afterwards.
            strt = CType(e.OriginalSource, TextBox).SelectionStart
            lngth = CType(e.OriginalSource, TextBox).SelectionLength
            typ = tbx.Tag.ToString.ToUpper
            If typ = "TEXT" Then
                ' Semicolons are refused in text criteria before any other check.
                If e.Text = ";" Then
                    retStat = -1
                    SoundBeep()
                Else
                    retStat = Chk_KeyPress(e, "Text", msg)
                End If

            ElseIf typ = "NUMBER" Then
                retStat = Chk_KeyPress(e, "Real", msg)

            ElseIf typ = "DATE" Then
                retStat = Chk_KeyPress(e, "Date", msg)

            ElseIf typ = "TIME" Then
                retStat = Chk_KeyPress(e, "Time", msg)

            Else
                retStat = -1
            End If

            If retStat <> -1 Then
                If retStat = 0 Then
                    tbx.Text = msg
                    ' The caret moves by the change in text length plus the replaced selection.
                    ' For example, caret 2 in "12" with no selection and msg "123" gives 2 + 1 + 0
                    ' = 3. Caret 1 with two characters selected in "1234" and msg "154" gives 1 -
                    ' 1 + 2 = 2.
                    strt += msg.Length - origTxt.Length + lngth
                    If strt < 0 Then strt = 0
                    CType(e.OriginalSource, TextBox).SelectionStart = strt
                ElseIf retStat = 1 Then
                    If Validate_SelectionText(msg, tbx.Tag.ToString, ndx, -1) Then
                        tbx.Text = msg
                        tbx.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    Else
                        tbx.Focus()
                    End If
                End If
            End If
            ' The key is always marked handled, so WPF never inserts it itself. Every change
            ' reaches the box only through tbx.Text = msg above.
            e.Handled = True

        Catch ex As Exception
            Put2LogFile("Admin.txt_FldText_PreviewTextInput: Error - " & ex.Message)
        Finally
            InProcess = False
        End Try

    End Sub

    ''' <summary>
    ''' Focusing the screening box (index 0) or the immunization box (index 1) also checks the
    ''' matching action option.
    ''' </summary>
    Private Sub txt_Assign_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_Assign_0.GotFocus, txt_Assign_1.GotFocus
        Dim tmp As TextBox = Nothing
        Dim txtNdx As Integer

        txtNdx = ResolveControlIndex(eventSender, tmp)
        If txtNdx = -1 Then Return

        GotFocusTasks(tmp)
        Select Case txtNdx
            Case 0
                Me.DisplayInfo.Text = "Enter the screening date."
                Me.opt_Acts_1.IsChecked = True
            Case 1
                Me.DisplayInfo.Text = "Enter the immunization date."
                Me.opt_Acts_2.IsChecked = True
        End Select

    End Sub
    ''' <summary>
    ''' Checks a screening or immunization date when its box loses focus. The date must be valid and
    ''' not later than today; 1/01/1900 clears the box. The re-entry check and control lookup run
    ''' before the Try, so those Returns leave InProcess unchanged.
    ''' </summary>
    Private Sub txt_Assign_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_Assign_0.PreviewLostKeyboardFocus, txt_Assign_1.PreviewLostKeyboardFocus

        Static InProcess As Boolean
        Dim tb As TextBox = Nothing
        Dim tmp As String
        Dim msg As String
        Dim ndx As Integer

        If InProcess Then Return

        ndx = ResolveControlIndex(sender, tb)
        If ndx = -1 OrElse tb.IsReadOnly Then Return

        Try
            InProcess = True
            tmp = tb.Text

            If Date_Chk(tmp, 3, "M/dd/yyyy") Then
                If tmp = "1/01/1900" Then
                    tmp = "1/1/1900"
                    tb.Text = ""
                ElseIf CDate(tmp) > Date.Today Then
                    SoundBeep()
                    msg = "You may not enter a future date." & CRLF
                    If ndx = 0 Then
                        tmp = "Screening"
                    Else
                        tmp = "Immunization"
                    End If
                    msg &= "Please enter a valid " & tmp & " date (on or before today's date)."
                    ShowMsg(msg, "Invalid Date Entered")
                    tb.Text = ""
                    tb.Focus()
                    e.Handled = True
                Else
                    tb.Text = CDate(tmp).ToString("M/dd/yy")
                End If
            Else
                msg = "An invalid date has been entered; please correct."
                SoundBeep()
                ShowMsg(msg, "Invalid Date Entered")
                tb.Focus()
                e.Handled = True
            End If

        Catch ex As Exception
        Finally
            InProcess = False
        End Try

    End Sub

    Private Sub txt_Export2_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_Export2_0.GotFocus, txt_Export2_1.GotFocus

        Dim tbNdx As Integer
        Dim txtBx As TextBox = Nothing

        tbNdx = ResolveControlIndex(eventSender, txtBx)
        If tbNdx = -1 Then Return

        GotFocusTasks(txtBx)
        Me.DisplayInfo.Text = "Enter the filename, or use the 'Browse...' button."
        ' Export box 0 checks action option 3, and box 1 checks option 4.
        GetControl(Me.opt_Acts_0, 3 + tbNdx).IsChecked = True

    End Sub

    Private Sub txt_Edit_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_Edit.GotFocus

        If Not Me.txt_Edit.IsReadOnly Then
            ' When the editor can be changed and no list item is selected, the first item is
            ' selected so typing has a target.
            If Me.lst_List.SelectedIndex = -1 Then Me.lst_List.SelectedIndex = 0
            GotFocusTasks(Me.txt_Edit)
        End If
        Me.DisplayInfo.Text = "Change the text of an item selected in the above list."

    End Sub
    ''' <summary>
    ''' prog_ctrl stops this handler from running inside itself and also makes the focus-loss
    ''' handler skip while a key is handled. The Tag chooses the check: "Range" allows integers,
    ''' "Date" allows dates, and anything else is text. Update_List_Item then copies the result into
    ''' the list.
    ''' </summary>
    Private Sub txt_Edit_PreviewTextInput(eventSender As Object, eventArgs As System.Windows.Input.TextCompositionEventArgs) _
        Handles txt_Edit.PreviewTextInput

        If Me.prog_ctrl Then Return
        Me.prog_ctrl = True
        Try

            If Me.txt_Edit.Tag.ToString = "Range" Then
                KeypressValidate_Integer(eventSender, eventArgs)
            ElseIf Me.txt_Edit.Tag.ToString = "Date" Then
                KeypressValidate_Date(eventSender, eventArgs)
            Else
                KeypressValidate_Text(eventSender, eventArgs)
            End If
            Update_List_Item()

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.FixAndRetry, 235229,
                          "Error updating text of a list item.", ex,
                          "No remedy is available.", "Admin:txt_Edit_PreviewTextInput")
            If rethrow Then Throw
        Finally
            Me.prog_ctrl = False
        End Try

    End Sub
    ''' <summary>
    ''' Copies the edited text into the list item when the editor loses focus. If txt_Edit_Proc
    ''' returns False, the focus stays in the editor.
    ''' </summary>
    Private Sub txt_Edit_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_Edit.PreviewLostKeyboardFocus

        Static InProcess As Boolean
        If InProcess OrElse Me.txt_Edit.IsReadOnly OrElse Me.prog_ctrl Then Return

        Dim ndx As Integer

        Try
            InProcess = True
            Update_List_Item()
            If Not txt_Edit_Proc() Then e.Handled = True

            ' When the editor is taller than 30 units, the list selection is cleared and set again
            ' so a selection change fires even when the index is the same. With no selection, the
            ' index becomes 1 if the list has more than one item, otherwise 0. Index 0 becomes 1
            ' when the list has more than one item.
            If Me.txt_Edit.ActualHeight > 30 Then
                ndx = Me.lst_List.SelectedIndex
                If ndx = -1 Then
                    If Me.lst_List.Items.Count > 1 Then
                        ndx = 1
                    Else
                        ndx = 0
                    End If
                ElseIf ndx = 0 AndAlso Me.lst_List.Items.Count > 1 Then
                    ndx = 1
                End If
                Me.lst_List.SelectedIndex = -1
                Me.lst_List.SelectedIndex = ndx
            End If

        Catch ex As Exception
        Finally
            InProcess = False
        End Try

    End Sub

    Private Sub txt_MedDesc_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_MedDesc.GotFocus

        GotFocusTasks(Me.txt_MedDesc, True)
        Me.DisplayInfo.Text = "You may add a brief description of the medication."

    End Sub
    ''' <summary>
    ''' The description is only stored in cur_med here; no database call is made.
    ''' </summary>
    Private Sub txt_MedDesc_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_MedDesc.PreviewLostKeyboardFocus

        If Me.txt_MedDesc.IsReadOnly Then Return
        Me.cur_med.Description = Me.txt_MedDesc.Text

    End Sub
    Private Sub txt_Bldg_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_Bldg.GotFocus

        GotFocusTasks(Me.txt_Bldg)
        Me.DisplayInfo.Text = "Enter the " & Me.TchrBldgText & " for this teacher."

    End Sub
    ''' <summary>
    ''' Saves the building to the Teachers table only when the text changed. Under Option Compare
    ''' Text, a change of letter case alone is not saved.
    ''' </summary>
    Private Sub txt_Bldg_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_Bldg.PreviewLostKeyboardFocus

        Dim tmp As String
        Dim txt As String

        If Me.txt_Bldg.IsReadOnly Then Return

        tmp = Me.txt_Bldg.Text
        txt = current_Teacher.Building
        ' current_Teacher.Building is updated before DB_UpdRec, so the in-memory value stays
        ' changed even if the update fails.
        If txt = tmp Then Return

        current_Teacher.Building = tmp
        Try
            Teacherlst_All.DB_UpdRec(current_Teacher)
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.FixAndRetry, 235228,
                          "Error encountered while updating 'Teachers' Table.", ex,
                          "No remedy is available.", "Admin:txt_Bldg_Validating")
            If rethrow Then Throw
        End Try

    End Sub
    Private Sub txt_Notes_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_Notes.GotFocus

        GotFocusTasks(Me.txt_Notes, True)
        Me.DisplayInfo.Text = "Enter any notes you want to keep about this teacher."

    End Sub
    ''' <summary>
    ''' Saves changed teacher notes. The notes are kept in both current_Teacher and its contact
    ''' record; as with the building, a change of letter case alone is ignored.
    ''' </summary>
    Private Sub txt_Notes_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_Notes.PreviewLostKeyboardFocus

        Dim tmp As String
        Dim txt As String

        If Me.txt_Notes.IsReadOnly Then Return

        tmp = Me.txt_Notes.Text
        txt = current_Teacher.Notes
        If txt = tmp Then Return

        ' Update the Notes field in the current_Teacher object.
        current_Teacher.Notes = tmp

        ' Update the Contact record; if no Teacher contact is found, then add the contact.
        current_Contact.ContactData.Notes = tmp
        current_Contact.ContactData.Modified = True
        ' When the teacher has no "Teacher" contact yet, current_Contact is tied to this teacher
        ' by key and type "T". It also takes the teacher's name fields before it is added, so the
        ' saved record carries the notes.
        If current_Teacher.Contax.Get_Index("Teacher") = -1 Then
            With current_Contact
                .Source_Key = current_Teacher.Teacher_Key
                .Source_Type = "T"
                .Contact_Type = "Teacher"
                .ContactData.Last_Name = current_Teacher.Last_Name
                .ContactData.First_Name = current_Teacher.First_Name
                .ContactData.Middle_Initial = current_Teacher.Middle_Initial
            End With
            current_Teacher.Contax.Add(current_Contact)
        End If

        ' Update the database's 'Teachers' Table with the modified data; trap for errors.
        Try
            Teacherlst_All.DB_UpdRec(current_Teacher)
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.FixAndRetry, 235232,
                          "Error encountered while updating 'Teachers' Table.", ex,
                          "No remedy is available.", "Admin:txt_Notes_Validating")
            If rethrow Then Throw
        End Try

    End Sub
    Private Sub txt_RelAddr_GotFocus(eventSender As Object, eventArgs As EventArgs) _
        Handles txt_RelAddr_0.GotFocus, txt_RelAddr_1.GotFocus, txt_RelAddr_2.GotFocus,
                                           txt_RelAddr_3.GotFocus, txt_RelAddr_4.GotFocus, txt_RelAddr_5.GotFocus

        Dim tmp As TextBox = Nothing
        Dim txtNdx As Integer

        txtNdx = ResolveControlIndex(eventSender, tmp)
        If txtNdx = -1 Then Return

        GotFocusTasks(tmp)
        Select Case txtNdx
            Case 0
                Me.DisplayInfo.Text = "Enter the primary address of the teacher."
            Case 1
                Me.DisplayInfo.Text = "Enter the secondary address of the teacher (optional)."
            Case 2
                Me.DisplayInfo.Text = "Enter the city the teacher lives in."
            Case 3
                Me.DisplayInfo.Text = "Enter the state the teacher lives in."
            Case 4
                Me.DisplayInfo.Text = "Enter the teacher's zip code."
            Case 5
                Me.DisplayInfo.Text = "Enter the teacher's e-mail address."
        End Select

    End Sub

#End Region

End Class
