' Reconfigures the Admin window when the user picks an option in two radio-button groups. Each
' Checked handler first maps the clicked button to its index with ResolveControlIndex and does
' nothing when that gives -1. The list-type group refills lst_Lists with list names tagged by
' numeric ids and shows the editing controls for that kind of entry. The database group shows or
' hides the location controls, pre-fills the location combo from a named history in lst_DB_Loc and
' sets the caption of cmd_OpenDB. The matching GotFocus handlers only put a one-line description
' into DisplayInfo.
Option Strict Off
Option Explicit On

Imports System.IO
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc
Imports ProjStuf

Partial Public Class Admin
    Inherits System.Windows.Window

    ''' <summary>
    ''' Runs for both list-type buttons. Index 0 gives editable reference lists with ids 0 to 66,
    ''' and index 1 gives single-value settings with ids 100 to 107. Ids are fixed per entry rather
    ''' than taken from the position, so any later lookup by id still works when optional entries
    ''' are left out.
    ''' </summary>
    Private Sub opt_ListType_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles opt_ListType_0.Checked, opt_ListType_1.Checked
        Dim sTmp As String
        Dim Index As Integer
        Dim rb As System.Windows.Controls.RadioButton = Nothing
        Dim intLoc As Integer = 0

        ' ResolveControlIndex also hands back the sender as a RadioButton in rb, which the
        ' IsChecked test below relies on.
        Index = ResolveControlIndex(sender, rb)
        If uiTrace Then Logit.LogMulti("Admin.opt_ListType_CheckedChanged: Starting with index = " & Index.ToString)
        ' An unrecognised sender gives -1 and leaves the window unchanged.
        If Index = -1 Then Exit Sub
        ' -------------------------------------------------
        ' Fill list of lists, based on type selected
        '--------------------------------------------------
        Try
            ' intLoc records the last step reached, so the error log below can show how far the
            ' handler got before it failed.
            intLoc = 1 ' BEGIN If
            ' IsChecked is a nullable Boolean, and comparing it with True treats the indeterminate
            ' state as not checked.
            If rb.IsChecked = True Then
                intLoc = 2 ' BEGIN Initialize
                ' The list is cleared before either branch refills it, so switching types never
                ' mixes the two sets of ids.
                lst_Lists.Items.Clear()
                ' Index 0 is the reference-list type; any other resolved index falls through to
                ' the value-settings branch.
                If Index = 0 Then
                    ' Reference ("various things")
                    intLoc = 3 ' BEGIN With
                    gb_Lists.Header = "Lists to Review"
                    cmd_ListDelete.Visibility = System.Windows.Visibility.Visible
                    cmd_ListSort.Visibility = System.Windows.Visibility.Visible
                    cmd_ListMoveUp.Visibility = System.Windows.Visibility.Visible
                    cmd_ListMoveDown.Visibility = System.Windows.Visibility.Visible
                    cmd_ListSave.Visibility = System.Windows.Visibility.Visible
                    intLoc = 4 ' BEGIN With
                    lbl_MedDesc.Text = "Description"
                    lbl_MedDesc.Visibility = System.Windows.Visibility.Hidden
                    txt_MedDesc.Visibility = System.Windows.Visibility.Hidden
                    cbo_MedType.Visibility = System.Windows.Visibility.Hidden
                    intLoc = 5 ' BEGIN With
                    cbo_Edit.Items.Clear()
                    cbo_Edit.Visibility = System.Windows.Visibility.Hidden
                    ' Reference lists are edited as free text, so the edit combo is emptied and
                    ' hidden and the text box is shown, with its Tag set to "Text".
                    txt_Edit.Tag = "Text"
                    txt_Edit.Visibility = System.Windows.Visibility.Visible
                    intLoc = 6 ' END With
                    If uiTrace Then Logit.LogMulti("Admin.opt_ListType_CheckedChanged: Starting to fill list of lists.")
                    With lst_Lists
                        ' BeginInit and EndInit bracket the batch of inserts so the list box is
                        ' updated once rather than after every item.
                        .BeginInit()
                        Insert_lst_TxtNum(lst_Lists, "Allergies", 0)
                        Insert_lst_TxtNum(lst_Lists, "Interventions", 1)
                        Insert_lst_TxtNum(lst_Lists, "Nurse's Observations", 2)
                        Insert_lst_TxtNum(lst_Lists, "Medications", 3)
                        ' --------------------------------------------------------------
                        ' Custom2 item inserted here in order to keep in alpha sequence
                        intLoc = 7 ' BEGIN get Custom2 parameter
                        ' The Custom2 name comes from the Global section of the list parameters,
                        ' with surrounding spaces removed.
                        sTmp = clsListParams.Value("Global", "Custom2").Trim
                        ' Unlike the other custom entries, id 4 is always present; a blank Custom2
                        ' setting falls back to the name "Insurance Type".
                        If sTmp.Length = 0 Then sTmp = "Insurance Type"
                        Insert_lst_TxtNum(lst_Lists, sTmp, 4)
                        ' --------------------------------------------------------------
                        intLoc = 8 ' Get Custom parameter and insert into list 
                        ' Id 5 is added only when the Custom setting is non-blank, so id 5 can be
                        ' missing and the ids of the later rows then run 4, 6, 7 and so on.
                        sTmp = clsListParams.Value("Global", "Custom").Trim
                        If sTmp.Length > 0 Then Insert_lst_TxtNum(lst_Lists, sTmp, 5)
                        '---------------------------------------------------------------
                        Insert_lst_TxtNum(lst_Lists, "Medication: Measures", 6)
                        Insert_lst_TxtNum(lst_Lists, "Medication: Frequency", 7)
                        Insert_lst_TxtNum(lst_Lists, "Medication: Duration", 8)
                        Insert_lst_TxtNum(lst_Lists, "Visit: Release To", 9)
                        Insert_lst_TxtNum(lst_Lists, "Privacy: Viewer List", 10)
                        Insert_lst_TxtNum(lst_Lists, "Privacy: Reasons", 11)
                        Insert_lst_TxtNum(lst_Lists, "Immunization Exemptions", 12)
                        Insert_lst_TxtNum(lst_Lists, "Visit Types", 13)
                        Insert_lst_TxtNum(lst_Lists, "Decibel Levels", 14)
                        Insert_lst_TxtNum(lst_Lists, "Eye Charts", 15)
                        Insert_lst_TxtNum(lst_Lists, "Medication: Release rate", 16)
                        Insert_lst_TxtNum(lst_Lists, "Medication: Reasons Missed", 17)
                        Insert_lst_TxtNum(lst_Lists, "Screening Types", 18)
                        Insert_lst_TxtNum(lst_Lists, "Vision Measures", 19)
                        Insert_lst_TxtNum(lst_Lists, "Student's Explanations", 20)
                        intLoc = 9 ' Get Custom2List parameter and insert into list 
                        ' Id 21 depends on the Custom2_List setting and is skipped when that
                        ' setting is blank, just like id 5.
                        sTmp = clsListParams.Value("Global", "Custom2_List").Trim
                        If sTmp.Length > 0 Then Insert_lst_TxtNum(lst_Lists, sTmp, 21)
                        '----------------------------------------------------------------
                        Insert_lst_TxtNum(lst_Lists, "Call List", 22)
                        Insert_lst_TxtNum(lst_Lists, "Catheter Sizes", 23)
                        Insert_lst_TxtNum(lst_Lists, "Catheter Types", 24)
                        Insert_lst_TxtNum(lst_Lists, "Feeding Methods", 25)
                        Insert_lst_TxtNum(lst_Lists, "Flush Types", 26)
                        Insert_lst_TxtNum(lst_Lists, "Ostomy Care Types", 27)
                        Insert_lst_TxtNum(lst_Lists, "Ostomy Types", 28)
                        Insert_lst_TxtNum(lst_Lists, "Oxygen Delivery Types", 29)
                        Insert_lst_TxtNum(lst_Lists, "Oxygen Types", 30)
                        Insert_lst_TxtNum(lst_Lists, "Procedure: Locations", 31)
                        Insert_lst_TxtNum(lst_Lists, "Procedure: Positions", 32)
                        Insert_lst_TxtNum(lst_Lists, "Procedure: Suction Types", 33)
                        Insert_lst_TxtNum(lst_Lists, "Procedure: Supply Locations", 34)
                        Insert_lst_TxtNum(lst_Lists, "Tracheostomy Types", 35)
                        Insert_lst_TxtNum(lst_Lists, "Tube Types", 36)
                        Insert_lst_TxtNum(lst_Lists, "Types of NA Users", 37)
                        Insert_lst_TxtNum(lst_Lists, "Visit: Contacted", 38)
                        Insert_lst_TxtNum(lst_Lists, "Medication: Brought in by", 39)
                        Insert_lst_TxtNum(lst_Lists, "Pain Scale", 40)
                        Insert_lst_TxtNum(lst_Lists, "Cuff Sizes", 41)
                        Insert_lst_TxtNum(lst_Lists, "Blood Pressure Sites", 42)
                        Insert_lst_TxtNum(lst_Lists, "Admin. Task Types", 43)
                        Insert_lst_TxtNum(lst_Lists, "Screening Referred Outcomes", 44)
                        Insert_lst_TxtNum(lst_Lists, "Hygiene Supplies", 45)
                        Insert_lst_TxtNum(lst_Lists, "Visit Results", 46)
                        Insert_lst_TxtNum(lst_Lists, "Medication: Action", 47)
                        ' Get Custom4 parameter and insert into list 
                        sTmp = clsListParams.Value("Global", "Custom4").Trim
                        ' Id 48 is added only for a non-blank Custom4 setting. intLoc is not moved
                        ' on for this block, so a failure here is logged with location 9.
                        If sTmp.Length > 0 Then Insert_lst_TxtNum(lst_Lists, sTmp, 48)
                        '---------------------------------------------------------------
                        Insert_lst_TxtNum(lst_Lists, "Drug screening reasons", 49)
                        Insert_lst_TxtNum(lst_Lists, "Drug screening results", 50)
                        Insert_lst_TxtNum(lst_Lists, "Alert Types", 51)
                        Insert_lst_TxtNum(lst_Lists, "Temperature taken (how)", 52)
                        Insert_lst_TxtNum(lst_Lists, "To-Do Types", 53)
                        Insert_lst_TxtNum(lst_Lists, "Medication routes", 54)
                        Insert_lst_TxtNum(lst_Lists, "Dental observations", 55)
                        Insert_lst_TxtNum(lst_Lists, "Visit Assess: Urine color", 56)
                        Insert_lst_TxtNum(lst_Lists, "Visit Assess: Urine clarity", 57)
                        Insert_lst_TxtNum(lst_Lists, "Visit Assess: Bowel color", 58)
                        Insert_lst_TxtNum(lst_Lists, "Visit Assess: Bowel (other)", 59)
                        Insert_lst_TxtNum(lst_Lists, "Visit Assess: Bowel amount", 60)
                        Insert_lst_TxtNum(lst_Lists, "Visit: Referred By", 61)
                        Insert_lst_TxtNum(lst_Lists, "Vision Signs/Symptoms", 62)
                        Insert_lst_TxtNum(lst_Lists, "Vision Automatic Screening", 63)
                        Insert_lst_TxtNum(lst_Lists, "Ketone levels, Urine", 64)
                        Insert_lst_TxtNum(lst_Lists, "Ketone levels, Blood", 65)
                        Insert_lst_TxtNum(lst_Lists, "BG Monitoring, Interventions", 66)
                        '--------------------------------------------------------------

                        intLoc = 10 ' END With
                        .EndInit()
                    End With
                Else
                    ' The value settings are not reordered, deleted or saved as a list, so the
                    ' list-management buttons are hidden.
                    intLoc = 11 ' BEGIN With
                    gb_Lists.Header = "Values to Review"
                    cmd_ListDelete.Visibility = System.Windows.Visibility.Hidden
                    cmd_ListSort.Visibility = System.Windows.Visibility.Hidden
                    cmd_ListMoveUp.Visibility = System.Windows.Visibility.Hidden
                    cmd_ListMoveDown.Visibility = System.Windows.Visibility.Hidden
                    cmd_ListSave.Visibility = System.Windows.Visibility.Hidden
                    intLoc = 12 ' BEGIN With
                    lbl_MedDesc.Visibility = System.Windows.Visibility.Visible
                    ' The same label is reused here as a visible notice instead of a field
                    ' caption.
                    lbl_MedDesc.Text = "Note: Changes to any of these values will be effective upon the next log on."
                    txt_MedDesc.Visibility = System.Windows.Visibility.Hidden
                    cbo_MedType.Visibility = System.Windows.Visibility.Hidden
                    intLoc = 13 ' END With
                    With lst_Lists
                        .BeginInit()
                        Insert_lst_TxtNum(lst_Lists, "Preferences", 100)
                        Insert_lst_TxtNum(lst_Lists, "Abnormal Screening Limits", 101)
                        Insert_lst_TxtNum(lst_Lists, "Backups", 102)
                        Insert_lst_TxtNum(lst_Lists, "Protocol Meds", 103)
                        ' Data Sources (104) and SQL Backups (105) appear only for an
                        ' administrator and only when DBType is above 1. Otherwise the ids jump
                        ' from 103 to 106.
                        If NA_Globals.IsAdministrator AndAlso NA_Globals.DBType > 1 Then
                            Insert_lst_TxtNum(lst_Lists, "Data Sources", 104)
                            Insert_lst_TxtNum(lst_Lists, "SQL Backups", 105)
                        End If
                        Insert_lst_TxtNum(lst_Lists, "E-mail settings", 106)
                        Insert_lst_TxtNum(lst_Lists, "Hearing Hz levels", 107)
                        intLoc = 14 ' END With
                        .EndInit()
                    End With
                End If
                intLoc = 15 ' Select 1st item in list
                If uiTrace Then Logit.LogMulti("Admin.opt_ListType_CheckedChanged: Completed filling list of lists (# items = " & lst_Lists.Items.Count.ToString & ".")
                ' Both branches insert at least one entry, so index 0 always exists when this line
                ' runs.
                lst_Lists.SelectedIndex = 0
                intLoc = 16 ' END If
            End If
        Catch Exc As Exception
            ' Any exception is logged with its message and the intLoc step, then discarded. The
            ' window may be left partly reconfigured, for example with the buttons switched but
            ' the list only half filled.
            Logit.LogMulti("Admin.opt_ListType_CheckedChanged: Error - " & Exc.Message & " (location=" & intLoc.ToString & ")")
        End Try

    End Sub

    ''' <summary>
    ''' Focus, not selection, drives this help text, so tabbing onto a button describes it without
    ''' changing the list.
    ''' </summary>
    Private Sub opt_ListType_GotFocus(eventSender As System.Object, eventArgs As EventArgs) Handles opt_ListType_0.GotFocus, opt_ListType_1.GotFocus
        Dim Index As Integer
        Dim rb As System.Windows.Controls.RadioButton = Nothing

        Index = ResolveControlIndex(eventSender, rb)
        If Index = -1 Then Exit Sub
        If Index = 0 Then
            Me.DisplayInfo.Text = "Allows editing data that are in the form of lists of items."
        Else
            Me.DisplayInfo.Text = "Allows editing data that are in the form of individual values."
        End If

    End Sub

    ''' <summary>
    ''' Handles all five database operations: 0 backup, 1 restore, 2 detach, 3 attach and 4 upload.
    ''' Each case only sets visibility, captions and the default location for cmd_OpenDB; nothing
    ''' here touches a database or a file.
    ''' </summary>
    Private Sub opt_Databases_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles opt_Databases_0.Checked, opt_Databases_1.Checked, opt_Databases_2.Checked, opt_Databases_3.Checked, opt_Databases_4.Checked
        Dim fn As String = ""
        Dim dbFileName As String = ""
        Dim rb As System.Windows.Controls.RadioButton = Nothing
        Dim Index = ResolveControlIndex(sender, rb)

        If Index = -1 Then Exit Sub

        ' A checked button can still resolve here while unchecked, and then nothing changes.
        If rb.IsChecked = True Then
            Select Case Index
                Case 0
                    '------------------------------------------------------------------------------
                    ' Make back up file
                    '------------------------------------------------------------------------------
                    If CurrentUser = UserType.StandAlone OrElse CurrentUser = UserType.Networked_WithoutBU Then
                        ' Only stand-alone users and networked users without a server backup get a
                        ' file location to back up to.
                        Me.lbl_DB_Loc.Visibility = System.Windows.Visibility.Visible
                        Me.lbl_DB_Loc.Content = "Back up data to this location\file"
                        ' The catalog name is taken from the main connection string by reading the
                        ' Initial Catalog value from its semicolon-separated pairs. dbSaveLocation
                        ' then turns that name into the folder prefix for the backup file.
                        fn = dbSaveLocation(SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "Initial Catalog", ";"))
                        ' The file name ends with today's date. For example, a backup on 7 March
                        ' 2024 ends in "NA_BackUp_03-07-24".
                        fn &= "NA_BackUp_" & Date.Today.ToString("MM-dd-yy")
                        ' Unlike cases 1 to 3, the history is not cleared or renamed first, so the
                        ' new path goes in front of whatever entries lst_DB_Loc already holds.
                        lst_DB_Loc.AddFirst(fn)
                        lst_DB_Loc.Load_cbo(cbo_DB_Loc)
                        Me.cbo_DB_Loc.Visibility = System.Windows.Visibility.Visible
                        Me.cbo_DB_Loc.SelectedIndex = 0
                        cbo_IsReadOnly(cbo_DB_Loc, False)
                        Me.cmd_Brws.Visibility = System.Windows.Visibility.Visible
                        Me.cmd_Brws.Content = "_Find Location..."
                        Me.cmd_OpenDB.Content = "Back_up Data"
                    Else
                        ' Other user types choose no location, so the label, combo and browse
                        ' button are all hidden.
                        Me.lbl_DB_Loc.Visibility = System.Windows.Visibility.Hidden
                        Me.cbo_DB_Loc.Visibility = System.Windows.Visibility.Hidden
                        Me.cmd_Brws.Visibility = System.Windows.Visibility.Hidden
                        If CurrentUser = UserType.Networked_WithBU Then
                            Me.cmd_OpenDB.Content = "S_ynchronize Data"
                        Else
                            ' Users who are neither stand-alone nor networked need no backup. The
                            ' option is relabelled and unchecked, and the action button is hidden.
                            ' Unchecked has no handler in this code, so this does not run the
                            ' handler again.
                            Me.opt_Databases_0.Content = "None required"
                            Me.opt_Databases_0.IsChecked = False
                            Me.cmd_OpenDB.Visibility = System.Windows.Visibility.Hidden
                        End If
                    End If

                Case 1
                    '------------------------------------------------------------------------------
                    ' RESTORE DATABASE
                    '------------------------------------------------------------------------------
                    If NA_Globals.DBType = DBTypes.MSAccess OrElse NA_Globals.IsAdministrator Then
                        ' Restore is offered for an MS Access database, or to an administrator for
                        ' any database type. Other users only see a message and an "N/A" button.
                        Me.lbl_DB_Loc.Visibility = System.Windows.Visibility.Visible
                        Me.lbl_DB_Loc.Content = "Restore data from this location\file"
                        ' The default folder is the Backup folder under the data path. If that
                        ' does not exist, the folder of the current database is tried, and then
                        ' the data path itself.
                        fn = uiAppPath_data & "Backup\"
                        If Not IO.Directory.Exists(fn) Then
                            SharedFns.Split_PthFn(NA_Globals.CurDB, fn, dbFileName)
                            If Not IO.Directory.Exists(fn) Then fn = uiAppPath_data
                        End If
                        ' The history is cleared and renamed before loading, so the combo shows
                        ' only the saved restore locations stored under DBs_Backup.
                        Me.lst_DB_Loc.Clear()
                        Me.lst_DB_Loc.Name = "DBs_Backup"
                        ' INI_Get returning 0 is taken to mean no saved entries, and only then is
                        ' a default added.
                        If Me.lst_DB_Loc.INI_Get("DBs_Backup") = 0 Then
                            ' The literal "mmddyy" is left in the name for the user to replace,
                            ' because no real backup date is known here.
                            fn &= "BackUp_mmddyy" ' Not much else we can do here!
                            lst_DB_Loc.AddFirst(fn)
                        End If
                        lst_DB_Loc.Load_cbo(cbo_DB_Loc)
                        Me.cbo_DB_Loc.Visibility = System.Windows.Visibility.Visible
                        Me.cbo_DB_Loc.SelectedIndex = 0
                        cbo_IsReadOnly(cbo_DB_Loc, False)
                        Me.cmd_Brws.Visibility = System.Windows.Visibility.Visible
                        Me.cmd_Brws.Content = "_Find Location..."
                        Me.cmd_OpenDB.Content = "_Restore Data"
                    Else
                        Me.lbl_DB_Loc.Visibility = System.Windows.Visibility.Visible
                        Me.lbl_DB_Loc.Content = "Ready to start database upload"
                        Me.cbo_DB_Loc.Visibility = System.Windows.Visibility.Hidden
                        Me.cmd_Brws.Visibility = System.Windows.Visibility.Hidden
                        Me.cmd_OpenDB.Content = "N/A"
                    End If

                Case 2
                    '------------------------------------------------------------------------------
                    ' DETACH DATABASE
                    '------------------------------------------------------------------------------
                    Me.lbl_DB_Loc.Visibility = System.Windows.Visibility.Visible
                    Me.lbl_DB_Loc.Content = "Save detached database to this location\file"
                    ' Detach and attach both use the DBs_Other history, so a location saved by one
                    ' operation is also offered by the other.
                    Me.lst_DB_Loc.Clear()
                    Me.lst_DB_Loc.Name = "DBs_Other"
                    If Me.lst_DB_Loc.INI_Get("DBs_Other") = 0 Then
                        ' The default detach target is a date-stamped name in the Backup folder
                        ' under the data path, such as "Detach_03-07-24".
                        fn = uiAppPath_data & "Backup\" & "Detach_" & Date.Today.ToString("MM-dd-yy")
                        lst_DB_Loc.AddFirst(fn)
                    End If
                    lst_DB_Loc.Load_cbo(cbo_DB_Loc)
                    Me.cbo_DB_Loc.Visibility = System.Windows.Visibility.Visible
                    Me.cbo_DB_Loc.SelectedIndex = 0
                    cbo_IsReadOnly(cbo_DB_Loc, False)
                    Me.cmd_Brws.Visibility = System.Windows.Visibility.Visible
                    Me.cmd_Brws.Content = "Se_lect File..."
                    Me.cmd_OpenDB.Content = "Detach Database"

                Case 3
                    '------------------------------------------------------------------------------
                    ' ATTACH DATABASE
                    '------------------------------------------------------------------------------
                    Me.lbl_DB_Loc.Visibility = System.Windows.Visibility.Visible
                    Me.lbl_DB_Loc.Content = "Find database to attach in this location\file"
                    Me.lst_DB_Loc.Clear()
                    Me.lst_DB_Loc.Name = "DBs_Other"
                    If Me.lst_DB_Loc.INI_Get("DBs_Other") = 0 Then
                        ' The catalog name from the main connection string becomes the default
                        ' .mdf file name to attach.
                        fn = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
                        ' For example, a catalog named NAData gives the Support folder under the
                        ' program path followed by "NAData.mdf".
                        fn = uiAppPath_pgm & "Support\" & fn & ".mdf"
                        lst_DB_Loc.AddFirst(fn)
                    End If
                    lst_DB_Loc.Load_cbo(cbo_DB_Loc)
                    Me.cbo_DB_Loc.Visibility = System.Windows.Visibility.Visible
                    Me.cbo_DB_Loc.SelectedIndex = 0
                    cbo_IsReadOnly(cbo_DB_Loc, False)
                    Me.cmd_Brws.Visibility = System.Windows.Visibility.Visible
                    Me.cmd_Brws.Content = "Se_lect File..."
                    Me.cmd_OpenDB.Content = "Attach Database"

                Case 4
                    '------------------------------------------------------------------------------
                    ' UPLOAD DATABASE
                    '------------------------------------------------------------------------------
                    Me.lbl_DB_Loc.Visibility = System.Windows.Visibility.Visible
                    ' Upload needs no file location, so the combo and browse button are hidden and
                    ' only the status label and action caption change.
                    Me.lbl_DB_Loc.Content = "Ready to upload database"
                    Me.cbo_DB_Loc.Visibility = System.Windows.Visibility.Hidden
                    Me.cmd_Brws.Visibility = System.Windows.Visibility.Hidden
                    Me.cmd_OpenDB.Content = "Upload Database"
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Gives a one-sentence description for each of the five database operations. An index above 4
    ''' leaves DisplayInfo as it was.
    ''' </summary>
    Private Sub opt_Databases_GotFocus(eventSender As System.Object, eventArgs As EventArgs) Handles opt_Databases_0.GotFocus, opt_Databases_1.GotFocus, opt_Databases_2.GotFocus, opt_Databases_3.GotFocus, opt_Databases_4.GotFocus
        Dim Index As Integer
        Dim rb As System.Windows.Controls.RadioButton = Nothing

        Index = ResolveControlIndex(eventSender, rb)
        If Index = -1 Then Exit Sub

        ' The help text follows the same index order as the cases in opt_Databases_Checked.
        If Index = 0 Then
            Me.DisplayInfo.Text = "Allows you to create a file to hold your data for backup purposes."
        ElseIf Index = 1 Then
            Me.DisplayInfo.Text = "Overwrites the current database with data saved from an earlier backup."
        ElseIf Index = 2 Then
            Me.DisplayInfo.Text = "Provides a way to make a copy of your database."
        ElseIf Index = 3 Then
            Me.DisplayInfo.Text = "Provides a way to replace your database (typically with one previously detached)."
        ElseIf Index = 4 Then
            Me.DisplayInfo.Text = "Provides a way to upload your local database to a network database."
        End If

    End Sub

End Class
