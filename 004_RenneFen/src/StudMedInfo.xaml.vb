' Handles keyboard focus for the student window's text boxes: the student SSN and ID, a contact's
' notes, address, name and phone fields, alert dates and notes, and medication instructions. Each
' GotFocus handler calls GotFocusTasks and puts a hint in DisplayInfo. Most lost-focus handlers
' run on PreviewLostKeyboardFocus, before focus leaves. They compare the box text with the field
' on cur_stud or on the current contact, alert or medication, write it back only if it differs,
' and flag the section in StudRecModified. Contact handlers first call Find_Contact and then
' GetOrCreateContact. StartUp_Shutdown, prog_ctrl and aa2DateBusy let handlers skip work. Option
' Compare Text makes every = and Select Case on strings here ignore case, so a change that only
' alters letter case is seen as no change.
Option Compare Text

Imports System.Timers
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts

Partial Public Class StudentInfo
    Inherits System.Windows.Window



    ''' <summary>
    ''' Re-entry guard shared by both alert date boxes. While either box's lost-focus logic runs, a
    ''' focus event from either box is ignored. It is set and cleared only in
    ''' txt_AA2_Date_PreviewLostKeyboardFocus.
    ''' </summary>
    Dim aa2DateBusy As Boolean



    ''' <summary>
    ''' Formats the typed SSN with Fmt_SSN. The box and cur_stud are updated only when the formatted
    ''' value differs from the stored one.
    ''' </summary>
    Private Sub txt_SSN_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_SSN.PreviewLostKeyboardFocus
        Dim control_text As String = Me.txt_SSN.Text

        ' During startup or shutdown, or while the box is read-only, nothing is formatted, stored
        ' or flagged.
        If StartUp_Shutdown OrElse txt_SSN.IsReadOnly Then Exit Sub

        ' The formatted text is used both for the comparison and for storage, so the box and the
        ' record end up holding the same form.
        control_text = Fmt_SSN(control_text)
        'end code from lostfocus event

        If cur_stud.SSN = control_text Then Exit Sub

        txt_SSN.Text = control_text
        cur_stud.SSN = control_text
        ' StudRecModified is keyed by section name. This file sets "Student", "Contax", "Alertz"
        ' and "Medz".
        StudRecModified("Student") = True
    End Sub

    ''' <summary>
    ''' The box passes through a local variable to GotFocusTasks and is assigned back afterward.
    ''' Every single-box GotFocus handler in this class follows this pattern.
    ''' </summary>
    Private Sub txt_Student_ID_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_Student_ID.GotFocus
        Dim control_ref As System.Windows.Controls.TextBox = txt_Student_ID
        GotFocusTasks(control_ref)
        txt_Student_ID = control_ref

        DisplayInfo.Text = "If your school uses student ID numbers, enter them here."
    End Sub
    ''' <summary>
    ''' Stores the student ID without formatting. It also copies the ID into txt_StudID_LU and into
    ''' the matching entries of studlst_All and studlst_cur, so those lists show the new ID.
    ''' </summary>
    Private Sub txt_Student_ID_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_Student_ID.PreviewLostKeyboardFocus
        Dim control_text As String = Me.txt_Student_ID.Text

        If StartUp_Shutdown OrElse txt_Student_ID.IsReadOnly Then Exit Sub

        ' This runs before the change check, so a non-empty box gets this opacity even when the ID
        ' is unchanged.
        If control_text.Length > 0 Then txt_Student_ID.Opacity = 100
        If cur_stud.Student_ID = control_text Then Exit Sub

        ' The lookup box is updated only on a real change, after the case-insensitive comparison
        ' above.
        txt_StudID_LU.Text = control_text
        cur_stud.Student_ID = control_text
        StudRecModified("Student") = True
        'also adjust the studlst displayed for children and graduation
        Dim index As Integer = studlst_All.Find_Index(cur_stud.Student_Key)
        ' Entries are matched on Student_Key, not on the old ID. An index of -1 means the student
        ' is not in that list, and the list is left alone.
        If index > -1 Then studlst_All(index).Student_ID = control_text

        index = studlst_cur.Find_Index(cur_stud.Student_Key)
        ' studlst_cur is searched on its own, because its indexes need not match those in
        ' studlst_all.
        If index > -1 Then studlst_cur(index).Student_ID = control_text
    End Sub


    ''' <summary>
    ''' The notes box passes True to GotFocusTasks, as txt_AA2Notes and txt_Med_Instructions also
    ''' do. The one-line boxes do not.
    ''' </summary>
    Private Sub txt_ContactNotes_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_ContactNotes.GotFocus
        Dim control_ref As System.Windows.Controls.TextBox = txt_ContactNotes
        GotFocusTasks(control_ref, True)
        txt_ContactNotes = control_ref

        DisplayInfo.Text = "Enter additional information about this contact."

    End Sub

    ''' <summary>
    ''' Saves the contact's notes. If the contact has no last name yet, it fills one in, and for
    ''' family contacts it passes the change on when Same Address is checked.
    ''' </summary>
    Private Sub txt_ContactNotes_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_ContactNotes.PreviewLostKeyboardFocus
        Dim control_text As String
        Dim rel_loc As String
        Dim rel_name As String
        Dim isFamily As Boolean

        If StartUp_Shutdown OrElse txt_ContactNotes.IsReadOnly Then Exit Sub

        ' rel_name and isFamily, used below, come from this call. The contact record is fetched,
        ' or created, right after.
        Find_Contact(rel_loc, rel_name, isFamily)
        Dim cont As ContLink = GetOrCreateContact()

        'start of code copied from lost focus procedure
        control_text = txt_ContactNotes.Text

        ' Identical notes return here, before either modified flag is set.
        If cont.ContactData.Notes = control_text Then Exit Sub

        cont.ContactData.Notes = control_text
        ' Fills a blank or all-space last name only when the new notes are not empty. For rel_name
        ' "Mother" or "Father" it copies the student's last name. For "Doctor" it stores "Doctor"
        ' itself as the last name.
        If cont.ContactData.Last_Name.Trim().Length = 0 AndAlso control_text.Length > 0 Then
            'Last name was a required field in the previous latitude version, so can fill it in here
            Select Case rel_name
                Case "Mother", "Father"
                    cont.ContactData.Last_Name = cur_stud.Last_Name  'use student's last name in this case
                Case Else
                    cont.ContactData.Last_Name = rel_name
            End Select
            ' With isFamily set, the last-name box shows the name just stored. Otherwise it shows
            ' the relation name.
            If isFamily Then txt_RelName_0.Text = cont.ContactData.Last_Name Else txt_RelName_0.Text = rel_name
        End If
        ' Two flags are set: the section flag on StudRecModified and the flag on the contact
        ' record itself.
        StudRecModified("Contax") = True
        cont.ContactData.Modified = True
        ' When isFamily is set and Same Address is checked, the edit is passed on through
        ' Check_SameAddr.
        If isFamily Then
            ' IsChecked is nullable. GetValueOrDefault treats an undetermined check box as
            ' unchecked.
            If chk_SameAddr.IsChecked.GetValueOrDefault = True Then
                Check_SameAddr(True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all six address boxes. ResolveControlIndex returns the box's index from 0
    ''' to 5 and sets control_ref. It returns -1 for a sender it does not recognize.
    ''' </summary>
    Private Sub txt_RelAddr_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
                            Handles txt_RelAddr_0.GotFocus, txt_RelAddr_1.GotFocus, txt_RelAddr_2.GotFocus, txt_RelAddr_3.GotFocus, txt_RelAddr_4.GotFocus, txt_RelAddr_5.GotFocus

        Dim control_ref As System.Windows.Controls.TextBox = Nothing

        Dim indx As Integer = ResolveControlIndex(eventSender, control_ref)
        If indx = -1 Then Exit Sub


        GotFocusTasks(control_ref)

        Select Case indx
            Case 0
                DisplayInfo.Text = "Enter the primary address for this contact."
            Case 1
                DisplayInfo.Text = "Enter the secondary address for this contact."
            Case 2
                DisplayInfo.Text = "Enter the city for this contact."
            Case 3
                DisplayInfo.Text = "Enter the state for this contact."
            Case 4
                DisplayInfo.Text = "Enter the zip code for this contact."
            Case 5
                DisplayInfo.Text = "Enter the e-mail address for this contact."
        End Select

    End Sub
    Private Sub txt_RelAddr_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
             Handles txt_RelAddr_0.PreviewLostKeyboardFocus, txt_RelAddr_1.PreviewLostKeyboardFocus, txt_RelAddr_2.PreviewLostKeyboardFocus, txt_RelAddr_3.PreviewLostKeyboardFocus, txt_RelAddr_4.PreviewLostKeyboardFocus, txt_RelAddr_5.PreviewLostKeyboardFocus

        Dim control_text As String
        Dim rel_loc As String
        Dim rel_name As String
        Dim isFamily As Boolean

        If StartUp_Shutdown Then Exit Sub
        Dim control_ref As System.Windows.Controls.TextBox = Nothing

        Dim indx As Integer = ResolveControlIndex(sender, control_ref)
        ' The -1 check comes first, so control_ref is only read after a box has been resolved.
        If indx = -1 OrElse control_ref.IsReadOnly Then Exit Sub

        ' Find_Contact must run before GetOrCreateContact, and rel_name and isFamily are read
        ' further down.
        Call Find_Contact(rel_loc, rel_name, isFamily)
        Dim cont As ContLink = GetOrCreateContact()

        'start of code copied from lost focus procedure
        control_text = control_ref.Text

        Select Case indx
            Case 0 'add line 1
                If cont.ContactData.Address1 = control_text Then Exit Sub
                cont.ContactData.Address1 = control_text
            Case 1 'add line 2
                If cont.ContactData.Address2 = control_text Then Exit Sub
                cont.ContactData.Address2 = control_text
            Case 2 'city
                If cont.ContactData.City = control_text Then Exit Sub
                cont.ContactData.City = control_text
                ' A zip is guessed only when the contact has none, so an existing zip is never
                ' overwritten by a city change.
                If cont.ContactData.Zip.Length = 0 Then 'see if there is a match on city
                    'we have a new city, see if we can guess the zip code
                    Dim guessed_zip As String = CityAndZip.Get_Zip(control_text)
                    If guessed_zip.Length > 0 Then 'display it on screen and update the database
                        cont.ContactData.Zip = guessed_zip
                        ' The guessed zip goes to offset indx + 2 from txt_RelAddr_0. From the
                        ' city box (index 2) that is offset 4, whose hint asks for the zip code.
                        GetControl(txt_RelAddr_0, indx + 2).Text = guessed_zip
                    End If
                End If
            Case 3 'state
                If cont.ContactData.State = control_text Then Exit Sub
                cont.ContactData.State = control_text

            Case 4 'zip
                If cont.ContactData.Zip = control_text Then Exit Sub
                cont.ContactData.Zip = control_text
                ' A newly entered zip records its city and zip pair in CityAndZip. The
                ' autocomplete list is then refilled, so later city entries can find this zip.
                Call CityAndZip.Update(cont.ContactData.City, cont.ContactData.Zip)
                Fill_CZ_AutoComplete()

            Case 5
                If cont.ContactData.Email = control_text Then Exit Sub
                'Code to validate email address inserted here
                If (control_text.Length > 0 AndAlso Not Is_Valid_EmailAddress(control_text)) Then
                    ' A non-empty invalid e-mail is not stored. Setting e.Handled on the preview
                    ' event cancels the focus change, and the box asks for focus again. An empty
                    ' e-mail passes and clears the field.
                    ShowMsg("Please enter a valid E-mail address.", "Invalid E-mail Address")
                    e.Handled = True
                    txt_RelAddr_5.Focus()
                    Exit Sub
                End If
                cont.ContactData.Email = control_text
        End Select
        ' This is the same last-name fill as in the notes handler. Here it is triggered by any
        ' non-empty address field.
        If cont.ContactData.Last_Name.Trim().Length = 0 AndAlso control_text.Length > 0 Then
            Select Case rel_name
                Case "Mother", "Father"
                    cont.ContactData.Last_Name = cur_stud.Last_Name  'use student's last name in this case
                Case Else
                    cont.ContactData.Last_Name = rel_name
            End Select
            If isFamily Then txt_RelName_0.Text = cont.ContactData.Last_Name Else txt_RelName_0.Text = rel_name
        End If
        StudRecModified("Contax") = True
        cont.ContactData.Modified = True
        ' Only family contacts with Same Address checked pass the edit on through Check_SameAddr.
        If isFamily Then
            If chk_SameAddr.IsChecked.GetValueOrDefault = True Then
                Check_SameAddr(True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves the three name boxes. Index 0 is the last name, 1 the first name and 2
    ''' the middle initial.
    ''' </summary>
    Private Sub txt_RelName_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles _
                              txt_RelName_0.GotFocus, txt_RelName_1.GotFocus, txt_RelName_2.GotFocus
        Dim control_ref As System.Windows.Controls.TextBox = Nothing

        Dim indx As Integer = ResolveControlIndex(eventSender, control_ref)
        If indx = -1 Then Exit Sub

        GotFocusTasks(control_ref)

        Select Case indx
            Case 0
                DisplayInfo.Text = "Enter the last name of the student's contact; blank out to delete."
            Case 1
                DisplayInfo.Text = "Enter the first name of the student's contact."
            Case 2
                DisplayInfo.Text = "Enter the middle initial of the student's contact."
        End Select
    End Sub
    ''' <summary>
    ''' Saves one part of the contact's name. Afterwards it sets the weight of the matching relation
    ''' option's label to show whether the contact has a last name.
    ''' </summary>
    Private Sub txt_RelName_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles _
                            txt_RelName_0.PreviewLostKeyboardFocus, txt_RelName_1.PreviewLostKeyboardFocus, txt_RelName_2.PreviewLostKeyboardFocus

        Dim control_text As String
        Dim rel_loc As String
        Dim rel_name As String
        Dim isFamily As Boolean

        If StartUp_Shutdown Then Exit Sub
        Dim control_ref As System.Windows.Controls.TextBox = Nothing

        Dim indx As Integer = ResolveControlIndex(sender, control_ref)
        If indx = -1 OrElse control_ref.IsReadOnly = True Then Exit Sub

        Call Find_Contact(rel_loc, rel_name, isFamily)
        Dim cont As ContLink = GetOrCreateContact()

        'start of code copied from lost focus procedure
        control_text = control_ref.Text

        Select Case indx
            Case 0 'edit last name of contact
                If cont.ContactData.Last_Name = control_text Then Exit Sub
                cont.ContactData.Last_Name = control_text
                ' Blanking the last name asks Del_ContactRec to delete the contact. The empty last
                ' name is already stored when it is called. A non-zero result keeps focus in this
                ' box and skips the modified flags.
                If control_text.Length = 0 Then
                    If Del_ContactRec() <> 0 Then
                        control_ref.Focus()
                        Exit Sub
                    End If
                End If
            Case 1 'edit the first name of the contact
                If cont.ContactData.First_Name = control_text Then Exit Sub
                cont.ContactData.First_Name = control_text

            Case 2
                ' The middle initial is upper-cased and shown before the comparison. Because of
                ' Option Compare Text, changing only the case never counts as a change.
                control_text = control_text.ToUpper
                control_ref.Text = control_text
                If cont.ContactData.Middle_Initial = control_text Then Exit Sub
                cont.ContactData.Middle_Initial = control_text
        End Select

        StudRecModified("Contax") = True
        cont.ContactData.Modified = True
        Dim weight As FontWeight
        ' This is measured on the contact's stored last name, whichever name field was edited.
        Dim contact_does_not_have_Last_Name As Boolean = (cont.ContactData.Last_Name.Length = 0)
        ' With no last name, the Checked handler of the option button that matches rel_name is
        ' called directly, as if that button had been checked again. Five relations map to
        ' opt_Relation_0 to 4, and five doctor types map to opt_DocType_0 to 4.
        If contact_does_not_have_Last_Name Then
            Select Case rel_name
                Case "Mother"
                    opt_Contacts_Checked(opt_Relation_0, New RoutedEventArgs)
                Case "Father"
                    opt_Contacts_Checked(opt_Relation_1, New RoutedEventArgs)
                Case "Guardian"
                    opt_Contacts_Checked(opt_Relation_2, New RoutedEventArgs)
                Case "Emergency"
                    opt_Contacts_Checked(opt_Relation_3, New RoutedEventArgs)
                Case "Emergency+"
                    opt_Contacts_Checked(opt_Relation_4, New RoutedEventArgs)
                Case "Doctor"
                    opt_Contacts_Checked(opt_DocType_0, New RoutedEventArgs)
                Case "Dentist"
                    opt_Contacts_Checked(opt_DocType_1, New RoutedEventArgs)
                Case "Hospital"
                    opt_Contacts_Checked(opt_DocType_2, New RoutedEventArgs)
                Case "Specialist"
                    opt_Contacts_Checked(opt_DocType_3, New RoutedEventArgs)
                Case "Other"
                    opt_Contacts_Checked(opt_DocType_4, New RoutedEventArgs)
            End Select
        End If
        ' The label is bold exactly when the contact has a last name, and regular when it does
        ' not.
        If contact_does_not_have_Last_Name Then weight = FontWeights.Regular Else weight = FontWeights.Bold

        ' A rel_name outside these ten values changes no label.
        Select Case rel_name
            Case "Mother"
                opt_Relation_0.FontWeight = weight
            Case "Father"
                opt_Relation_1.FontWeight = weight
            Case "Guardian"
                opt_Relation_2.FontWeight = weight
            Case "Emergency"
                opt_Relation_3.FontWeight = weight
            Case "Emergency+"
                opt_Relation_4.FontWeight = weight
            Case "Doctor"
                opt_DocType_0.FontWeight = weight
            Case "Dentist"
                opt_DocType_1.FontWeight = weight
            Case "Hospital"
                opt_DocType_2.FontWeight = weight
            Case "Specialist"
                opt_DocType_3.FontWeight = weight
            Case "Other"
                opt_DocType_4.FontWeight = weight
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' The Handles list is not in index order. Each box's index comes from ResolveControlIndex.
    ''' Index 5 is the work extension, which follows fax at 4.
    ''' </summary>
    Private Sub txt_RelPhone_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
    Handles txt_RelPhone_0.GotFocus, txt_RelPhone_1.GotFocus, txt_RelPhone_5.GotFocus, txt_RelPhone_2.GotFocus, txt_RelPhone_3.GotFocus, txt_RelPhone_4.GotFocus

        Dim control_ref As System.Windows.Controls.TextBox = Nothing

        Dim indx As Integer = ResolveControlIndex(eventSender, control_ref)
        If indx = -1 Then Exit Sub

        GotFocusTasks(control_ref)

        Select Case indx
            Case 0
                DisplayInfo.Text = "Enter the home phone number of the student's contact."
            Case 1
                DisplayInfo.Text = "Enter the work phone number of the student's contact."
            Case 2
                DisplayInfo.Text = "Enter the cellular phone number of the student's contact."
            Case 3
                DisplayInfo.Text = "Enter the pager number of the student's contact."
            Case 4
                DisplayInfo.Text = "Enter the fax number of the student's contact."
            Case 5
                DisplayInfo.Text = "Enter the work phone extension of the student's contact."
        End Select
    End Sub
    ''' <summary>
    ''' Formats the text with Generic.FmtPhone and stores it in the phone field chosen by the index.
    ''' The formatted text goes back into the box before the comparison, so the box shows it even
    ''' when nothing changed.
    ''' </summary>
    Private Sub txt_RelPhone_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles _
            txt_RelPhone_0.PreviewLostKeyboardFocus, txt_RelPhone_1.PreviewLostKeyboardFocus, txt_RelPhone_5.PreviewLostKeyboardFocus,
            txt_RelPhone_2.PreviewLostKeyboardFocus, txt_RelPhone_3.PreviewLostKeyboardFocus, txt_RelPhone_4.PreviewLostKeyboardFocus

        Dim control_text As String
        Dim rel_loc As String
        Dim rel_name As String
        Dim isFamily As Boolean

        If StartUp_Shutdown Then Exit Sub
        Dim control_ref As System.Windows.Controls.TextBox = Nothing

        Dim indx As Integer = ResolveControlIndex(sender, control_ref)
        If indx = -1 OrElse control_ref.IsReadOnly = True Then Exit Sub


        Call Find_Contact(rel_loc, rel_name, isFamily)
        Dim cont As ContLink = GetOrCreateContact()


        'start of code copied from lost focus procedure
        control_text = Generic.FmtPhone(control_ref.Text)
        control_ref.Text = control_text

        Select Case indx

            Case 0 'H phone
                If cont.ContactData.Home_Phone = control_text Then Exit Sub
                cont.ContactData.Home_Phone = control_text
            Case 1 'W phone
                If cont.ContactData.Office_Phone = control_text Then Exit Sub
                cont.ContactData.Office_Phone = control_text
            Case 2 'M phone
                If cont.ContactData.Cell_Phone = control_text Then Exit Sub
                cont.ContactData.Cell_Phone = control_text
            Case 3 'pager
                If cont.ContactData.Pager = control_text Then Exit Sub
                cont.ContactData.Pager = control_text
            Case 4 'fax
                If cont.ContactData.Fax = control_text Then Exit Sub
                cont.ContactData.Fax = control_text
            Case 5
                ' The extension goes through FmtPhone like the full numbers.
                If cont.ContactData.Office_Phone_ext = control_text Then Exit Sub
                cont.ContactData.Office_Phone_ext = control_text
        End Select
        ' Any non-empty phone entry triggers the same last-name fill as the notes and address
        ' handlers.
        If cont.ContactData.Last_Name.Trim().Length = 0 AndAlso control_text.Length > 0 Then
            'Last name was a required field in the previous latitude version, so can fill it in here if a phone is provided
            Select Case rel_name
                Case "Mother", "Father"
                    cont.ContactData.Last_Name = cur_stud.Last_Name  'use student's last name in this case
                Case Else
                    cont.ContactData.Last_Name = rel_name
            End Select
            If isFamily Then txt_RelName_0.Text = cont.ContactData.Last_Name Else txt_RelName_0.Text = rel_name
        End If
        StudRecModified("Contax") = True
        cont.ContactData.Modified = True
        If isFamily Then
            If chk_SameAddr.IsChecked.GetValueOrDefault = True Then
                Check_SameAddr(True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the alert's start date and index 1 its end date.
    ''' </summary>
    Private Sub txt_AA2_Date_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_AA2_Date_0.GotFocus, txt_AA2_Date_1.GotFocus
        Dim control_ref As System.Windows.Controls.TextBox = Nothing

        Dim indx As Integer = ResolveControlIndex(eventSender, control_ref)
        If indx = -1 Then Exit Sub

        GotFocusTasks(control_ref)

        If indx = 0 Then
            DisplayInfo.Text = "Enter the date when the Alert/Allergy was first recorded."
        Else
            DisplayInfo.Text = "Enter the date when the Alert/Allergy notes are no longer relevant."

        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Checks the entry, stores it as the start or end date of the current alert, and warns when
    ''' the end date comes before the start date. A blank or too-early entry is stored as the
    ''' 1/1/1900 floor.
    ''' </summary>
    Private Sub txt_AA2_Date_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_AA2_Date_0.PreviewLostKeyboardFocus, txt_AA2_Date_1.PreviewLostKeyboardFocus
        Dim S As String
        Dim jndx As Integer
        Dim al As AlertGeneral

        ' aa2DateBusy blocks re-entry while this handler runs, because ShowMsg and Focus below can move
        ' keyboard focus and raise this event again. prog_ctrl skips the handler while it is
        ' set.
        If aa2DateBusy Or StartUp_Shutdown Or prog_ctrl Then Exit Sub

        ' The -1 check comes before IsReadOnly is read, so an unrecognized sender never
        ' dereferences control_ref.
        Dim control_ref As System.Windows.Controls.TextBox = Nothing
        Dim indx As Integer = ResolveControlIndex(sender, control_ref)
        If indx = -1 OrElse control_ref.IsReadOnly = True Then Exit Sub

        Try
            ' aa2DateBusy is set inside the Try so the Finally always clears it, on every early Exit
            ' Sub and on any exception.
            aa2DateBusy = True


            ' An index at or past Alertz2.Count means no existing alert is selected. A new alert
            ' is created and added before the text is checked.
            jndx = GetCurrentAlert2Index()

            If jndx >= cur_stud.Alertz2.Count Then
                al = Cre8NewAlert2()
                cur_stud.Alertz2.Add(al)
            Else
                al = cur_stud.Alertz2(jndx)
            End If
            S = control_ref.Text

            ' "0" marks a cleared date for the branches below.
            If S.Length = 0 Then
                S = "0"
            Else
                ' A valid date before 1900 is treated as blank, and the box is cleared. A later
                ' date is shown again in M/dd/yy form, with the day padded to two digits and the
                ' year cut to two digits.
                If Date_Chk(S, 1, "M/dd/yyyy") Then
                    If CDate(S) < #1/1/1900# Then
                        control_ref.Text = ""
                        S = "0"
                    Else
                        control_ref.Text = CDate(S).ToString("M/dd/yy")
                    End If
                Else
                    'input is invalid
                    SoundBeep()
                    ' After an invalid entry, the box is cleared and focused again, and e.Handled
                    ' cancels the focus move. The alert is not changed, and the Finally block
                    ' still clears aa2DateBusy.
                    S = "Please enter a valid date in the input area."
                    ShowMsg(S, "Invalid Date Entered")
                    control_ref.Text = ""
                    control_ref.Focus()
                    e.Handled = True

                    Exit Sub
                End If
            End If

            ' For both dates, the early exits leave the alert unflagged. A cleared date becomes
            ' the 1/1/1900 floor.
            If indx = 0 Then
                If S = "0" Then
                    ' A blank entry over a date already at or below 1900 is no change, so nothing is
                    ' marked modified.
                    If al.StartDate <= #1/1/1900# Then Exit Sub 'no change to record
                    S = "1/1/1900"
                Else
                    If al.StartDate = CDate(S) Then Exit Sub 'no change to record
                End If
                al.StartDate = CDate(S)
            Else
                If S = "0" Then
                    If al.EndDate <= #1/1/1900# Then Exit Sub 'no change to record
                    S = "1/1/1900"
                Else
                    If al.EndDate = CDate(S) Then Exit Sub 'no change to record
                End If
                al.EndDate = CDate(S)
            End If


            'validate start date is before stop date
            If (al.StartDate > al.EndDate) Then
                ' An end date at or before the 1900 floor is never reported as out of order. The
                ' message only warns. Both dates stay stored, and the section is still flagged.
                If (al.EndDate > #1/1/1900#) Then
                    SoundBeep()
                    S = "The 'End date' comes before the 'Start date'." & CRLF
                    S &= "Please change one or the other of these to be in the correct order."
                    ShowMsg(S, "Dates are out of Order")
                End If
            End If
            StudRecModified("Alertz") = True

            Exit Sub
        Catch ex As Exception
        Finally
            ' This clears the guard on every path out of the Try: a normal end, an early Exit Sub,
            ' or an exception swallowed by the empty Catch.
            aa2DateBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' This box gets the same GotFocusTasks True argument as the contact notes box.
    ''' </summary>
    Private Sub txt_AA2Notes_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_AA2Notes.GotFocus
        Dim control_ref As System.Windows.Controls.TextBox = txt_AA2Notes
        GotFocusTasks(control_ref, True)
        txt_AA2Notes = control_ref

        DisplayInfo.Text = "Describe the condition that this student has."
    End Sub

    'changed to double-click to swap from display(to see what you have) to edit(if it is not confidential
    Private Sub txt_AA2Notes_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles txt_AA2Notes.MouseDoubleClick
        ' A double-click loads the selected alert note into the box. An editable non-confidential
        ' note becomes writable. A confidential note is revealed through the display list. Without
        ' change rights the note is shown read-only and the timer is restarted.
        Dim al As AlertNote

        ' A failed OK2ChangeAA2s check exits silently. An empty display list exits with a beep.
        If OK2ChangeAA2s() = False Then Exit Sub
        If (disp_AA2_Descrip.Count() = 0) Then
            SoundBeep()
            Exit Sub
        End If
        If OK2ChangeAA2s() = False Then
            SoundBeep()
            Exit Sub
        End If
        'get the current listbox selected alert and get the array index within the notes
        al = Get_CurrentAlertNote()

        'display and allow changes if security allows
        If canChangeAA2s() Then
            ' Confidential notes are not placed in the box directly. ShowConfidential(True) and
            ' Fill_AA2_Data refill the display, and read-only status again follows canChangeAA2s.
            If al.Confidential = True Then
                Me.disp_AA2_Descrip.ShowConfidential(True)
                Call Fill_AA2_Data()
                txt_AA2Notes.IsReadOnly = Not canChangeAA2s()
                ' Calling Stop before Start makes each double-click begin a fresh timer interval
                ' instead of continuing one already running.
                tmr_Alerts.Stop() 'stop the timer
                tmr_Alerts.IsEnabled = True
                tmr_Alerts.Start()
            Else
                txt_AA2Notes.Text = al.Notes
                ' The Tag packs the note's identity as Alert_No × 1000 + Seq_No. For alert 3,
                ' sequence 2, it is 3002. The two parts can only be told apart while Seq_No stays
                ' below 1000.
                txt_AA2Notes.Tag = (al.Alert_No * 1000) + al.Seq_No
                txt_AA2Notes.IsReadOnly = False
            End If
        Else 'security does not allow changes
            ' Without change rights the note text is still shown, but the box is read-only and the
            ' timer is restarted.
            txt_AA2Notes.Text = al.Notes
            txt_AA2Notes.Tag = (al.Alert_No * 1000) + al.Seq_No
            txt_AA2Notes.IsReadOnly = True
            tmr_Alerts.Stop() 'stop the timer
            tmr_Alerts.IsEnabled = True
            tmr_Alerts.Start()
        End If
        al = Nothing

        Exit Sub
    End Sub

    ''' <summary>
    ''' Writes edited note text back to the selected alert note and to the display list entry with
    ''' the same alert and sequence numbers. It then flags the alert's "Notes" field and the
    ''' "Alertz" section.
    ''' </summary>
    Private Sub txt_AA2Notes_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_AA2Notes.PreviewLostKeyboardFocus
        Dim temp_str As String
        Dim jndx As Integer
        Dim al As AlertNote

        ' Nothing is saved without a selected student, while prog_ctrl is set, or while the box is
        ' read-only. An un-edited double-click view stays read-only for this reason.
        If StartUp_Shutdown OrElse prog_ctrl OrElse StudentSelected() = False OrElse txt_AA2Notes.IsReadOnly Then Exit Sub

        temp_str = Me.txt_AA2Notes.Text()

        'get the current listbox selected alert and notes subrecord
        al = Get_CurrentAlertNote()
        ' A confidential note is never written from this box, whatever it shows.
        If al.Confidential Then Exit Sub
        If al.Notes = temp_str Then Exit Sub

        al.Notes = temp_str 'set the displayed value into the array
        'Newcode for variable length array
        jndx = disp_AA2_Descrip.FindIndex(al.Alert_No, al.Seq_No)
        If jndx > -1 Then disp_AA2_Descrip(jndx).Notes = temp_str

        StudRecModified("Alertz") = True
        ' Modified on the current alert is keyed by field name. Only "Notes" is set here.
        Get_CurrentAlert().Modified("Notes") = True
        al = Nothing
    End Sub
    Private Sub txt_Med_Instructions_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_Med_Instructions.GotFocus
        Dim control_ref As System.Windows.Controls.TextBox = txt_Med_Instructions
        GotFocusTasks(control_ref, True)
        txt_Med_Instructions = control_ref

        DisplayInfo.Text = "Enter special instructions about how this medication is to be administered. Text below ***** will not be included on the Day’s Meds/Procedures screen."
    End Sub

    Private Sub txt_Med_Instructions_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles txt_Med_Instructions.PreviewMouseDown


    End Sub

    Private Sub txt_Med_Instructions_IsKeyboardFocusedChanged(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_Med_Instructions.IsKeyboardFocusedChanged

    End Sub

    Private Sub txt_Med_Instructions_LostMouseCapture(sender As Object, e As MouseEventArgs) Handles txt_Med_Instructions.LostMouseCapture


    End Sub

    ''' <summary>
    ''' Stores the instructions on the medication returned by Get_CurrentMedication and flags "Medz"
    ''' only when the text differs.
    ''' </summary>
    Private Sub txt_Med_Instructions_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_Med_Instructions.PreviewLostKeyboardFocus
        Dim temp_string As String
        Dim mg As MedGeneral


        If StartUp_Shutdown OrElse txt_Med_Instructions.IsReadOnly Then Exit Sub
        temp_string = txt_Med_Instructions.Text()

        mg = Get_CurrentMedication()
        If mg.Instructions = temp_string Then Exit Sub

        mg.Instructions = temp_string
        mg = Nothing
        StudRecModified("Medz") = True
    End Sub

    ''' <summary>
    ''' Tab moves on to dg_MedDoses, and Shift+Tab goes back to chk_Student_Take_Home. The modifier
    ''' test is an exact match, so Ctrl+Shift+Tab is handled as a forward Tab.
    ''' </summary>
    Private Sub txt_Med_Instructions_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txt_Med_Instructions.PreviewKeyDown
        If e.Key = Key.Tab Then
            If e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
                chk_Student_Take_Home.Focus()
            Else
                dg_MedDoses.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The text box hands focus to cbo_Medlist, opens its drop-down, and collapses itself so the
    ''' combo box takes its place.
    ''' </summary>
    Private Sub txt_Medlist_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_Medlist.GotFocus
        cbo_Medlist.Focus()
        cbo_Medlist.IsDropDownOpen = True
        txt_Medlist.Visibility = Visibility.Collapsed


    End Sub

    Private Sub txt_MedNum_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_MedNum.GotFocus
        Dim control_ref As System.Windows.Controls.TextBox = txt_MedNum
        GotFocusTasks(control_ref)
        txt_MedNum = control_ref

        DisplayInfo.Text = "Enter the strength of the medication as a number."
    End Sub

    ''' <summary>
    ''' Shift+Delete, checked on key-up, deletes the current medication through Del_Med_Rec. Because
    ''' the modifier test is an exact match, Ctrl+Shift+Delete does nothing here.
    ''' </summary>
    Private Sub txt_MedNum_PreviewKeyUp(sender As Object, e As KeyEventArgs) Handles txt_MedNum.PreviewKeyUp
        If e.Key = Key.Delete AndAlso e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
            Del_Med_Rec()
        End If
    End Sub
End Class
