' Option Compare Text makes every `=` and `<>` string test below ignore case, including the button
' captions and the school and nurse value checks. The Admin window code here does three jobs. It
' moves student records between the database and text files (export, import or backup). It manages
' colour schemes held in the shared CS_ColorSchemes list, using CS_Current as the working item and
' disp_SL_CS_List as the display copy. It also writes school and nurse text fields into
' tLcl_School and then to the Schools table. Student moves run in two steps: the select button
' puts a path in txt_StudMove, and the move button later reads it. Colour schemes are never
' deleted directly; each one carries a Status code and is stored through PutListItem.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Windows.Documents
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Markup
Imports GARROTIA_DBAcc
Imports DorvaLor


Partial Public Class Admin
    Inherits System.Windows.Window

    '.. Student Move For Filing

    Private Sub cmd_StudMove_Click(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_StudMove_0.Click, cmd_StudMove_1.Click
        ' Button index 0 picks a file and index 1 performs the move; the two clicks share nothing
        ' but the text in txt_StudMove and the option and grade controls.
        Dim tCmdCtl As Button = Nothing
        Dim WhichOne As Integer
        Dim tFil As String = ""
        Dim tFName As String = ""
        Dim tPath As String = ""
        Dim tRec_Path As String = ""
        Dim sFileName As String = ""
        Dim Grade2Move As Integer
        Dim sGrade As String

        Dim fd As New Microsoft.Win32.OpenFileDialog()

        ' This static flag blocks re-entry while the file dialog is open or a move is running. It
        ' is cleared in Finally, so early Returns and exceptions inside the Try never leave the
        ' buttons dead.
        Static inHere As Boolean
        If inHere Then Return
        inHere = True

        Try
            ' A result of -1 means the sender could not be resolved, and the handler does nothing.
            WhichOne = ResolveControlIndex(eventSender, tCmdCtl)
            If WhichOne = -1 Then Return
            Select Case WhichOne
                Case 0  '... Select file
                    ' Text typed in the box takes priority; a default name is only built when the
                    ' box is empty.
                    tFil = txt_StudMove.Text.Trim
                    If opt_StudMove_0.IsChecked Then
                        If tFil.Length = 0 Then
                            sGrade = cbo_MoveGrade.Text
                            ' Any grade entry beginning with "(" is treated as all grades, the
                            ' same rule that gives -9 in the move step.
                            If sGrade.StartsWith("(") Then
                                tFil = "Grd_All"
                            Else
                                tFil = "Grd_" + sGrade
                            End If
                            ' The default name is the grade tag plus a two-digit year, month and
                            ' day, such as Grd_5_YYMMDD.txt, inside the BackUp folder under
                            ' uiAppPath_data. uiAppPath_data must already end with a path
                            ' separator for the join to work.
                            tFil += "_" & (Date.Today.Year Mod 100).ToString("00")
                            tFil += Date.Today.Month.ToString("00")
                            tFil += Date.Today.Day.ToString("00")
                            tFil = uiAppPath_data + "BackUp\" + tFil + ".txt"
                        End If
                        ' An OpenFileDialog is used to name the export target, so CheckFileExists
                        ' is off and a file that does not exist yet can be chosen.
                        fd.Title = "Search for Export Directory"
                        fd.ReadOnlyChecked = False
                        fd.ValidateNames = False
                        fd.CheckFileExists = False
                        fd.CheckPathExists = True
                    ElseIf opt_StudMove_1.IsChecked Then
                        If tFil.Length = 0 Then
                            ' The import default ignores the grade combo and always uses the
                            ' Grd_X_ prefix.
                            tFil = "Grd_X_" & (Date.Today.Year Mod 100).ToString("00")
                            tFil += Date.Today.Month.ToString("00")
                            tFil += Date.Today.Day.ToString("00")
                            tFil = uiAppPath_data + "BackUp\" + tFil + ".txt"
                        End If
                        ' For import, the chosen file must already exist.
                        fd.Title = "Locate Import File"
                        fd.CheckFileExists = True
                        fd.ValidateNames = True
                        fd.CheckPathExists = True
                        Split_PthFn(tFil, tPath, tFName)
                        fd.InitialDirectory = tPath
                        fd.FileName = tFName
                    ElseIf opt_StudMove_2.IsChecked Then
                        If tFil.Length = 0 Then
                            sGrade = cbo_MoveGrade.Text
                            If sGrade.StartsWith("(") Then
                                tFil = "Grd_All"
                            Else
                                tFil = "Grd_" + sGrade
                            End If
                            tFil += "_" & (Date.Today.Year Mod 100).ToString("00")
                            tFil += Date.Today.Month.ToString("00")
                            tFil += Date.Today.Day.ToString("00")
                            tFil = uiAppPath_data + "BackUp\" + tFil + ".txt"
                        End If
                        fd.Title = "Locate Backup Directory"
                        fd.ReadOnlyChecked = False
                        fd.ValidateNames = False
                        fd.CheckFileExists = False
                        fd.CheckPathExists = True
                    End If
                    ' The two parts returned by Split_PthFn seed the dialog's starting folder and
                    ' file name for all three options.
                    Split_PthFn(tFil, tPath, tFName)
                    fd.InitialDirectory = tPath
                    tFil = tFName
                    fd.FileName = tFil
                    fd.DefaultExt = "txt"
                    ' tFil is reused here to hold the filter string.
                    tFil = "Text Files (*.txt)|*.txt|All Files|*.*"
                    fd.Filter = tFil
                    ' Cancelling the dialog, or a null result, leaves txt_StudMove unchanged.
                    If Not fd.ShowDialog().GetValueOrDefault Then Return

                    tRec_Path = fd.FileName
                    If tRec_Path.Length = 0 Then
                        Return
                    End If
                    ' The chosen path is written only to the textbox; the move button reads it
                    ' back from there.
                    txt_StudMove.Text = tRec_Path

                Case 1  '... Move students
                    Dim bExportSave As Boolean = chk_ExportSave.IsChecked.Value
                    tRec_Path = txt_StudMove.Text.Trim
                    ' When saving to a file is requested, the path must split into a non-empty
                    ' folder and a non-empty file name. Otherwise the path is cleared and the
                    ' export or import routine receives an empty string.
                    If bExportSave Then
                        If tRec_Path.Length = 0 Then
                            tFil = "Please enter a path and file name."
                            ShowMsg(tFil, "Filename Required")
                            txt_StudMove.Focus()
                            Return
                        Else
                            Split_PthFn(tRec_Path, tFil, sFileName)
                            If tFil.Length = 0 OrElse sFileName.Length = 0 Then
                                tFil = "Please enter a file name."
                                ShowMsg(tFil, "Filename Required")
                                txt_StudMove.Focus()
                                Return
                            End If
                        End If
                    Else
                        tRec_Path = ""
                    End If
                    Me.Cursor = Input.Cursors.Wait
                    '... Get Grade to Import: -9 = 'All Grades'
                    sGrade = cbo_MoveGrade.Text
                    If sGrade.StartsWith("(") Then
                        Grade2Move = -9
                    ElseIf sGrade.Length = 3 AndAlso sGrade.StartsWith("'") Then
                        Grade2Move = Convert_Grade(sGrade)  '... Get number from format "'3" (1st chr = ')
                    ElseIf sGrade.Length > 4 AndAlso sGrade.StartsWith("Sr.+") Then
                        Grade2Move = ParseInt(sGrade.Substring(4).Trim) + 12  '... Get number from format "Sr.+2"
                    Else
                        Grade2Move = ParseInt(GetLeadingNos(sGrade))  '... Get number from beginning digits
                    End If
                    Me.Cursor = Input.Cursors.Wait
                    If opt_StudMove_0.IsChecked Then  '.. 1) Export only
                        ' An empty list from Student_List_in_Grade skips the export silently, with
                        ' no message.
                        tFil = Student_List_in_Grade(CShort(Grade2Move))
                        If tFil.Length > 0 Then
                            '... Export students to file
                            If Export_Students(tFil, tRec_Path, "No") Then
                                tFil = "Student records written to file."
                                ShowMsg(tFil, "Data Export Successful!")
                            Else
                                tFil = "No student records were put to file."
                                MessageBox.Show(tFil,
                                        "Data Export Failed",
                                        MessageBoxButton.OK,
                                        MessageBoxImage.Exclamation,
                                        MessageBoxResult.OK)
                            End If
                        End If
                    ElseIf opt_StudMove_1.IsChecked Then  '.. 2) Import only
                        ' The import result replaces the grade number in Grade2Move, and the
                        ' rebuild check below then reads that result.
                        Grade2Move = Import_Students(tRec_Path)
                    ElseIf opt_StudMove_2.IsChecked Then  '.. 3) Save to backup
                        tFil = Student_List_in_Grade(CShort(Grade2Move))
                        If tFil.Length > 0 Then
                            '... Export students to file
                            If Export_Students(tFil, tRec_Path, "Yes") Then
                                tFil = "Student records written to file."
                                ShowMsg(tFil, "Data Export Successful!")
                            Else
                                tFil = "No student records were put to file."
                                MessageBox.Show(tFil,
                                        "Data Export Failed",
                                        MessageBoxButton.OK,
                                        MessageBoxImage.Exclamation,
                                        MessageBoxResult.OK)
                            End If
                        End If
                    End If
                    Me.Cursor = Input.Cursors.Arrow
                    ' Export-only never triggers a rebuild. After an import or backup, any
                    ' non-zero Grade2Move asks the open control panel to rebuild. A backup of all
                    ' grades (-9) therefore rebuilds, while a backup of grade 0 does not.
                    If Not opt_StudMove_0.IsChecked.GetValueOrDefault AndAlso Grade2Move <> 0 Then
                        ' Administrators are signalled through the AdminCP window's Remote_Cmd
                        ' property, and other users through the ControlPanel default indexer.
                        ' Grade2Move is reused as the window index, and -1 means that window is
                        ' not open.
                        If NA_Globals.IsAdministrator Then
                            Grade2Move = Get_Form_Index("AdminCP")
                            If Grade2Move > -1 Then
                                CType(My.Application.Windows(Grade2Move), AdminCP).Remote_Cmd = "RBld"
                            End If
                        Else
                            Grade2Move = Get_Form_Index("ControlPanel")
                            If Grade2Move > -1 Then
                                CType(My.Application.Windows(Grade2Move), ControlPanel)("RBld") = ""
                            End If
                        End If
                    End If


            End Select

        Catch ex As Exception
            ' errhdlr decides whether to rethrow; in either case Finally restores the cursor and
            ' clears the guard.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ShowMsg_LogError, 235226,
                    "Error encountered while moving students to/from the database.",
                    ex, "No remedy is available.",
                    "Admin:cmd_StudMove_Click")
            If rethrow Then Throw

        Finally
            Me.Cursor = Input.Cursors.Arrow
            inHere = False
        End Try

    End Sub

    '... Color Scheme events

    Private Sub cmd_Clr_Delete_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Clr_Delete.Click
        ' The button's caption selects the action. "_Add New" creates or copies a scheme. Any
        ' other caption, such as the "_Remove" set when editing is unlocked, removes the selected
        ' scheme.
        Dim tIdx As Integer
        Dim tSchIdx As Integer
        Dim sMsg As String

        ' The list-view index is also used as an index into CS_ColorSchemes when copying, so both
        ' lists are assumed to keep the same order.
        tIdx = lv_CS_List.SelectedIndex
        If cmd_Clr_Delete.Content.ToString = "_Add New" Then
            If tIdx = -1 Then  '... Add new color scheme
                ' With nothing selected a blank scheme is created; with a selection, the selected
                ' scheme is copied and renamed from its own name.
                CS_Current = New clsClrScheme
                CS_Current.CS_Name = CS_ColorSchemes.CreateNewName("ColorScheme1")

            Else  '... Copy selected color scheme to new one
                CS_Current = CS_ColorSchemes(tIdx).Copy
                CS_Current.CS_Name = CS_ColorSchemes.CreateNewName(CS_Current.CS_Name)

            End If
            ' Networked users stamp new schemes with the local school number; everyone else stamps
            ' them with 999.
            If CurrentUser = UserType.Networked Then
                CS_Current.School_No = tLcl_School.School_No
            Else
                CS_Current.School_No = 999
            End If
            ' Status codes used in this file are 2 for new, 1 for changed and -1 for marked for
            ' deletion. A scheme with status 0 cannot be saved.
            CS_Current.Status = 2
            ' Count before Add is the index the new scheme receives.
            tIdx = CS_ColorSchemes.Count
            CS_ColorSchemes.Add(CS_Current)
            disp_SL_CS_List.Add(New dispSimpleItem(CS_Current.School_No, CS_Current.CS_Name))
            lv_CS_List.ItemsSource = disp_SL_CS_List  '... Display the 'new' color scheme
            lv_CS_List.ScrollIntoView(CS_Current)
            lv_CS_List.SelectedItem = CS_Current

        Else  '... Remove selected color scheme
            ' Removal needs a selected row. The confirmation and the deletion act on CS_Current,
            ' which is assumed to be the selected scheme.
            If tIdx = -1 Then Return
            sMsg = "Are you sure you want to delete the color scheme named '" & CS_Current.CS_Name & "'?"
            If MessageBox.Show(sMsg, "Verify Deletion",
                               MessageBoxButton.YesNo) <> MessageBoxResult.Yes Then
                Return
            End If
            ' The scheme stays in CS_ColorSchemes with status -1, and PutListItem stores that
            ' flag. Only the display list loses the row.
            CS_Current.Status = -1  '... Mark for deletion when user saves color schemes to the DB
            tSchIdx = CS_ColorSchemes.IndexOf(CS_Current)
            If tSchIdx = -1 Then
                Put2LogFile("Admin.cmd_Clr_Delete_Click: Could not locate color scheme!")
                Return
            Else
                CS_ColorSchemes.PutListItem(tSchIdx)
            End If

            ' Selection stays at the same position, or moves back one if the last row was removed.
            ' For example, with 3 rows, removing index 2 leaves 2 rows and selects index 1;
            ' removing the only row gives -1, which clears the selection.
            disp_SL_CS_List.RemoveAt(tIdx)
            lv_CS_List.ItemsSource = disp_SL_CS_List  '... Display the updated color scheme list
            If tIdx >= disp_SL_CS_List.Count Then tIdx -= 1
            lv_CS_List.SelectedIndex = tIdx
        End If

    End Sub

    ''' <summary>
    ''' The button has two states. "Allow _Changes" unlocks the name box, sliders, font size and
    ''' font list, and switches the caption to "_Save". "_Save" validates the name and then either
    ''' updates the scheme in place or saves it as a new copy.
    ''' </summary>
    Private Sub cmd_Clr_SaveAs_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Clr_SaveAs.Click
        Dim tMsg As String
        Dim tName As String
        Dim bSame As Boolean
        Dim bDup As Boolean
        Dim tIx2 As Integer

        tName = txt_ClrSchemeName.Text.Trim
        ' CS_Current must be found in CS_ColorSchemes; otherwise the click only logs and beeps.
        ' tIx2 is the index that PutListItem finally stores.
        tIx2 = CS_ColorSchemes.IndexOf(CS_Current)
        If tIx2 = -1 Then
            Put2LogFile("Admin.cmd_Clr_SaveAs_Click: Could not locate color scheme!")
            SoundBeep()
            Return
        End If
        If cmd_Clr_SaveAs.Content.ToString = "Allow _Changes" Then
            '... Change color scheme data
            cmd_Clr_SaveAs.Content = "_Save"
            cmd_Clr_SaveAs.ToolTip = "Press this button to save this color scheme."
            ' The delete button becomes "_Remove" only for schemes whose school number is not 999;
            ' for those stamped 999 it keeps its current caption.
            If CS_Current.School_No <> 999 Then  '... Color scheme was added by user
                cmd_Clr_Delete.Content = "_Remove"
                cmd_Clr_Delete.ToolTip = "Press this button to remove the selected color scheme."
            End If

            txt_ClrSchemeName.IsReadOnly = False
            sp_ClrSliders.IsEnabled = True
            txt_CS_Fontsize.IsEnabled = True
            disp_SL_CS_Fonts.AllEnabled(lv_CS_Fonts) = True

        Else  '... Save updated color scheme data, must have valid name
            ' A scheme whose status is still 0 is not saved.
            If CS_Current.Status = 0 Then Return
            If tName.Length = 0 Then  '... Check for valid input
                tName = "Please enter the name under which you want to save this color scheme."
                ShowMsg(tName, "Missing Color Scheme Name")
                txt_ClrSchemeInput.Focus()
                Return
            Else
                ' bSame means the name was left unchanged, ignoring case.
                bSame = (String.Compare(tName, CS_Current.CS_Name, StringComparison.InvariantCultureIgnoreCase) = 0)
                bDup = False
                ' A clash counts only against another scheme belonging to the same school. When a
                ' networked user edits a 999 scheme, the local school number is used for the
                ' check, because the saved copy will carry it. For example, a networked user
                ' renaming a 999 scheme clashes with a same-named scheme of the local school but
                ' not with another 999 one.
                For cSch As Integer = 0 To CS_ColorSchemes.Count - 1
                    If cSch <> tIx2 Then
                        If String.Compare(tName, CS_ColorSchemes(cSch).CS_Name, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            If CurrentUser = UserType.Networked AndAlso CS_Current.School_No = 999 Then
                                If CS_ColorSchemes(cSch).School_No = tLcl_School.School_No Then
                                    bDup = True
                                End If
                            Else
                                If CS_ColorSchemes(cSch).School_No = CS_Current.School_No Then
                                    bDup = True
                                End If
                            End If
                            If bDup Then
                                tMsg = "You already have a color scheme with that name." & CRLF
                                tMsg += "Please change the name to be unique."
                                ShowMsg(tMsg, "Duplicate Color Scheme Name")
                                txt_ClrSchemeInput.Focus()
                                Return
                            End If
                        End If
                    End If
                Next
                ' An unchanged name updates the existing entry with status 1, except for a
                ' networked user on a 999 scheme. That case, and any rename, fall through and save
                ' a new copy, leaving the original entry as it was.
                If bSame Then
                    If CurrentUser <> UserType.Networked OrElse CS_Current.School_No <> 999 Then
                        CS_Current.Status = 1
                        GoTo Save_CS_Changes
                    End If
                End If
                ' The copy is taken from the stored entry at tIx2, is given the typed name and is
                ' added with status 2.
                CS_Current = CS_ColorSchemes(tIx2).Copy  '... Devise a new 'copy'
                CS_Current.CS_Name = tName  '... Start with name input
                If CurrentUser = UserType.Networked AndAlso CS_Current.School_No = 999 Then
                    CS_Current.School_No = tLcl_School.School_No
                End If
                CS_Current.Status = 2
                ' tIx2 now points at the new copy, so the PutListItem call below stores the copy
                ' and not the original.
                tIx2 = CS_ColorSchemes.Count
                CS_ColorSchemes.Add(CS_Current)
                Dim tCbo_ClrSch As New dispSimpleItem(CS_Current.School_No, CS_Current.CS_Name)

                tCbo_ClrSch.IsEnabled = True
                disp_SL_CS_List.Add(tCbo_ClrSch)
                lv_CS_List.ItemsSource = disp_SL_CS_List  '... Display the 'new' color scheme
                lv_CS_List.ScrollIntoView(CS_Current)
                lv_CS_List.SelectedItem = CS_Current


' Both the in-place update and the new copy reach the single PutListItem call, each with its own
' tIx2.
Save_CS_Changes:
            '... Color scheme data
            End If
            CS_ColorSchemes.PutListItem(tIx2)

        End If

    End Sub

#Region "Input Data Validation"

    Private Sub txt_MouseUp(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) _
            Handles txt_School_0.IsMouseCaptureWithinChanged, txt_School_1.IsMouseCaptureWithinChanged, txt_School_2.IsMouseCaptureWithinChanged,
                    txt_School_3.IsMouseCaptureWithinChanged, txt_School_4.IsMouseCaptureWithinChanged, txt_School_5.IsMouseCaptureWithinChanged,
                    txt_School_6.IsMouseCaptureWithinChanged, txt_School_7.IsMouseCaptureWithinChanged, txt_School_8.IsMouseCaptureWithinChanged,
                    txt_Nurse_0.IsMouseCaptureWithinChanged, txt_Nurse_2.IsMouseCaptureWithinChanged, txt_ImmAssessFrom.IsMouseCaptureWithinChanged,
                    txt_ImmAssessTo.IsMouseCaptureWithinChanged, txt_LetterName.IsMouseCaptureWithinChanged, txt_CriteriaName.IsMouseCaptureWithinChanged,
                    txt_FldText0.IsMouseCaptureWithinChanged,
                    txt_FldText1.IsMouseCaptureWithinChanged, txt_FldText2.IsMouseCaptureWithinChanged, txt_Assign_0.IsMouseCaptureWithinChanged,
                    txt_Assign_1.IsMouseCaptureWithinChanged, txt_MedDesc.IsMouseCaptureWithinChanged, txt_RelName_0.IsMouseCaptureWithinChanged,
                    txt_RelName_1.IsMouseCaptureWithinChanged, txt_RelName_2.IsMouseCaptureWithinChanged, txt_RelAddr_0.IsMouseCaptureWithinChanged,
                    txt_RelAddr_1.IsMouseCaptureWithinChanged, txt_RelAddr_2.IsMouseCaptureWithinChanged, txt_RelAddr_3.IsMouseCaptureWithinChanged,
                    txt_RelAddr_4.IsMouseCaptureWithinChanged, txt_RelAddr_5.IsMouseCaptureWithinChanged, txt_RelPhone_0.IsMouseCaptureWithinChanged,
                    txt_RelPhone_1.IsMouseCaptureWithinChanged, txt_RelPhone_5.IsMouseCaptureWithinChanged, txt_RelPhone_2.IsMouseCaptureWithinChanged,
                    txt_RelPhone_3.IsMouseCaptureWithinChanged, txt_RelPhone_4.IsMouseCaptureWithinChanged, txt_Bldg.IsMouseCaptureWithinChanged,
                    txt_Notes.IsMouseCaptureWithinChanged, txt_StudMove.IsMouseCaptureWithinChanged, txt_SourceFile_0.IsMouseCaptureWithinChanged, txt_CS_Fontsize.IsMouseCaptureWithinChanged
        ' Every control listed in Handles is a TextBox, so the cast holds; the click handling
        ' itself is done in MouseClickInTextbox.
        Dim tCtl As TextBox
        tCtl = CType(sender, TextBox)
        MouseClickInTextbox(tCtl)
    End Sub

    Private Sub Check_KeyPress_Date(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_ImmAssessFrom.PreviewTextInput,
            txt_ImmAssessTo.PreviewTextInput, txt_Assign_0.PreviewTextInput, txt_Assign_1.PreviewTextInput
        ' The date fields share a keystroke filter, while the font size field (below) uses an
        ' integer filter.
        KeypressValidate_Date(sender, e)
    End Sub

    Private Sub Check_KeyPress_Integer(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_CS_Fontsize.PreviewTextInput
        KeypressValidate_Integer(sender, e)
    End Sub

    Private Sub Check_KeyPress_Text(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) _
            Handles txt_School_0.PreviewTextInput, txt_School_1.PreviewTextInput, txt_School_2.PreviewTextInput, txt_School_3.PreviewTextInput,
                txt_School_4.PreviewTextInput, txt_School_5.PreviewTextInput, txt_School_6.PreviewTextInput, txt_School_7.PreviewTextInput,
                txt_School_8.PreviewTextInput, txt_Nurse_0.PreviewTextInput, txt_Nurse_2.PreviewTextInput, txt_LetterName.PreviewTextInput, txt_CriteriaName.PreviewTextInput,
                txt_MedDesc.PreviewTextInput, txt_RelName_0.PreviewTextInput, txt_RelName_1.PreviewTextInput, txt_RelName_2.PreviewTextInput,
                txt_RelAddr_0.PreviewTextInput, txt_RelAddr_1.PreviewTextInput, txt_RelAddr_2.PreviewTextInput, txt_RelAddr_3.PreviewTextInput,
                txt_RelAddr_4.PreviewTextInput, txt_RelAddr_5.PreviewTextInput, txt_RelPhone_0.PreviewTextInput, txt_RelPhone_1.PreviewTextInput,
                txt_RelPhone_5.PreviewTextInput, txt_RelPhone_2.PreviewTextInput, txt_RelPhone_3.PreviewTextInput, txt_RelPhone_4.PreviewTextInput,
                txt_Bldg.PreviewTextInput, txt_Notes.PreviewTextInput, txt_StudMove.PreviewTextInput, txt_SourceFile_0.PreviewTextInput
        ' All free-text fields, including the student move path, pass their keystrokes through the
        ' shared text validator.
        KeypressValidate_Text(sender, e)
    End Sub

    Private Sub txt_2Speech_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles txt_MedDesc.KeyUp, txt_Notes.KeyUp
        Try
            ' Ctrl+Alt+S in the medical description or notes box starts speech entry. Any
            ' exception from it is swallowed, so typing is never interrupted.
            If (e.KeyboardDevice.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
                If (e.KeyboardDevice.Modifiers And ModifierKeys.Alt) = ModifierKeys.Alt Then
                    If e.Key = Key.S Then
                        EnterTextViaSpeech(CType(sender, TextBox))
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub txt_Date_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
            Handles txt_ImmAssessFrom.MouseDoubleClick, txt_ImmAssessTo.MouseDoubleClick, txt_Assign_0.MouseDoubleClick, txt_Assign_1.MouseDoubleClick
        ' Cast the sender object to a TextBox object.
        Dim tCtl As TextBox
        ' A double-click fills the box with today's date in M/dd/yy form, for example a
        ' single-digit month followed by a two-digit day and year. The slash follows the culture's
        ' date separator. Read-only boxes are left alone.
        tCtl = CType(sender, TextBox)

        ' Put today's date into an editable textbox.
        If Not tCtl.IsReadOnly Then tCtl.Text = Date.Today.ToString("M/dd/yy")

    End Sub

    '... Name of nurse preparing reports
    Private Sub txt_Nurse_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txt_Nurse_0.GotFocus, txt_Nurse_2.GotFocus
        ' Only indices 0 (name) and 2 (phone) are wired up; the handler sets the help text shown
        ' in DisplayInfo.
        Dim WhichOne As Integer
        Dim tCtl As TextBox = Nothing
        WhichOne = ResolveControlIndex(eventSender, tCtl)
        If WhichOne = -1 Then Return
        GotFocusTasks(tCtl)
        Select Case WhichOne
            Case 0  '... Name
                DisplayInfo.Text = "Enter your name, as you would like for it to appear on reports and form letters."
            Case 2  '... Phone
                DisplayInfo.Text = "Enter your phone number, as you would like for it to appear on reports and form letters."
        End Select

    End Sub

    ''' <summary>
    ''' When a nurse field loses focus, its value is copied into tLcl_School and the Schools row is
    ''' updated. A name change also updates the matching Users record.
    ''' </summary>
    Private Sub txt_Nurse_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
            Handles txt_Nurse_0.PreviewLostKeyboardFocus, txt_Nurse_2.PreviewLostKeyboardFocus
        Dim tData As String
        Dim tStr2 As String
        Dim tIdx As Integer
        Dim WhichOne As Integer
        Dim tCtl As TextBox = Nothing

        WhichOne = ResolveControlIndex(sender, tCtl)
        ' Read-only fields are skipped, so viewing never writes to the database.
        If WhichOne = -1 OrElse tCtl.IsReadOnly Then
            Return
        Else
            tData = tCtl.Text
        End If

        Select Case WhichOne
            Case 0  '... Handle 'Name' of nurse
                ' Because comparison ignores case, a change of letter case alone is treated as no
                ' change and is not saved.
                If tLcl_School.Nurse_Name = tData Then Exit Sub
                tLcl_School.Nurse_Name = tData
                ' The initials are the combo text up to the first space. For example, "AB - some
                ' name" gives "AB", which is used with the school number to find the Users record.
                tStr2 = cbo_NurseInits.Text
                tIdx = tStr2.IndexOf(" "c)
                If tIdx > -1 Then tStr2 = tStr2.Substring(0, tIdx)
                Dim tRcd As NA_User = NA_Users.Find_Rec(tLcl_School.School_No, tStr2)
                ' A record with empty Initials is treated as not found. A Users update error goes
                ' through errhdlr, and if it is not rethrown, the Schools update below still runs.
                If tRcd.Initials.Length > 0 AndAlso tData <> tRcd.User_Name Then
                    tRcd.User_Name = tData
                    Try
                        NA_Users.DB_UpdRec(tRcd)

                    Catch exA As Exception
                        rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ShowMsg_LogError, 235484,
                                "Error updating the Users table." & CRLF & exA.Message,
                                exA, "No remedy is available.",
                                "Admin:Txt_Nurse_Validating")
                        If rethrow Then Throw

                    End Try

                End If
            Case 2  '... Handle 'Phone' of nurse
                ' The phone number is formatted and written back to the box before the comparison,
                ' so stored and typed values are compared in formatted form.
                tData = FmtPhone(tData)
                tCtl.Text = tData
                If tLcl_School.Nurse_Phone = tData Then Exit Sub
                tLcl_School.Nurse_Phone = tData
            Case Else
                Return

        End Select

        ' Both fields share this update. Share_Data is refreshed only after DB_UpdRec succeeds.
        Try
            Dim tSchools As New Schools
            tSchools.DB_UpdRec(tLcl_School)
            Open_IRpts.Share_Data = DB_Access.Share_Acc_DB

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ShowMsg_LogError, 235233,
                    "Error encountered while updating 'Schools' Table.",
                    ex, "No remedy is available.",
                    "Admin:txt_Nurse_Validating")
            If rethrow Then Throw
            Return

        End Try

    End Sub

    Private Sub txt_School_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txt_School_0.GotFocus,
            txt_School_1.GotFocus, txt_School_2.GotFocus, txt_School_3.GotFocus, txt_School_4.GotFocus, txt_School_5.GotFocus, txt_School_6.GotFocus,
            txt_School_7.GotFocus, txt_School_8.GotFocus
        Dim WhichOne As Integer
        Dim tCtl As TextBox = Nothing
        WhichOne = ResolveControlIndex(eventSender, tCtl)
        If WhichOne = -1 Then Return
        GotFocusTasks(tCtl)
        Select Case WhichOne
            Case 0  '... Name
                DisplayInfo.Text = "Enter your school's name, as you would like for it to appear on reports and form letters."
            Case 1  '... Address 1
                DisplayInfo.Text = "Enter your school's primary address, as you would like for it to appear on reports and form letters."
            Case 2  '... Address 2
                DisplayInfo.Text = "Enter your school's secondary address, as you would like for it to appear on reports and form letters."
            Case 3  '... City
                DisplayInfo.Text = "Enter your school's city, as you would like for it to appear on reports and form letters."
            Case 4  '... State
                DisplayInfo.Text = "Enter your school's state, as you would like for it to appear on reports and form letters."
            Case 5  '... Zip
                DisplayInfo.Text = "Enter your school's zip code, as you would like for it to appear on reports and form letters."
            Case 6  '... Phone
                DisplayInfo.Text = "Enter your school's phone number, as you would like for it to appear on reports and form letters."
            Case 7  '... Fax
                DisplayInfo.Text = "Enter your school's fax number, as you would like for it to appear on reports and form letters."
            Case 8  '... E-mail
                DisplayInfo.Text = "Enter your school's e-mail address, as you would like for it to appear on reports and form letters."
        End Select

    End Sub

    ''' <summary>
    ''' When a school field loses focus, it is validated, copied into tLcl_School and written to
    ''' Schools. Nothing runs during startup or shutdown.
    ''' </summary>
    Private Sub txt_School_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
            Handles txt_School_0.PreviewLostKeyboardFocus, txt_School_1.PreviewLostKeyboardFocus, txt_School_2.PreviewLostKeyboardFocus,
            txt_School_3.PreviewLostKeyboardFocus, txt_School_4.PreviewLostKeyboardFocus, txt_School_5.PreviewLostKeyboardFocus, txt_School_6.PreviewLostKeyboardFocus,
            txt_School_7.PreviewLostKeyboardFocus, txt_School_8.PreviewLostKeyboardFocus

        Static inHere As Boolean

        ' The Focus calls made inside this handler can raise focus events while it runs; this
        ' guard makes those nested calls return at once.
        If inHere OrElse StartUp_Shutdown Then
            Return
        End If

        '... Current textbox contents
        Dim tData As String
        Dim WhichOne As Integer
        Dim tCtl As TextBox = Nothing
        WhichOne = ResolveControlIndex(sender, tCtl)
        ' Read-only fields return before the guard is set.
        If WhichOne = -1 OrElse tCtl.IsReadOnly Then Return

        Try
            inHere = True
            tData = tCtl.Text
            Select Case WhichOne
                Case 0  '... School name
                    ' Blanking the name is refused only when a name already exists. Setting
                    ' e.Handled in this preview event keeps focus in the box.
                    If tData.Length = 0 AndAlso tLcl_School.School_Name.Length > 0 Then
                        tData = "You may not blank out the School's name." & CRLF
                        tData += "The School's name will not be changed."
                        ShowMsg(tData, "School Name is Invalid")
                        tCtl.Text = tLcl_School.School_Name
                        tCtl.Focus()
                        e.Handled = True
                        Return
                    Else
                        If tLcl_School.School_Name = tData Then Return
                        tLcl_School.School_Name = tData
                        ' The school combo entry keeps its text up to and including the dash and
                        ' takes the new name. For example, "12 - Old" becomes "12 - New", and an
                        ' entry with no dash becomes "0 - New".
                        WhichOne = cbo_School_No.SelectedIndex
                        If WhichOne > -1 Then
                            Dim tCbo As ComboBoxItem = cbo_School_No.Items(WhichOne)
                            tData = tCbo.Content.ToString.Trim
                            WhichOne = tData.IndexOf("-")
                            If WhichOne > -1 Then
                                tData = tData.Substring(0, WhichOne + 1) & " " & tLcl_School.School_Name
                            Else
                                tData = "0 - " & tLcl_School.School_Name
                            End If
                            tCbo.Content = tData
                            cbo_School_No.Items.Refresh()

                        End If

                    End If
                Case 1  '... Address1
                    If tLcl_School.Address1 = tData Then Return
                    tLcl_School.Address1 = tData
                Case 2  '... Address2
                    If tLcl_School.Address2 = tData Then Return
                    tLcl_School.Address2 = tData
                Case 3  '... City
                    If tLcl_School.City = tData Then Return
                    tLcl_School.City = tData
                Case 4  '... State
                    ' The state is stored in upper case and shown that way.
                    tData = tData.ToUpper
                    tCtl.Text = tData
                    If tLcl_School.State = tData Then Return
                    tLcl_School.State = tData
                Case 5  '... Zip
                    If tLcl_School.Zip = tData Then Return
                    tLcl_School.Zip = tData
                Case 6  '... Phone
                    tData = FmtPhone(tData)
                    tCtl.Text = tData
                    If tLcl_School.Phone = tData Then Return
                    tLcl_School.Phone = tData
                Case 7  '... Fax
                    tData = FmtPhone(tData)
                    tCtl.Text = tData
                    If tLcl_School.Fax = tData Then Return
                    tLcl_School.Fax = tData
                Case 8  '... E-Mail
                    If tLcl_School.Email = tData Then Return
                    ' An empty e-mail is accepted; a non-empty one must pass
                    ' Is_Valid_EmailAddress, or focus stays on the e-mail box and nothing is
                    ' saved.
                    If tData.Length > 0 Then
                        If Not Is_Valid_EmailAddress(tData) Then
                            ShowMsg("Please enter a valid E-mail address.", "Invalid E-mail Address")
                            e.Handled = True
                            txt_School_8.Focus()
                            Return
                        End If
                    End If
                    tLcl_School.Email = tData
                Case Else
                    Return

            End Select

        Catch ex As Exception
            ' Errors while applying a field are only logged when tracing, and the database update
            ' is skipped.
            If uiTrace Then
                Logit.LogNext("Admin.txt_School_Validating (1): - " & ex.Message)
            End If
            Return

        Finally
            ' The guard is released before the database write, so that write is not protected by
            ' it.
            inHere = False

        End Try

        ' This point is reached only when a field actually changed, because each unchanged case
        ' returns before getting here.
        Try
            Dim tSchools As New Schools
            tSchools.DB_UpdRec(tLcl_School)

        Catch exA As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ShowMsg_LogError, 235239,
                    "Error encountered while updating 'Schools' Table.",
                    exA, "No remedy is available.",
                    "Admin:txt_School_Validating")
            If rethrow Then Throw
            Return

        End Try

        Try
            ' A failure to refresh Share_Data is only traced and is not reported to the user.
            Open_IRpts.Share_Data = DB_Access.Share_Acc_DB

        Catch exB As Exception
            If uiTrace Then
                Logit.LogNext("Admin.txt_School_Validating (2): - " & exB.Message)
            End If

        End Try

    End Sub

#End Region

End Class
