' Handles focus and edit events on the Admin window for teacher name, address and phone boxes, the
' update source file box, the student move file box, the color scheme boxes and the lookup combo
' boxes. Each GotFocus handler runs GotFocusTasks and puts help text in DisplayInfo. Each
' PreviewLostKeyboardFocus handler checks or normalizes the typed text and copies a changed value
' into shared form state: current_Teacher, current_Contact, tLcl_School or CS_Current. Teacher
' edits are saved at once through Teacherlst_All.DB_UpdRec, and school edits through a Schools
' object. The name and file handlers use a Boolean field as a reentrancy guard, because the
' message boxes and focus changes they cause can raise the same event again. Option Compare Text
' makes every plain = and Select Case string comparison in this file case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers

Imports DorvaLor.Share_Rpts

Partial Public Class Admin
    Inherits Window

#Region "District Contacts -- Ref CntrlHelpers.GetProperGenderText"

#Region "Edit District Staff Info -- address,"
    ''' <summary>
    ''' Copies one edited address, city, state, zip or email box into current_Contact. It then makes
    ''' sure the teacher owns a "Teacher" contact block, saves the teacher record and adds the
    ''' teacher to Teacherlst_All if the teacher is missing. Unchanged text returns before anything
    ''' is marked modified or saved.
    ''' </summary>
    Private Sub txt_RelAddr_PreviewLostKeyboardFocus(ByVal sender As Object, e As KeyboardFocusChangedEventArgs) _
                Handles txt_RelAddr_0.PreviewLostKeyboardFocus, _
                        txt_RelAddr_1.PreviewLostKeyboardFocus, _
                        txt_RelAddr_2.PreviewLostKeyboardFocus, _
                        txt_RelAddr_3.PreviewLostKeyboardFocus, _
                        txt_RelAddr_4.PreviewLostKeyboardFocus, _
                        txt_RelAddr_5.PreviewLostKeyboardFocus

        Dim NewText As String
        ' wID tags errors from this handler when they are passed to errhdlr.HandleError.
        Const wID = "Admin:txt_RelAddr_Validating"

        Dim sndr As TextBox = Nothing
        ' ResolveControlIndex gives the position of the sender among the handled boxes and returns
        ' that box in sndr. A -1 means the sender is not one of them.
        Dim fldNdx As Integer = ResolveControlIndex(sender, sndr)
        If fldNdx = -1 Then Return
        ' Read-only boxes cannot hold user edits, so nothing is compared or saved.
        If sndr.IsReadOnly Then Return

        NewText = sndr.Text
        ' These checks use a binary StrComp, so an edit that only changes letter case, such as
        ' "main st" to "Main St", is saved.
        Select Case fldNdx
            Case 0 ' address 1
                If StrComp(current_Contact.ContactData.Address1, NewText, CompareMethod.Binary) = 0 Then Return
                current_Contact.ContactData.Address1 = NewText
            Case 1 ' address 2
                If StrComp(current_Contact.ContactData.Address2, NewText, CompareMethod.Binary) = 0 Then Return
                current_Contact.ContactData.Address2 = NewText
            Case 2 ' city
                If StrComp(current_Contact.ContactData.City, NewText, CompareMethod.Binary) = 0 Then Return
                current_Contact.ContactData.City = NewText
                ' The zip is looked up only when none is stored, so a zip the user typed is never
                ' overwritten by a city change.
                If current_Contact.ContactData.Zip.Length = 0 Then ' Try to fill Zip for this city
                    ' An empty result from Get_Zip leaves both the stored zip and the zip box
                    ' unchanged.
                    NewText = CityAndZip.Get_Zip(NewText)
                    If NewText.Length > 0 Then
                        current_Contact.ContactData.Zip = NewText
                        ' The zip box is updated by hand because the handler writes ContactData
                        ' directly, and the box would otherwise show the old empty zip.
                        txt_RelAddr_4.Text = NewText
                    End If
                End If
            Case 3 ' state
                If StrComp(current_Contact.ContactData.State, NewText, CompareMethod.Binary) = 0 Then Return
                current_Contact.ContactData.State = NewText
            Case 4 ' zip code
                If StrComp(current_Contact.ContactData.Zip, NewText, CompareMethod.Binary) = 0 Then Return
                current_Contact.ContactData.Zip = NewText
            Case 5 ' email addr
                If StrComp(current_Contact.ContactData.Email, NewText, CompareMethod.Binary) = 0 Then Return
                current_Contact.ContactData.Email = NewText
            Case Else
                Return
        End Select

        ' Get_Index returns -1 when the teacher has no contact block of type "Teacher". In that
        ' case current_Contact is stamped with the teacher's key, source type and name and
        ' attached, so the new address data has an owner when the record is saved.
        If current_Teacher.Contax.Get_Index("Teacher") = -1 Then
            With current_Contact ' This insures all teacher's contact blocks have names
                .Source_Key = current_Teacher.Teacher_Key
                .Source_Type = "T"
                .Contact_Type = "Teacher"
                .ContactData.Last_Name = current_Teacher.Last_Name
                .ContactData.First_Name = current_Teacher.First_Name
                .ContactData.Middle_Initial = current_Teacher.Middle_Initial
            End With
            current_Teacher.Contax.Add(current_Contact)
        End If
        ' Modified is set only after a real change, so DB_UpdRec can tell which contact blocks
        ' need writing.
        current_Contact.ContactData.Modified = True
        Try
            Teacherlst_All.DB_UpdRec(current_Teacher)
        Catch ex As Exception
            ' HandleError decides whether the exception goes on up. If it does not, the handler
            ' returns without touching Teacherlst_All.
            rethrow = errhdlr.HandleError( _
                                    Error_Handler.ErrActions.Quit_Action, 235236, _
                                    "Error encountered while updating 'Teachers' Table.", _
                                    ex, "No remedy is available.", wID)
            If rethrow Then Throw
            Return
        End Try
        ' A teacher already in Teacherlst_All keeps its place; only a teacher missing from the
        ' list is appended.
        If Teacherlst_All.Get_Index(current_Teacher.Teacher_Key) <> -1 Then Return
        Teacherlst_All.Add(current_Teacher)

    End Sub

    ''' <summary>
    ''' Shows the help line for the last name, first name or middle initial box that got focus.
    ''' </summary>
    Private Sub txt_RelName_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) _
            Handles txt_RelName_0.GotFocus, txt_RelName_1.GotFocus, txt_RelName_2.GotFocus

        Dim aFld As TextBox = Nothing
        Dim fldNdx As Integer = ResolveControlIndex(eventSender, aFld)
        If fldNdx = -1 Then Return

        GotFocusTasks(aFld)

        Select Case fldNdx
            Case 0 ' last name
                DisplayInfo.Text = "Enter the last name of the teacher."
            Case 1 ' first name
                DisplayInfo.Text = "Enter the first name of the teacher."
            Case 2 ' middle initial
                DisplayInfo.Text = "Enter the middle initial of the teacher."
            Case Else
                Return
        End Select

    End Sub

    ''' <summary>
    ''' Set while txt_RelName_PreviewLostKeyboardFocus runs, so focus events raised by its message
    ''' boxes or text resets are ignored until the Finally clears it.
    ''' </summary>
    Private lLstNameValidating As Boolean
    ''' <summary>
    ''' Applies an edited last name, first name or middle initial to current_Teacher and its contact
    ''' block. It rejects edits that leave the teacher with no name at all or with no last name.
    ''' After saving, it moves the teacher in Teacherlst_All to its new sorted place and rebinds
    ''' cbo_Teachers.
    ''' </summary>
    Private Sub txt_RelName_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles txt_RelName_0.PreviewLostKeyboardFocus, _
                    txt_RelName_1.PreviewLostKeyboardFocus, _
                    txt_RelName_2.PreviewLostKeyboardFocus

        Dim NewText As String
        Dim oldText As String

        Const wID = "Admin:txt_RelName_Validating"

        ' This check sits outside the Try so that a nested call cannot clear the flag of the call
        ' still running.
        If lLstNameValidating Then Exit Sub

        Dim sndr As TextBox = Nothing
        Dim fldNdx As Integer = ResolveControlIndex(sender, sndr)
        If fldNdx = -1 Then Return
        If sndr.IsReadOnly Then Return

        Try
            lLstNameValidating = True
            NewText = sndr.Text
            Dim selNdx As Integer = cbo_Teachers.SelectedIndex
            Select Case fldNdx
                Case 0 ' last name
                    ' String.Compare with ignoreCase False is case-sensitive. As in the address
                    ' fields, a case-only change such as "smith" to "Smith" is saved.
                    If String.Compare(current_Teacher.Last_Name, NewText, False) = 0 Then Exit Sub
                    oldText = current_Teacher.Last_Name
                    current_Teacher.Last_Name = NewText
                    ' FullName is checked after the change so that a blank field is allowed while
                    ' another name part remains. For example, clearing the last name "Lee" is
                    ' undone if the first name and middle initial are also blank.
                    If current_Teacher.FullName.Trim.Length = 0 Then
                        current_Teacher.Last_Name = oldText
                        ' The box is reset as well as the property, so the screen matches the
                        ' restored value.
                        sndr.Text = oldText
                        NewText = "You cannot have a staff record that has no name." & CRLF
                        NewText &= "To delete a staff record, use the 'Delete' button."
                        ShowMsg(NewText, "Staff Member Name Required")
                        Exit Sub
                    End If

                    ' The contact block copies the teacher's last name so that reports built from
                    ' contacts show the same name.
                    current_Contact.ContactData.Last_Name = NewText

                Case 1 ' first name
                    If String.Compare(current_Teacher.First_Name, NewText, False) = 0 Then Exit Sub
                    oldText = current_Teacher.First_Name
                    current_Teacher.First_Name = NewText
                    If current_Teacher.FullName.Trim.Length = 0 Then
                        current_Teacher.First_Name = oldText
                        sndr.Text = oldText
                        NewText = "You cannot have a staff record that has no name." & CRLF
                        NewText &= "To delete a staff record, use the 'Delete' button."
                        ShowMsg(NewText, "Staff Member Name Required")
                        Exit Sub
                    End If

                    current_Contact.ContactData.First_Name = NewText
                    ' The last name is copied over again here so a contact block created without
                    ' one picks it up as soon as another name part is edited.
                    If current_Teacher.Last_Name.Trim.Length > 0 Then
                        current_Contact.ContactData.Last_Name = current_Teacher.Last_Name
                    End If

                Case 2
                    ' The initial is uppercased and written back before the comparison, so typing
                    ' "j" over a stored "J" counts as no change.
                    NewText = NewText.ToUpper
                    sndr.Text = NewText
                    If String.Compare(current_Teacher.Middle_Initial, NewText, False) = 0 Then Exit Sub
                    oldText = current_Teacher.Middle_Initial
                    current_Teacher.Middle_Initial = NewText
                    If current_Teacher.FullName.Trim.Length = 0 Then
                        current_Teacher.Middle_Initial = oldText
                        sndr.Text = oldText
                        NewText = "You cannot have a staff record that has no name." & CRLF
                        NewText &= "To delete a staff record, use the 'Delete' button."
                        ShowMsg(NewText, "Staff Member Name Required")
                        Exit Sub
                    End If

                    current_Contact.ContactData.Middle_Initial = NewText
                    If current_Teacher.Last_Name.Trim.Length > 0 Then
                        current_Contact.ContactData.Last_Name = current_Teacher.Last_Name
                    End If

                Case Else
                    Exit Sub
            End Select

            ' If school number is invalid, fill with current value ** probably caused by no teacher record loaded.
            If current_Teacher.School_No < 1 OrElse current_Teacher.School_No > 999 Then _
                            current_Teacher.School_No = tLcl_School.School_No

            ' The edit is marked modified before the last-name check. If that check fails, the new
            ' values stay in memory but are not written to the database.
            current_Contact.ContactData.Modified = True
            ' A record can pass the FullName check with only a first name or initial. This second
            ' check still requires a last name before saving.
            If current_Teacher.Last_Name.Trim.Length = 0 _
                            OrElse current_Contact.ContactData.Last_Name.Trim.Length = 0 Then
                NewText = "You cannot have a staff record that has no last name." & CRLF
                NewText &= "Please enter a last name for this staff member."
                ShowMsg(NewText, "Staff Member Name Required")
                Exit Sub
            End If
            Try
                Teacherlst_All.DB_UpdRec(current_Teacher)
            Catch ex As Exception
                ' If HandleError rethrows here, the outer Catch below catches the exception and
                ' shows it with ShowMsg.
                rethrow = errhdlr.HandleError( _
                                        Error_Handler.ErrActions.Quit_Action, 235237, _
                                        "Error encountered while updating 'Teachers' Table.", _
                                        ex, "No remedy is available.", wID)
                If rethrow Then Throw
                Return
            End Try
            ' oldNdx is the teacher's current slot, found before any reordering.
            Dim oldNdx As Integer = Teacherlst_All.Get_Index(current_Teacher.Teacher_Key)
            NewText = current_Teacher.FullName
            Dim moved As Boolean = False
            ' may have to move this teacher in the combobox list's sort order
            For ndx As Integer = 0 To Teacherlst_All.Count - 1
                If ndx <> oldNdx Then
                    If String.Compare(Teacherlst_All(ndx).FullName, NewText, False) <> -1 Then
                        Teacherlst_All.Insert(ndx, current_Teacher)
                        If ndx < oldNdx Then
                            Teacherlst_All.RemoveAt(oldNdx + 1)
                            oldNdx = ndx
                        Else
                            ' When the new slot is after the old one, the insert does not shift
                            ' the old copy. Once the old copy is removed, every later entry moves
                            ' down one, so the teacher ends at ndx - 1. Example: the entry at
                            ' index 0 of [x, B, C, D], renamed to "Cz", is inserted at 3 and ends
                            ' at index 2 of [B, C, Cz, D].
                            Teacherlst_All.RemoveAt(oldNdx)
                            oldNdx = ndx - 1
                        End If
                        moved = True
                        Exit For
                    End If
                End If
            Next
            ' No other entry sorts at or after the new name, so the teacher goes last.
            If Not moved AndAlso oldNdx <> -1 Then
                Teacherlst_All.RemoveAt(oldNdx)
                Teacherlst_All.Add(current_Teacher)
                oldNdx = Teacherlst_All.Count - 1
            End If
            ' Clearing ItemsSource before setting it again makes the combo box rebuild its items
            ' from the reordered list. Setting SelectedIndex to the teacher's new slot keeps the
            ' same teacher selected.
            cbo_Teachers.ItemsSource = Nothing
            cbo_Teachers.ItemsSource = Teacherlst_All
            cbo_Teachers.SelectedIndex = oldNdx
        Catch ex As Exception
            ' Errors from reordering or rebinding are only reported. The database save has already
            ' happened by this point.
            ShowMsg("Error encountered while updating the teacher list." & CRLF & ex.Message, "Teacher List Error")
        Finally
            ' The guard is cleared on every path out of the Try, including early Exit Sub and
            ' errors.
            lLstNameValidating = False
        End Try

    End Sub

    ''' <summary>
    ''' Shows the help line for whichever phone, pager, fax or extension box got focus.
    ''' </summary>
    Private Sub txt_RelPhone_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) _
            Handles txt_RelPhone_0.GotFocus, txt_RelPhone_1.GotFocus, txt_RelPhone_5.GotFocus, _
                    txt_RelPhone_2.GotFocus, txt_RelPhone_3.GotFocus, txt_RelPhone_4.GotFocus

        Dim aFld As TextBox = Nothing
        Dim fldNdx As Integer = ResolveControlIndex(eventSender, aFld)
        If fldNdx = -1 Then Return

        GotFocusTasks(aFld)
        Select Case fldNdx
            Case 0 ' home phone number
                DisplayInfo.Text = "Enter the home phone number of the teacher."
            Case 1 ' work phone number
                DisplayInfo.Text = "Enter the work phone number of the teacher."
            Case 2 ' cellular phone number
                DisplayInfo.Text = "Enter the cellular phone number of the teacher."
            Case 3 ' pager number
                DisplayInfo.Text = "Enter the pager number of the teacher."
            Case 4 ' fax number
                DisplayInfo.Text = "Enter the fax number of the teacher."
            Case 5 ' extension
                DisplayInfo.Text = "Enter the work phone extension of the teacher."
            Case Else
                Return
        End Select

    End Sub

    ''' <summary>
    ''' Formats the typed phone number, stores it in the matching current_Contact field and saves
    ''' the teacher. It then puts the teacher object back at the same slot in Teacherlst_All.
    ''' </summary>
    Private Sub txt_RelPhone_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles txt_RelPhone_0.PreviewLostKeyboardFocus, _
                    txt_RelPhone_1.PreviewLostKeyboardFocus, _
                    txt_RelPhone_5.PreviewLostKeyboardFocus, _
                    txt_RelPhone_2.PreviewLostKeyboardFocus, _
                    txt_RelPhone_3.PreviewLostKeyboardFocus, _
                    txt_RelPhone_4.PreviewLostKeyboardFocus

        Dim NewText As String
        Const wID = "Admin:txt_RelPhone_Validating"

        Dim sndr As TextBox = Nothing
        Dim fldNdx As Integer = ResolveControlIndex(sender, sndr)
        If fldNdx = -1 Then Return
        If sndr.IsReadOnly Then Return

        ' FmtPhone runs before the comparison, and its result is written back to the box. The user
        ' sees the formatted number, and typing the same number in another layout counts as no
        ' change.
        NewText = FmtPhone(sndr.Text)
        sndr.Text = NewText
        Select Case fldNdx
            Case 0 ' home phone
                ' Under Option Compare Text this = comparison ignores letter case, unlike the
                ' binary StrComp used in the address handler.
                If current_Contact.ContactData.Home_Phone = NewText Then Return
                current_Contact.ContactData.Home_Phone = NewText
            Case 1 ' work phone
                If current_Contact.ContactData.Office_Phone = NewText Then Return
                current_Contact.ContactData.Office_Phone = NewText
            Case 2 ' cell phone
                If current_Contact.ContactData.Cell_Phone = NewText Then Return
                current_Contact.ContactData.Cell_Phone = NewText
            Case 3 ' pager
                If current_Contact.ContactData.Pager = NewText Then Return
                current_Contact.ContactData.Pager = NewText
            Case 4 ' fax
                If current_Contact.ContactData.Fax = NewText Then Return
                current_Contact.ContactData.Fax = NewText
            Case 5 ' work phone ext
                If current_Contact.ContactData.Office_Phone_ext = NewText Then Return
                current_Contact.ContactData.Office_Phone_ext = NewText
            Case Else
                Return
        End Select
        current_Contact.ContactData.Modified = True

        ' As in the address handler, a teacher with no "Teacher" contact block gets
        ' current_Contact filled with the teacher's key and name and attached before saving.
        Dim Ndx As Integer = current_Teacher.Contax.Get_Index("Teacher")
        If Ndx = -1 Then
            With current_Contact ' This insures all teacher's contact blocks have names
                .Source_Key = current_Teacher.Teacher_Key
                .Source_Type = "T"
                .Contact_Type = "Teacher"
                .ContactData.Last_Name = current_Teacher.Last_Name
                .ContactData.First_Name = current_Teacher.First_Name
                .ContactData.Middle_Initial = current_Teacher.Middle_Initial
            End With
            current_Teacher.Contax.Add(current_Contact)
        End If
        Try
            Teacherlst_All.DB_UpdRec(current_Teacher)
        Catch ex As Exception
            rethrow = errhdlr.HandleError( _
                                    Error_Handler.ErrActions.Quit_Action, 235238, _
                                    "Error encountered while updating 'Teachers' Table.", _
                                    ex, "No remedy is available.", wID)
            If rethrow Then Throw
            Return
        End Try

        ' In case the phone nbr changed the list order
        Ndx = Teacherlst_All.Get_Index(current_Teacher.Teacher_Key)
        If Ndx = -1 Then
            Teacherlst_All.Add(current_Teacher)
            Return
        End If
        ' The entry is removed and current_Teacher is put back at the same index, so the slot
        ' holds this object. When it was the last entry, Ndx is now past the end, so Add puts it
        ' back last.
        Teacherlst_All.RemoveAt(Ndx)
        If Ndx > Teacherlst_All.Count - 1 Then
            Teacherlst_All.Add(current_Teacher)
        Else
            Teacherlst_All.Insert(Ndx, current_Teacher)
        End If

    End Sub

#End Region ' Edit District Staff Info -- address, phone, name

#End Region ' District Contacts

#Region "Database Updates by Source File"
    ''' <summary>
    ''' Shows the help line for the update source file box.
    ''' </summary>
    Private Sub txt_SourceFile_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) _
            Handles txt_SourceFile_0.GotFocus

        GotFocusTasks(txt_SourceFile_0)
        DisplayInfo.Text = "Enter the file path and name for a database update."

    End Sub

    Private Sub txt_SourceFile_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles txt_SourceFile_0.PreviewLostKeyboardFocus

        Dim path As String = ""
        Dim NewText As String = ""
        Dim oldText As String = ""
        Dim ext As String = ""

        Try
            ' validate action
            NewText = txt_SourceFile_0.Text.Trim
            If NewText.Length = 0 Then Exit Sub

            ' parse contents & set file path and filename
            Split_PthFn(NewText, path, oldText)
            If path.Length = 0 Then path = EndDelim(My.Application.Info.DirectoryPath)
            ' An entry with no file name part keeps only the folder, so the box ends up holding
            ' the folder with its delimiter.
            If oldText.Length <> 0 Then
                Split_FnExt(oldText, NewText, ext)
                ' The default extension is added only when a base name exists, so a name made only
                ' of an extension is not given ".sql" as well.
                If NewText.Length <> 0 AndAlso ext.Length = 0 Then ext = "sql"
                oldText = NewText & "." & ext
            End If

            NewText = EndDelim(path) & oldText
            txt_SourceFile_0.Text = NewText

        Catch ex As Exception
            ' Errors are only logged, and the box keeps whatever text it had when the error
            ' happened.
            Put2LogFile("Admin.txt_SourceFile_PreviewLostKeyboardFocus: Error - " & ex.Message)
            Exit Sub
        End Try

    End Sub
#End Region ' Database Updates

#Region "Student Move Tab"
    ''' <summary>
    ''' Sets the help line for the student move file box from the checked option: export, import or
    ''' backup. With no option checked, the help text is left unchanged.
    ''' </summary>
    Private Sub txt_StudMove_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) _
            Handles txt_StudMove.GotFocus

        GotFocusTasks(txt_StudMove)
        If opt_StudMove_0.IsChecked.GetValueOrDefault Then
            DisplayInfo.Text = "Enter the path and filename of the file to hold the exported student data."
            Return
        ElseIf opt_StudMove_1.IsChecked.GetValueOrDefault Then
            DisplayInfo.Text = "Enter the path and filename of the file that holds the student data to be imported."
            Return
        ElseIf opt_StudMove_2.IsChecked.GetValueOrDefault Then
            DisplayInfo.Text = "Enter the path and filename of the file to backup the student data."
            Return
        End If

    End Sub

    ''' <summary>
    ''' Set while txt_StudMove_PreviewLostKeyboardFocus runs, so the Focus calls and message boxes
    ''' inside it do not start a second check.
    ''' </summary>
    Private lStudMoveValidating As Boolean
    ''' <summary>
    ''' Checks the student move file box against the checked option. An import needs an existing
    ''' file. Export and backup need an existing folder plus a file name, and they get ".txt" when
    ''' no extension is given. Bad input clears the box and returns focus to it.
    ''' </summary>
    Private Sub txt_StudMove_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles txt_StudMove.PreviewLostKeyboardFocus

        Dim path As String = ""
        Dim NewText As String = ""
        Dim fn As String = ""
        Dim radNdx As Integer

        If lStudMoveValidating Then Exit Sub
        If txt_StudMove.IsReadOnly Then Exit Sub

        Try
            lStudMoveValidating = True
            ' radNdx stays 0 when no option is checked, so the entry is then checked as an export
            ' path.
            If opt_StudMove_0.IsChecked.GetValueOrDefault Then
                radNdx = 0
            ElseIf opt_StudMove_1.IsChecked.GetValueOrDefault Then
                radNdx = 1
            ElseIf opt_StudMove_2.IsChecked.GetValueOrDefault Then
                radNdx = 2
            End If
            NewText = txt_StudMove.Text
            If NewText.Length = 0 Then Exit Sub

            If radNdx = 1 Then ' have a valid existing file?
                If Not IO.File.Exists(NewText) Then
                    NewText = "The specified file could not be found." & CRLF
                    NewText &= "Please enter an existing file, or" & CRLF
                    NewText &= "use the 'Browse...' button to find the file."
                    ShowMsg(NewText, "Invalid Filename")
                    txt_StudMove.Text = ""
                    ' Clearing the text before Focus means the nested focus loss sees an empty box
                    ' and exits at the length check.
                    txt_StudMove.Focus()
                End If
            Else ' have a valid file location (directory & filename)?
                Split_PthFn(NewText, path, fn)
                ' EndDelim adds the trailing folder delimiter before IO.Directory.Exists runs the
                ' check.
                path = EndDelim(path)
                If Not IO.Directory.Exists(path) Then
                    NewText = "The specified directory could not be found." & CRLF
                    NewText &= "Please enter a location in an existing directory, or" & CRLF
                    NewText &= "use the 'browse...' button to find the file."
                    ShowMsg(NewText, "Invalid Directory")
                    txt_StudMove.Text = ""
                    txt_StudMove.Focus()
                Else
                    If Len(fn) = 0 Then
                        NewText = "You must specify a file for exports/backups." & CRLF
                        NewText &= "Please enter a new or existing file, or" & CRLF
                        NewText &= "use the 'Browse...' button to find the file."
                        ShowMsg(NewText, "Filename Missing")
                        txt_StudMove.Text = ""
                        txt_StudMove.Focus()
                    Else
                        ' This second split works on the full entry, so fn now holds the extension
                        ' and path is reused for the rest. For example, "C:\out\students" has no
                        ' extension, so the box becomes "C:\out\students.txt".
                        Split_FnExt(NewText, path, fn)
                        If fn.Length = 0 Then
                            NewText &= ".txt"
                            txt_StudMove.Text = NewText
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError( _
                                    Error_Handler.ErrActions.Quit_Action, 235240, _
                                    "Error encountered while checking file path.", _
                                    ex, "No remedy is available.", "Admin:txt_StudMove_Validating")
            If rethrow Then Throw
            Return
        Finally
            ' The guard is cleared on every exit, including the early returns inside the Try.
            lStudMoveValidating = False
        End Try

    End Sub
#End Region ' Student Move Tab

#Region "Color Scheme Tab"
    'Sets color scheme's current working elements & updates color choices on Colors tab ********
    Private Sub txt_ClrScheme_GotFocus(sender As Object, e As RoutedEventArgs) _
            Handles txt_ClrSchemeInput.GotFocus, _
                    txt_ClrSchemeAcceptable.GotFocus, _
                    txt_ClrSchemeWarning.GotFocus, _
                    txt_ClrSchemeError.GotFocus

        ' The box name picks the case, and Option Compare Text makes the match ignore case.
        ' DirectCast would throw for a non-TextBox sender, but only TextBoxes are wired to this
        ' handler.
        Dim fldNm As String = DirectCast(sender, TextBox).Name
        Dim fldNdx As Integer = -1

        Select Case fldNm
            Case "txt_ClrSchemeInput" ' Data input fields
                GotFocusTasks(txt_ClrSchemeInput)
                ' Unlike the other three boxes, the input box does not set the list selection
                ' before GotFocusTasks. The assignment after the Select covers it.
                fldNdx = Get_lst_index(lst_CS_Elements, 6)
            Case "txt_ClrSchemeAcceptable" ' Acceptable data type & values
                lst_CS_Elements.SelectedIndex = Get_lst_index(lst_CS_Elements, 10)
                GotFocusTasks(txt_ClrSchemeAcceptable)
                fldNdx = Get_lst_index(lst_CS_Elements, 10)
            Case "txt_ClrSchemeWarning" ' Warning data type & values
                lst_CS_Elements.SelectedIndex = Get_lst_index(lst_CS_Elements, 5)
                GotFocusTasks(txt_ClrSchemeWarning)
                fldNdx = Get_lst_index(lst_CS_Elements, 5)
            Case "txt_ClrSchemeError" ' Error data type & values
                lst_CS_Elements.SelectedIndex = Get_lst_index(lst_CS_Elements, 4)
                GotFocusTasks(txt_ClrSchemeError)
                fldNdx = Get_lst_index(lst_CS_Elements, 4)
            Case Else
                Return
        End Select

        'point the display to proper box
        lst_CS_Elements.SelectedIndex = fldNdx

    End Sub

    ''' <summary>
    ''' Shows the help line for the color scheme font size box.
    ''' </summary>
    Private Sub txt_CS_Fontsize_GotFocus(sender As Object, e As RoutedEventArgs) _
            Handles txt_CS_Fontsize.GotFocus

        GotFocusTasks(txt_CS_Fontsize)
        DisplayInfo.Text = "Enter the font size for this color scheme."

    End Sub

    ''' <summary>
    ''' Set while txt_CS_Fontsize_PreviewLostKeyboardFocus runs, so the refocus and message box for
    ''' an out-of-range size do not check the box twice.
    ''' </summary>
    Private lValdt_CS_Fontsize As Boolean
    Private Sub txt_CS_Fontsize_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles txt_CS_Fontsize.PreviewLostKeyboardFocus

        ' The text is read before the guard, but nothing is changed when a nested call exits on
        ' the guard.
        Dim CntrlTxt As String = txt_CS_Fontsize.Text.Trim
        If lValdt_CS_Fontsize Then Exit Sub
        Try
            lValdt_CS_Fontsize = True

            ' An empty box is refilled with the scheme's current size instead of being treated as
            ' an error.
            If CntrlTxt.Length = 0 Then
                txt_CS_Fontsize.Text = CS_Current.CS_FontSize.ToString
                Exit Sub
            End If

            Dim chkVal As Integer = ParseInt(CntrlTxt, 14)
            ' Only whole sizes from 6 to 36 are stored. For example, 40 is rejected and the box
            ' keeps the text 40 until corrected.
            If chkVal < 6 OrElse chkVal > 36 Then
                CntrlTxt = "Only font sizes in the range of 6-36 are allowed."
                ShowMsg(CntrlTxt, "Invalid Font Size")
                txt_CS_Fontsize.Focus()
                ' Marking PreviewLostKeyboardFocus handled cancels the focus change, so the user
                ' stays in the box until the size is valid.
                e.Handled = True
                Exit Sub
            End If

            CS_Current.CS_FontSize = chkVal

            ' update the display on the Colors tab
            Update_ClrTab_Colors(12)

        Catch ex As Exception
            ' Any error leaves CS_Current unchanged and is dropped without a message.
            Exit Sub
        Finally
            lValdt_CS_Fontsize = False
        End Try

    End Sub
#End Region ' Color Scheme Tab

#Region "control events to prevent dropdowns change their selection by text input"
    ''' <summary>
    ''' Marking the mouse-up handled keeps the click from reaching a read-only combo box, so its
    ''' selection stays as it is. Combo boxes that are not read-only are left alone.
    ''' </summary>
    Private Sub cbo_PreviewMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) _
            Handles cbo_School_No.PreviewMouseLeftButtonUp, _
                    cbo_NurseInits.PreviewMouseLeftButtonUp, _
                    cbo_ScreeningType.PreviewMouseLeftButtonUp, _
                    cbo_FormLtrTypes.PreviewMouseLeftButtonUp, _
                    cbo_FldOperation.PreviewMouseLeftButtonUp, _
                    cbo_Assign_0.PreviewMouseLeftButtonUp, _
                    cbo_Assign_Value.PreviewMouseLeftButtonUp, _
                    cbo_Assign_1.PreviewMouseLeftButtonUp, _
                    cbo_Assign_2.PreviewMouseLeftButtonUp, _
                    cbo_MedType.PreviewMouseLeftButtonUp, _
                    cbo_Edit.PreviewMouseLeftButtonUp, _
                    cbo_Teachers.PreviewMouseLeftButtonUp, _
                    cbo_Grade_0.PreviewMouseLeftButtonUp, _
                    cbo_Grade_1.PreviewMouseLeftButtonUp, _
                    cbo_DB_Loc.PreviewMouseLeftButtonUp, _
                    cbo_MoveGrade.PreviewMouseLeftButtonUp, _
                    cbo_NamedColors.PreviewMouseLeftButtonUp
        Dim cbo As ComboBox = Nothing
        cbo = TryCast(sender, ComboBox)
        If cbo IsNot Nothing AndAlso cbo.IsReadOnly Then e.Handled = True : Exit Sub
    End Sub

    ''' <summary>
    ''' chk_cbo_Input handles all typed input for these combo boxes, so typing cannot change their
    ''' selection.
    ''' </summary>
    Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) _
            Handles cbo_School_No.PreviewTextInput, _
                    cbo_NurseInits.PreviewTextInput, _
                    cbo_ScreeningType.PreviewTextInput, _
                    cbo_FormLtrTypes.PreviewTextInput, _
                    cbo_FldOperation.PreviewTextInput, _
                    cbo_Assign_0.PreviewTextInput, _
                    cbo_Assign_Value.PreviewTextInput, _
                    cbo_Assign_1.PreviewTextInput, _
                    cbo_Assign_2.PreviewTextInput, _
                    cbo_MedType.PreviewTextInput, _
                    cbo_Edit.PreviewTextInput, _
                    cbo_Teachers.PreviewTextInput, _
                    cbo_Grade_0.PreviewTextInput, _
                    cbo_Grade_1.PreviewTextInput, _
                    cbo_DB_Loc.PreviewTextInput, _
                    cbo_MoveGrade.PreviewTextInput, _
                    cbo_NamedColors.PreviewTextInput

        chk_cbo_Input(sender, e)

    End Sub
#End Region ' control events to prevent dropdowns change their selection by text input

#Region "r: Misc: School Number, starter letter check lists, phone#"
    ''' <summary>
    ''' Shows the help line for the nurse initials combo box.
    ''' </summary>
    Private Sub cbo_NurseInits_GotFocus(sender As Object, e As System.EventArgs) _
            Handles cbo_NurseInits.GotFocus

        DisplayInfo.Text = "Select your initials; they will be auto-filled in several places in the program."

    End Sub

    ''' <summary>
    ''' Takes the initials from the selected combo text, up to the first space, and uppercases them.
    ''' It stores them in tLcl_School and NA_Globals.NursesInitials and fills in the matching user
    ''' name. For a stand-alone user it also resets the current user and access level, then saves
    ''' the school record.
    ''' </summary>
    Private Sub cbo_NurseInits_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_NurseInits.SelectionChanged

        ' SelectionChanged is a bubbling routed event. Marking it handled keeps it from reaching
        ' selector controls that contain this combo box.
        e.Handled = True
        ' While prog_ctrl is set, selection changes are ignored and no school data is changed or
        ' saved.
        If prog_ctrl Then Exit Sub

        Dim NewInit As String

        NewInit = Get_cbo_SelectedText(cbo_NurseInits)
        NewInit = NewInit.ToUpper

        ' Only the text before the first space is kept. For example, "ABC Jane Doe" becomes "ABC".
        Dim ndx As Integer = NewInit.IndexOf(" "c)
        If ndx > -1 Then NewInit = NewInit.Substring(0, ndx)
        ' Option Compare Text makes this comparison ignore case, although NewInit is already
        ' uppercase.
        If tLcl_School.Nurse_Initials = NewInit Then Exit Sub
        ' "SYS" is refused, and the school keeps its previous initials.
        If NewInit = "SYS" Then
            ShowMsg("The initials 'SYS' are reserved for the Nurse Administrator." & CRLF & "Please use different initials.", "Cannot Use Reserved Initials")
            Exit Sub
        End If

        ' update initials for this school
        tLcl_School.Nurse_Initials = NewInit
        NA_Globals.NursesInitials = NewInit ' Set the program's global

        ' update Name (if found)
        Dim xx As NA_User = NA_Users.Find_Rec(tLcl_School.School_No, NewInit)
        txt_Nurse_0.Text = xx.User_Name
        tLcl_School.Nurse_Name = xx.User_Name

        ' update current user info (if found & main nurse)
        If CurrentUser = UserType.StandAlone Then
            isMainNurse = True
            tLcl_School.Nurse_Name = xx.User_Name
            curUser = SetCurUser(tLcl_School.School_No, NewInit)
            UserAccess = New clsPgmAccs
            ' When SetCurUser finds no matching user, it returns -1 and a fixed access string is
            ' used. Otherwise the access level comes from that user's record in NA_Users.
            If curUser = -1 Then
                UserAccess.AccessLevel = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"
            Else
                UserAccess.AccessLevel = NA_Users.Item(curUser).Access_Level
            End If
        End If
        xx = Nothing
        ' update the db
        Try
            Dim dbOper As New Schools
            dbOper.DB_UpdRec(tLcl_School)
            ' After the Schools save, Open_IRpts.Share_Data is set to DB_Access.Share_Acc_DB.
            Open_IRpts.Share_Data = DB_Access.Share_Acc_DB
        Catch ex As Exception
            rethrow = errhdlr.HandleError( _
                                    Error_Handler.ErrActions.Quit_Action, 235482, _
                                    "Error encountered while updating 'Schools' Table.", _
                                    ex, "No remedy is available.", "Admin:Cbo_NurseInits_SelectedIndexChanged")
            If rethrow Then Throw
        End Try

    End Sub

#Region "start initial school# here"

    ''' <summary>
    ''' Shows the help line for the school number combo box.
    ''' </summary>
    Private Sub cbo_School_No_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) _
            Handles cbo_School_No.GotFocus

        DisplayInfo.Text = "Select a school in order to change or review its data."

    End Sub

    ''' <summary>
    ''' Loads the selected school into tLcl_School and fills the form's school fields from it. A -1
    ''' key means nothing is selected.
    ''' </summary>
    Private Sub cbo_School_No_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_School_No.SelectionChanged

        Dim tSh As Short = CType(Get_cbo_SelectedKey(cbo_School_No), Short)
        e.Handled = True
        If tSh = -1 Then Exit Sub

        Dim xSchool As New Schools
        ' tLcl_School is replaced only when Get_Schools returns exactly one record. Otherwise the
        ' previous school stays loaded, and Fill_SchoolInfo shows that school again.
        If xSchool.Get_Schools(tSh) = 1 Then tLcl_School = xSchool.Item(0)

        ' This loads tLcl_School values into the forms text boxes ...
        Fill_SchoolInfo(tLcl_School)

    End Sub

#End Region ' School number selection 
#End Region ' Misc: School Number, starter letter check lists, phone#

End Class
