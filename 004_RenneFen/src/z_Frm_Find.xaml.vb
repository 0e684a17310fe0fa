' Builds the pick list of allowed values shown in the lv_fldValues list view for one query item
' (sqlItem), choosing the source from the item's table and column names, and binds it with the
' item's current selections marked. Fill_SelList fills the shared disp_SL_fldValues collection
' from one of four kinds of source: INI-backed lists through sl_Load_from_INI, preloaded ProjStuf
' lists, the allSchls school text, or fixed values written inline. A static key built from the
' item's index and selected data lets a repeat call for the same item skip the rebuild. Even so,
' every call re-enables the items, rebinds the list view and reapplies selections. Option Compare
' Text makes the = and <> string tests here case-insensitive, including the key check and the
' Corrective Lenses test.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports NAV4_DBAcc
Partial Public Class Admin
    Inherits System.Windows.Window

#Region " Prep Select lists "
    ''' <summary>
    ''' Each table/column pair maps to one source. A pair not matched by any Case leaves the list
    ''' empty. sqlitm is only read here, never reassigned, though it is passed ByRef.
    ''' </summary>
    Private Sub Fill_SelList(ByRef sqlitm As DorvaLor.sqlItem)
        ' Holds the key of the last list built, and Static keeps it between calls on this window
        ' instance. The starting text has no "|" while every real key has one, so the first call
        ' always rebuilds.
        Static lastListKey As String = "In initial state!"

        ' The key joins the item's index and its selected data. For example, index 3 with
        ' DataSelected "Male" gives "3|Male", so a change in either part forces a rebuild.
        Dim listKey As String = sqlitm.Index.ToString & "|" & sqlitm.DataSelected
        ' The Count = 0 test also rebuilds when the last build produced nothing, so an unmatched
        ' column or an empty source is retried on every call.
        If listKey <> lastListKey OrElse disp_SL_fldValues.Count = 0 Then
            lastListKey = listKey

            ' The same collection instance is refilled rather than replaced, so it is still the
            ' one handed to the list view below.
            disp_SL_fldValues.Clear()

            'Grab column's data source and filter
            Select Case sqlitm.TableName.ToUpper
                ' The table and column names are upper-cased before matching, so these upper-case
                ' Case labels match whatever casing the query item carries.
                Case "ALERTGENERAL"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "ALERTALLERGY"
                            ' One column serves two lists: the additional SQL clause is searched
                            ' for the quoted literal 'Alert' or 'Allergy' to pick the INI list.
                            ' String.Contains is ordinal and case-sensitive, so another spelling
                            ' or neither literal leaves the list empty.
                            If sqlitm.AdditionalClause.Contains("'Alert'") Then
                                NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Alert_Type"), disp_SL_fldValues, "Alert_Type", False)
                            ElseIf sqlitm.AdditionalClause.Contains("'Allergy'") Then
                                NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Allergies"), disp_SL_fldValues, "Allergies", False)
                            End If
                        ' Four fixed entries, text only and with no keys, in this display order.
                        Case "ALERT_TYPE" '"ALERTGENERAL"
                            'Values come from Allgen.AlertAllergy
                            disp_SL_fldValues.Add(New dispSimpleItem("Alert"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Allergy"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Comment"))
                            disp_SL_fldValues.Add(New dispSimpleItem("HealthHist"))
                    End Select
                Case "ALERTS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "ALERTTYPE"
                            ' Same Alert_Type INI list as the ALERTGENERAL column when its clause
                            ' names 'Alert'.
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Alert_Type"), disp_SL_fldValues, "Alert_Type", False)
                    End Select
                Case "ALLERGIES"
                    Select Case sqlitm.ColumnName.ToUpper
                        ' Same Allergies INI list as the ALERTGENERAL column when its clause names
                        ' 'Allergy'.
                        Case "ALLERGY_NAME" '"ALLERGIES"
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Allergies"), disp_SL_fldValues, "Allergies", False)
                    End Select
                Case "CONTACT_KEYS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "CONTACT_TYPE" '"CONTACT_KEYS"
                            ' Contact types are a fixed set of ten text-only entries, added in
                            ' this display order.
                            disp_SL_fldValues.Add(New dispSimpleItem("Mother"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Father"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Guardian"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Emergency"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Emergency+"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Doctor"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Dentist"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Hospital"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Specialist"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Other"))
                    End Select
                Case "IHPS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "IHP_NO" '"IHPS"
                            'Note that list items are not full width due to significant digits. Get from IHP table if you want full width.
                            For I As Integer = 0 To ProjStuf.IHPsLst_All.Count - 1
                                ' Each IHP entry is keyed by its Number and shows its Text, in the
                                ' order of ProjStuf.IHPsLst_All.
                                disp_SL_fldValues.Add(New dispSimpleItem(ProjStuf.IHPsLst_All(I).Number, ProjStuf.IHPsLst_All(I).Text))
                            Next
                        Case "CREATED_BY" 'all IHP tables
                            ' Created-by choices come from Load_NurseInits over ProjStuf.NA_Users.
                            ' The same call with the same flags serves every other initials column
                            ' in this method.
                            Load_NurseInits(disp_SL_fldValues, ProjStuf.NA_Users, True, False)
                    End Select
                Case "IMMUNIZATIONS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "EXEMPTION" 'imms file
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Exemptions"), disp_SL_fldValues, "Exemptions", False)
                        Case "IMM_RESULT" 'imms file
                            ' Result choices are neg and pos, then readings from 0 mm to 20 mm in
                            ' 1 mm steps, then a final 20+ mm, making 24 entries in all.
                            disp_SL_fldValues.Add(New dispSimpleItem("neg"))
                            disp_SL_fldValues.Add(New dispSimpleItem("pos"))

                            disp_SL_fldValues.Add(New dispSimpleItem("0 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("1 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("2 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("3 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("4 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("5 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("6 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("7 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("8 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("9 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("10 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("11 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("12 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("13 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("14 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("15 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("16 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("17 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("18 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("19 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("20 mm"))
                            disp_SL_fldValues.Add(New dispSimpleItem("20+ mm"))
                    End Select
                Case "IMMUNNOTICE"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "SENTBY_INITS" 'imms file
                            Load_NurseInits(disp_SL_fldValues, ProjStuf.NA_Users, True, False)
                    End Select
                Case "MEDDOSES"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "FREQUENCY" 'medication doses file
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Med_Frequency"), disp_SL_fldValues, "Med_Frequency", False)
                        Case "ROUTE" 'medication doses file
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Med_Route"), disp_SL_fldValues, "Med_Route", False)
                    End Select
                ' MEDGENERAL and VISIT_MEDS share the same med and intervention lists.
                Case "MEDGENERAL", "VISIT_MEDS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "MED_KEY"
                            'All meds are available via lookup button
                            For I As Integer = 0 To ProjStuf.MedsLst_All.Count() - 1
                                Dim med As MedItem = ProjStuf.MedsLst_All(I)
                                ' Meds whose code starts with a period are left out; a code ".old"
                                ' is skipped while "ASP" is kept. Kept meds are keyed by Med_Key
                                ' converted with CInt and show Med_Code.
                                If Not med.Med_Code.StartsWith(".", StringComparison.InvariantCultureIgnoreCase) Then disp_SL_fldValues.Add(New dispSimpleItem(CInt(med.Med_Key), med.Med_Code))
                                med = Nothing
                            Next
                        Case "INTERVENTIONS"
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Intervention"), disp_SL_fldValues, "Intervention", False)
                    End Select
                ' PROCEDURES and VISIT_PROCS share the same lists for these columns.
                Case "PROCEDURES", "VISIT_PROCS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "PROC_NO" 'Procedure file -- should either have a lookup or SL.
                            For I As Integer = 0 To ProjStuf.ProcsLst_All.Count - 1
                                ' Procedure entries follow ProjStuf.ProcsLst_All order, with
                                ' Number as key and Text shown, the same shape as the IHP list.
                                disp_SL_fldValues.Add(New dispSimpleItem(ProjStuf.ProcsLst_All(I).Number, ProjStuf.ProcsLst_All(I).Text))
                            Next
                        Case "FREQUENCY" 'medication doses file --- medication doses file uses med_intervent for this while this is VISIT_procs table
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Med_Frequency"), disp_SL_fldValues, "Med_Frequency", False)
                        Case "SELFCARE"
                            ' Three fixed self-care levels, text only.
                            disp_SL_fldValues.Add(New dispSimpleItem("Dependent"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Needs help/supervision"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Independent"))
                    End Select
                Case "SCHOOLS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "STATE"
                            ' State names come from GetStateList and are added as text-only
                            ' entries in its order.
                            Dim stlst As Collection(Of String) = GetStateList()
                            For I As Integer = 0 To stlst.Count - 1
                                disp_SL_fldValues.Add(New dispSimpleItem(stlst(I)))
                            Next
                    End Select
                Case "SCREENINGS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "RESULT" 'Screening file
                            ' Three fixed screening outcomes, text only.
                            disp_SL_fldValues.Add(New dispSimpleItem("Pass"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Fail"))
                            disp_SL_fldValues.Add(New dispSimpleItem("N/A"))
                        Case "UNDER_CARE" 'Screening file
                            ' The INI outcomes come first. Each default below is appended only
                            ' when Get_Index returns -1 for it, so the INI order is kept, defaults
                            ' follow in the order written, and none is added twice. If the INI
                            ' list already holds Normal and Other, the other seven defaults are
                            ' appended.
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("ScrnRefOutc"), disp_SL_fldValues, "ScrnRefOutc", False)
                            If disp_SL_fldValues.Get_Index("Normal") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Normal")) 'Initial screening actions for SL
                            If disp_SL_fldValues.Get_Index("Scoliosis") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Scoliosis"))
                            If disp_SL_fldValues.Get_Index("Kyphosis") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Kyphosis"))
                            If disp_SL_fldValues.Get_Index("Other") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Other"))
                            If disp_SL_fldValues.Get_Index("Seen by H.P.") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Seen by H.P."))
                            If disp_SL_fldValues.Get_Index("Not seen") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Not seen"))
                            If disp_SL_fldValues.Get_Index("Treatment") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Treatment"))
                            If disp_SL_fldValues.Get_Index("No Problem") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("No Problem"))
                            If disp_SL_fldValues.Get_Index("Ref. Not Exa") = -1 Then disp_SL_fldValues.Add(New dispSimpleItem("Ref. Not Exa"))
                        Case "ADMINISTERED_BY" 'Screening file
                            Load_NurseInits(disp_SL_fldValues, ProjStuf.NA_Users, True, False)
                        Case "SCREENING_TYPE"
                            ' Screening types come from Get_Screenings_List and are added as
                            ' text-only entries.
                            Dim colItems As Collection(Of String) = Get_Screenings_List()
                            For I As Integer = 0 To colItems.Count - 1
                                disp_SL_fldValues.Add(New dispSimpleItem(colItems(I)))
                            Next
                        Case "SCREENING_MEASURE"
                            disp_SL_fldValues.Add(New dispSimpleItem("Near"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Far"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Both"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Color"))
                        Case "CONDITION"
                            ' Only a condition row whose display text is Corrective Lenses gets
                            ' choices, compared without case under Option Compare Text. Any other
                            ' display text leaves the list empty, so the Count test above rebuilds
                            ' it on each call.
                            If sqlitm.DisplayText = "Corrective Lenses" Then
                                disp_SL_fldValues.Add(New dispSimpleItem("Contacts"))
                                disp_SL_fldValues.Add(New dispSimpleItem("Glasses"))
                            End If
                        Case "SCHOOL_NO" 'used by screenings to remove unwanted schools from list
                            Dim stmp As String = allSchls.ListofAllSystemSchoolsWithNames
                            ' The school text is split into lines by dropping LF and splitting on
                            ' CR, so CRLF and CR-only endings both give one element per line. A
                            ' trailing CR gives a final empty element, which goes through the same
                            ' test as the others.
                            Dim workList() As String = stmp.Replace(vbLf, "").Split(CChar(vbCr))
                            For intx As Integer = 0 To workList.GetUpperBound(0)
                                Dim txt As String = workList(intx).Trim
                                Dim w2 As String = DorvaLor.Share_Rpts.GetLeadingNos(txt)
                                ' The number that GetLeadingNos takes from the trimmed line is
                                ' parsed by ParseInt with -1 passed as its fallback. That number
                                ' becomes the entry key.
                                Dim intv As Integer = SharedFns.ParseInt(w2, -1)
                                ' A school is kept when allSchls contains its number, or when the
                                ' number is 999 and the current user is StandAlone. Here the entry
                                ' text is the whole trimmed line, unlike the padded form built for
                                ' students and teachers.
                                If allSchls.Contains(intv) OrElse (intv = 999 AndAlso CurrentUser = ProjStuf.UserType.StandAlone) Then disp_SL_fldValues.Add(New dispSimpleItem(intv, txt))
                            Next
                        Case "DEVICE" 'screening type device
                            ' Screening devices come from the AutoScrnDev INI list.
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("AutoScrnDev"), disp_SL_fldValues, "AutoScrnDev", False)
                    End Select
                Case "STATE_IMMUNIZATIONS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "IMMUNIZ_CODE" 'State Imms file
                            For I As Integer = 0 To ProjStuf.Immunz_All.Count() - 1
                                Dim smd As St_Immun = ProjStuf.Immunz_All(I)
                                ' State immunizations are keyed by Immuniz_Code converted with
                                ' CInt and show Immuniz_Name, in ProjStuf.Immunz_All order.
                                disp_SL_fldValues.Add(New dispSimpleItem(CInt(smd.Immuniz_Code), smd.Immuniz_Name))
                                smd = Nothing
                            Next
                    End Select
                Case "STUDENTS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "SCHOOL_NO" 'student
                            ' Student schools use the same line split, number parse and membership
                            ' test as the screening school column.
                            Dim stmp As String = allSchls.ListofAllSystemSchoolsWithNames
                            Dim workList() As String = stmp.Replace(vbLf, "").Split(CChar(vbCr))
                            For intx As Integer = 0 To workList.GetUpperBound(0)
                                Dim txt As String = workList(intx).Trim
                                Dim w2 As String = DorvaLor.Share_Rpts.GetLeadingNos(txt)
                                Dim intv As Integer = SharedFns.ParseInt(w2, -1)
                                If allSchls.Contains(intv) OrElse (intv = 999 AndAlso CurrentUser = ProjStuf.UserType.StandAlone) Then
                                    ' For students, stripLeadingNos (given a space as its second
                                    ' argument) removes the number from the line text, and the
                                    ' line below puts it back in a fixed form.
                                    txt = GenTools.stripLeadingNos(txt, " "c)
                                    If Not txt.StartsWith("- .") Then ' filter out system schools that are not in use
                                        ' The number is padded to three places so entries line up.
                                        ' School 7 with remaining text "Lincoln" gives "  7
                                        ' Lincoln", and school 123 gives "123 Lincoln".
                                        txt = intv.ToString.PadLeft(3, " "c) & " " & txt
                                        disp_SL_fldValues.Add(New dispSimpleItem(intv, txt))
                                    End If
                                End If
                            Next
                        Case "CUSTOM" 'student
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom_List"), disp_SL_fldValues, "Custom_List", False)
                        Case "CUSTOM2" 'student
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom2_List"), disp_SL_fldValues, "Custom2_List", False)
                        Case "CUSTOM4" 'student
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom3_List"), disp_SL_fldValues, "Custom3_List", False)
                        Case "GENDER"
                            disp_SL_fldValues.Add(New dispSimpleItem("Female"))
                            disp_SL_fldValues.Add(New dispSimpleItem("Male"))
                        Case "INSURANCE_TYPE" 'state
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom_List2"), disp_SL_fldValues, "Custom_List2", False)
                        Case "TEACHER_KEY" 'state
                            For I As Integer = 0 To ProjStuf.Teacherlst_All.Count() - 1
                                Dim sd As Teacher = ProjStuf.Teacherlst_All(I)
                                ' Teachers with a blank or all-space last name are skipped. Each
                                ' of the others is keyed by Teacher_Key and shows FullName(False).
                                If sd.Last_Name.Trim.Length > 0 Then disp_SL_fldValues.Add(New dispSimpleItem(sd.Teacher_Key, sd.FullName(False)))
                                sd = Nothing
                            Next
                        Case "YR_STARTED_K" 'state
                            Dim lastgrd As Integer = ProjStuf.Gradelst_All.Count - 1
                            ' The loop starts at 1, so the first entry of Gradelst_All is never
                            ' offered. With one grade or none, lastgrd is 0 or -1 and nothing is
                            ' added.
                            For I As Integer = 1 To lastgrd
                                disp_SL_fldValues.Add(New dispSimpleItem(ProjStuf.Gradelst_All(I)))
                            Next
                    End Select
                Case "TEACHERS"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "TEACHER_KEY" 'teachers file
                            'While 4.2 and under list shows last name only, other programs show last name\\first name
                            For I As Integer = 0 To ProjStuf.Teacherlst_All.Count() - 1
                                Dim sd As Teacher = ProjStuf.Teacherlst_All(I)
                                ' Built the same way as the student TEACHER_KEY list, so both
                                ' columns show the same teachers with the same keys.
                                If sd.Last_Name.Trim.Length > 0 Then disp_SL_fldValues.Add(New dispSimpleItem(sd.Teacher_Key, sd.FullName(False)))
                                sd = Nothing
                            Next
                        Case "GRADE" 'teachers file
                            'Sort of reversed way of doing above
                            For I As Integer = 0 To disp_SL_Grades.Count() - 1
                                ' Grades are copied by text only from disp_SL_Grades, so that list
                                ' must already be filled when this runs; its keys are not carried
                                ' over.
                                disp_SL_fldValues.Add(New dispSimpleItem(disp_SL_Grades(I).Text))
                            Next
                        Case "SCHOOL_NO" 'teachers file
                            Dim stmp As String = allSchls.ListofAllSystemSchoolsWithNames
                            Dim workList() As String = stmp.Replace(vbLf, "").Split(CChar(vbCr))
                            For intx As Integer = 0 To workList.GetUpperBound(0)
                                Dim txt As String = workList(intx).Trim
                                Dim w2 As String = DorvaLor.Share_Rpts.GetLeadingNos(txt)
                                Dim intv As Integer = SharedFns.ParseInt(w2, -1)
                                ' Same filter, number stripping and three-place padding as the
                                ' student school column, so teacher and student school lists read
                                ' alike.
                                If allSchls.Contains(intv) OrElse (intv = 999 AndAlso CurrentUser = ProjStuf.UserType.StandAlone) Then
                                    txt = GenTools.stripLeadingNos(txt, " "c)
                                    If Not txt.StartsWith("- .") Then ' filter out system schools that are not in use
                                        txt = intv.ToString.PadLeft(3, " "c) & " " & txt
                                        disp_SL_fldValues.Add(New dispSimpleItem(intv, txt))
                                    End If
                                End If
                            Next
                    End Select
                Case "VISIT_LOG"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "VISIT_TYPE" '"VISIT_LOG"
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Visit_Types"), disp_SL_fldValues, "Visit_Types", False)
                        Case "ON_GOING" '"VISIT_LOG"
                            'Values come from primary code only in initial view of visits (on-going)
                            disp_SL_fldValues.Add(New dispSimpleItem(0, "Not on-going"))
                            ' Keys 0, 1 and 2 are the stored on-going codes, each shown with
                            ' readable text.
                            disp_SL_fldValues.Add(New dispSimpleItem(1, "Currently on-going")) 'Possible value
                            disp_SL_fldValues.Add(New dispSimpleItem(2, "Was on-going")) 'Possible value
                        Case "ADMITTED_BY"
                            ' Admitted-by initials come from the same Load_NurseInits call as the
                            ' other initials columns.
                            Load_NurseInits(disp_SL_fldValues, ProjStuf.NA_Users, True, False)
                        Case "RELEASETO" '"VISIT_LOG"
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Release_To"), disp_SL_fldValues, "Release_To", False)
                        Case "STUDENT_EXPLANATION" '"VISIT_LOG"
                            ' Display text starting with "Administrative" takes the AdminTasks INI
                            ' list; String.StartsWith here is case-sensitive. Any other display
                            ' text goes to Fill_Subjective, which is also given the list view and
                            ' 0.
                            If sqlitm.DisplayText.StartsWith("Administrative") Then
                                NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("AdminTasks"), disp_SL_fldValues, "AdminTasks", False)
                            Else
                                Fill_Subjective(disp_SL_fldValues, lv_fldValues, 0)
                            End If
                        Case "NOTES" '"VISIT_LOG"
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Obj_Assess"), disp_SL_fldValues, "Obj_Assess", False)
                        Case "SENTFROM" '"VISIT_LOG"
                            Dim lst As New Collection(Of String)
                            ' Referred-by names are loaded into a plain string collection first,
                            ' so they can be added below in reverse order.
                            DorvaLor.Share_Rpts.col_Load_from_INI(ProjStuf.INILists.GetSource("Referred_By"), lst, "Referred_By")
                            Dim lastnx As Integer = lst.Count - 1
                            ' Walking from the last index down reverses the INI order, so entries
                            ' A, B, C are added as C, B, A. Every one of them gets the same key,
                            ' -9, rather than its position.
                            For L_I As Integer = lastnx To 0 Step -1
                                Dim sd As New dispSimpleItem
                                sd.Key = -9
                                sd.Text = lst(L_I)
                                disp_SL_fldValues.Add(sd)
                            Next
                            ' Teachers follow the referral sources, keyed by Teacher_Key, with
                            ' blank last names skipped as in the teacher columns.
                            For L_I As Integer = 0 To ProjStuf.Teacherlst_All.Count() - 1
                                Dim sd As Teacher = ProjStuf.Teacherlst_All(L_I)
                                If sd.Last_Name.Trim.Length > 0 Then disp_SL_fldValues.Add(New dispSimpleItem(sd.Teacher_Key, sd.FullName(False)))
                                sd = Nothing
                            Next
                        Case "CONTACTED"
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Visit_Contacted"), disp_SL_fldValues, "Visit_Contacted", False)
                        Case "VISITRESULT"
                            NAV4_DBAcc.CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Visit_Results"), disp_SL_fldValues, "Visit_Results", False)
                        Case "SCHOOL_NO" 'VISIT_log
                            Dim stmp As String = allSchls.ListofAllSystemSchoolsWithNames
                            Dim workList() As String = stmp.Replace(vbLf, "").Split(CChar(vbCr))
                            For intx As Integer = 0 To workList.GetUpperBound(0)
                                Dim txt As String = workList(intx).Trim
                                Dim w2 As String = DorvaLor.Share_Rpts.GetLeadingNos(txt)
                                Dim intv As Integer = SharedFns.ParseInt(w2, -1)
                                ' As in the screening column, visit-log schools keep the raw
                                ' trimmed line as text, without the padding applied for students
                                ' and teachers.
                                If allSchls.Contains(intv) OrElse (intv = 999 AndAlso CurrentUser = ProjStuf.UserType.StandAlone) Then disp_SL_fldValues.Add(New dispSimpleItem(intv, txt))
                            Next
                    End Select
                Case "VISIT_SPECIAL"
                    Select Case sqlitm.ColumnName.ToUpper
                        Case "VISIT_TYPE" 'VISIT_special
                            '****Preset
                            disp_SL_fldValues.Add(New dispSimpleItem(0, "Vital Signs"))
                            disp_SL_fldValues.Add(New dispSimpleItem(1, "Flowmeter"))
                            disp_SL_fldValues.Add(New dispSimpleItem(2, "Glucometer"))
                            disp_SL_fldValues.Add(New dispSimpleItem(3, "Pulse Oximeter"))
                            disp_SL_fldValues.Add(New dispSimpleItem(4, "Impairment Assessment"))
                    End Select
                ' Unlisted tables add nothing, so the list stays empty and is retried on the next
                ' call.
                Case Else
            End Select

        End If

        ' This line and those below run on every call, whether or not the list was rebuilt. The
        ' tag is set to the text "False" before the list is rebound.
        lv_fldValues.Tag = "False"
        ' AllEnabled is set to True for this list view on each call, including when the earlier
        ' list is reused.
        disp_SL_fldValues.AllEnabled(lv_fldValues) = True

        ' Setting ItemsSource to Nothing and back forces the list view to rebind, even though
        ' disp_SL_fldValues is the same instance it held before. Assigning an unchanged value to a
        ' WPF dependency property raises no change.
        lv_fldValues.ItemsSource = Nothing

        lv_fldValues.ItemsSource = disp_SL_fldValues
        ' Selections are marked only after binding, because the items must be in the view before
        ' the DataSelected values can be matched to them.
        CntrlHelpers.Set_lv_Selections(lv_fldValues, sqlitm.DataSelected)

    End Sub

#End Region

End Class
