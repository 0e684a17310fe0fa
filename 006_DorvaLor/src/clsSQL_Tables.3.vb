' Looks up a table name for a pair of table and view names, using one nested Select Case in
' Get_LinkingTable. The outer Select picks a block by searchTbl, and each block's inner Select
' picks the answer by testTbl. Each answer is one of three things: testTbl itself, a fixed
' intermediate name ("Students", "Visit_Log", "Contact_Keys" or "Immunizations"), or the empty
' string when the pair has no entry or sits in a Case marked as having no link. The method reads
' no fields and keeps no state, so calls can be made in any order. Option Compare Text also makes
' every Case match in this file ignore case, on top of the ToUpper calls.
Option Compare Text

Partial Public Class clsSQL_Tables
    ''' <summary>
    ''' Matching is one-way. Each block mostly lists names from blocks that come after it in the
    ''' outer order, so ("Schools", "Teachers") returns "Teachers" but ("Teachers", "Schools")
    ''' returns "". searchTbl.ToUpper runs first and throws NullReferenceException on Nothing.
    ''' testTbl is passed ByRef but is only read here, never assigned, so the caller's variable
    ''' keeps its value. No block lists its own name, so ("Students", "Students") returns "".
    ''' </summary>
    Private Function Get_LinkingTable(
                 ByVal searchTbl As String,
                 ByRef testTbl As String) As String
        ' Stays empty unless some Case assigns it. Neither the outer nor the inner Selects have a
        ' Case Else, so these all fall through to the final Return with "": an unknown name, an
        ' empty string, a name paired with itself, or a pair listed only in the other order.
        Dim ls_table As String = ""

        ' Upper-casing sends "Students", "students" and "STUDENTS" to the same block. searchTbl
        ' keeps its original casing, which matters for the one Case below that returns it instead
        ' of a literal.
        Dim upperKey As String = searchTbl.ToUpper
        ' Blocks run in this order: Schools, Teachers, Students, Visit_Log, Contacts, the three
        ' alert names, the per-student detail tables (Allergies through Screenings), and the
        ' Visit_ detail tables. Then come Users, Lists, Med_Codes, Medslist and
        ' State_Immunizations, and finally the six names from Highest_Daily_Visit to
        ' vwImmunz_Doses. Each inner Select is cut down to names from later blocks, with a few
        ' exceptions noted below.
        Select Case upperKey
            ' Under Schools, these are returned as given: Teachers, Students, Visit_Log, Users and
            ' Lists. The per-student tables and ImmunzWithNames, StudentsWithTeachers and
            ' vwImmunz_Doses return "Students". The Visit_ detail tables and the visit-based names
            ' return "Visit_Log". For example, ("Schools", "Allergies") gives "Students" and
            ' ("Schools", "Visit_Meds") gives "Visit_Log".
            Case "SCHOOLS"
                ' testTbl is upper-cased only after searchTbl has matched this block. A Nothing
                ' testTbl therefore throws here, but not when searchTbl matches no block or
                ' matches the final block, which has no inner Select.
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "TEACHERS"
                        ' Returning testTbl rather than a literal keeps the caller's spelling, so
                        ' ("Schools", "teachers") returns "teachers", not "Teachers".
                        ls_table = testTbl
                    Case "STUDENTS"
                        ls_table = testTbl
                    Case "VISIT_LOG"
                        ls_table = testTbl
                    ' Contacts under Schools only holds the marker comment, so the pair returns
                    ' "". Under Students and Visit_Log the same testTbl is routed through
                    ' "Contact_Keys" instead.
                    Case "CONTACTS"
                        'ok_nolink
                    Case "ALERTS", "ALERTGENERAL", "ALERTNOTES"
                        ' All three alert names share one Case, and all go through "Students", as
                        ' do the detail tables after them down to Screenings. ("Schools",
                        ' "AlertNotes") therefore gives "Students".
                        ls_table = "Students"
                    Case "ALLERGIES"
                        ls_table = "Students"
                    Case "CONTACT_KEYS"
                        ls_table = "Students"
                    Case "IHPS"
                        ls_table = "Students"
                    Case "IHP_NICNOC"
                        ls_table = "Students"
                    Case "IMMUNIZATIONS"
                        ls_table = "Students"
                    Case "IMMUNNOTICE"
                        ls_table = "Students"
                    Case "INJURYILLNESS"
                        ls_table = "Students"
                    Case "MEDGENERAL"
                        ls_table = "Students"
                    Case "MEDTRACK"
                        ls_table = "Students"
                    Case "MEDDOSES"
                        ls_table = "Students"
                    Case "PROCEDURES"
                        ls_table = "Students"
                    Case "SCREENINGS"
                        ls_table = "Students"
                    Case "VISIT_MEDS"
                        ' Under Schools, the Visit_ detail tables go through "Visit_Log". Under
                        ' Teachers the same names go through "Students", and under Students and
                        ' Visit_Log they are returned as given.
                        ls_table = "Visit_Log"
                    Case "VISIT_PROCS"
                        ls_table = "Visit_Log"
                    Case "VISIT_SPECIAL"
                        ls_table = "Visit_Log"
                    Case "VISIT_IMPASSESS"
                        ls_table = "Visit_Log"
                    Case "VISIT_REVIEW"
                        ls_table = "Visit_Log"
                    ' Users and Lists are returned as given only in this block. Every other block
                    ' that lists them leaves the result empty.
                    Case "USERS"
                        ls_table = testTbl
                    Case "LISTS"
                        ls_table = testTbl
                    ' Med_Codes, Medslist and State_Immunizations only hold the marker comment
                    ' here, so ("Schools", "Medslist") returns "".
                    Case "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                        'no direct link funcs_sql.
                    Case "HIGHEST_DAILY_VISIT"
                        ' Highest_Daily_Visit, VisitsWithNames and vwHighest_RevNo go through
                        ' "Visit_Log". ImmunzWithNames, StudentsWithTeachers and vwImmunz_Doses go
                        ' through "Students".
                        ls_table = "Visit_Log"
                    Case "IMMUNZWITHNAMES"
                        ls_table = "Students"
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = "Students"
                    Case "VISITSWITHNAMES"
                        ls_table = "Visit_Log"
                    Case "VWHIGHEST_REVNO"
                        ls_table = "Visit_Log"
                    Case "VWIMMUNZ_DOSES"
                        ls_table = "Students"
                End Select
            ' Under Teachers, only Students is returned as given. Visit_Log, the alert and
            ' per-student tables, the Visit_ detail tables and all six trailing names return
            ' "Students". Users, Lists, Med_Codes, Medslist and State_Immunizations return "". For
            ' example, ("Teachers", "Visit_Log") gives "Students", while ("Schools", "Visit_Log")
            ' gives "Visit_Log".
            Case "TEACHERS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "STUDENTS"
                        ls_table = testTbl
                    Case "VISIT_LOG"
                        ' Visit_Log is routed through "Students" here rather than returned
                        ' directly, unlike in the Schools block.
                        ls_table = "Students"
                    Case "CONTACTS"
                        'ok_nolink
                    Case "ALERTS", "ALERTGENERAL", "ALERTNOTES"
                        ls_table = "Students"
                    Case "ALLERGIES"
                        ls_table = "Students"
                    Case "CONTACT_KEYS"
                        ls_table = "Students"
                    Case "IHPS"
                        ls_table = "Students"
                    Case "IHP_NICNOC"
                        ls_table = "Students"
                    Case "IMMUNIZATIONS"
                        ls_table = "Students"
                    Case "IMMUNNOTICE"
                        ls_table = "Students"
                    Case "INJURYILLNESS"
                        ls_table = "Students"
                    Case "MEDGENERAL"
                        ls_table = "Students"
                    Case "MEDTRACK"
                        ls_table = "Students"
                    Case "MEDDOSES"
                        ls_table = "Students"
                    Case "PROCEDURES"
                        ls_table = "Students"
                    Case "SCREENINGS"
                        ls_table = "Students"
                    Case "VISIT_MEDS"
                        ls_table = "Students"
                    Case "VISIT_PROCS"
                        ls_table = "Students"
                    Case "VISIT_SPECIAL"
                        ls_table = "Students"
                    Case "VISIT_IMPASSESS"
                        ls_table = "Students"
                    Case "VISIT_REVIEW"
                        ls_table = "Students"
                    ' Unlike under Schools, Users and Lists give no link here, so ("Teachers",
                    ' "Users") returns "".
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                        'no direct link funcs_sql.
                    Case "HIGHEST_DAILY_VISIT"
                        ' The visit-based trailing names also go through "Students" here, whereas
                        ' Schools sends them through "Visit_Log".
                        ls_table = "Students"
                    Case "IMMUNZWITHNAMES"
                        ls_table = "Students"
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = "Students"
                    Case "VISITSWITHNAMES"
                        ls_table = "Students"
                    Case "VWHIGHEST_REVNO"
                        ls_table = "Students"
                    Case "VWIMMUNZ_DOSES"
                        ls_table = "Students"
                End Select
            ' Under Students, nearly every later name is returned as given. Contacts goes through
            ' "Contact_Keys" and State_Immunizations through "Immunizations". Users, Lists,
            ' Med_Codes and Medslist return "". Schools and Teachers are not listed, so
            ' ("Students", "Schools") returns "" even though ("Schools", "Students") returns
            ' "Students".
            Case "STUDENTS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    ' ("Students", "Visit_Log") returns "Visit_Log" as spelled by the caller. The
                    ' reverse pair is not listed under Visit_Log and returns "".
                    Case "VISIT_LOG"
                        ls_table = testTbl
                    Case "CONTACTS"
                        ' Contacts reaches Students only via the fixed name "Contact_Keys",
                        ' whatever casing the caller used for "Contacts".
                        ls_table = "Contact_Keys"
                    Case "ALERTS", "ALERTGENERAL", "ALERTNOTES"
                        ls_table = testTbl
                    Case "ALLERGIES"
                        ls_table = testTbl
                    Case "CONTACT_KEYS"
                        ls_table = testTbl
                    Case "IHPS"
                        ls_table = testTbl
                    Case "IHP_NICNOC"
                        ls_table = testTbl
                    Case "IMMUNIZATIONS"
                        ls_table = testTbl
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' These four names only hold the marker comment, so ("Students", "Lists")
                    ' returns "".
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ' State_Immunizations goes through the literal "Immunizations", so the
                        ' result has that casing whatever the caller passed. The same Case recurs
                        ' in most blocks from here to Visit_Impassess.
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Visit_Log follows the Students pattern. Later names come back as given, Contacts
            ' goes through "Contact_Keys", and State_Immunizations goes through "Immunizations".
            ' Schools, Teachers and Students are not listed, so those pairs return "".
            Case "VISIT_LOG"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "CONTACTS"
                        ' The Contacts block below has no Visit_Log entry, so ("Visit_Log",
                        ' "Contacts") gives "Contact_Keys" while ("Contacts", "Visit_Log") gives
                        ' "".
                        ls_table = "Contact_Keys"
                    Case "ALERTS", "ALERTGENERAL", "ALERTNOTES"
                        ls_table = testTbl
                    Case "ALLERGIES"
                        ls_table = testTbl
                    Case "CONTACT_KEYS"
                        ls_table = testTbl
                    Case "IHPS"
                        ls_table = testTbl
                    Case "IHP_NICNOC"
                        ls_table = testTbl
                    Case "IMMUNIZATIONS"
                        ls_table = testTbl
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' Users, Lists, Med_Codes and Medslist return "" here, as in the Students
                    ' block.
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ' ("Visit_Log", "state_immunizations") returns "Immunizations" with this
                        ' fixed spelling.
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Under Contacts, almost every listed name returns "Contact_Keys", and only
            ' Contact_Keys itself is returned as given. So ("Contacts", "Allergies") gives
            ' "Contact_Keys", and ("Contacts", "contact_keys") gives "contact_keys". Schools,
            ' Teachers, Visit_Log and the alert-name pairs are handled as shown in the Case list;
            ' anything unlisted returns "".
            Case "CONTACTS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    ' All three alert names map to "Contact_Keys" through this one Case.
                    Case "ALERTS", "ALERTGENERAL", "ALERTNOTES"
                        ls_table = "Contact_Keys"
                    Case "ALLERGIES"
                        ls_table = "Contact_Keys"
                    Case "CONTACT_KEYS"
                        ' Contact_Keys is the only name here that comes back in the caller's
                        ' spelling.
                        ls_table = testTbl
                    Case "IHPS"
                        ls_table = "Contact_Keys"
                    Case "IHP_NICNOC"
                        ls_table = "Contact_Keys"
                    Case "IMMUNIZATIONS"
                        ls_table = "Contact_Keys"
                    Case "IMMUNNOTICE"
                        ls_table = "Contact_Keys"
                    Case "INJURYILLNESS"
                        ls_table = "Contact_Keys"
                    Case "MEDGENERAL"
                        ls_table = "Contact_Keys"
                    Case "MEDTRACK"
                        ls_table = "Contact_Keys"
                    Case "MEDDOSES"
                        ls_table = "Contact_Keys"
                    Case "PROCEDURES"
                        ls_table = "Contact_Keys"
                    Case "SCREENINGS"
                        ls_table = "Contact_Keys"
                    ' Students is listed even though its block comes earlier in the outer order.
                    ' Both ("Contacts", "Students") and ("Students", "Contacts") therefore give
                    ' "Contact_Keys".
                    Case "STUDENTS"
                        ls_table = "Contact_Keys"
                    Case "VISIT_MEDS"
                        ls_table = "Contact_Keys"
                    Case "VISIT_PROCS"
                        ls_table = "Contact_Keys"
                    Case "VISIT_SPECIAL"
                        ls_table = "Contact_Keys"
                    Case "VISIT_IMPASSESS"
                        ls_table = "Contact_Keys"
                    Case "VISIT_REVIEW"
                        ls_table = "Contact_Keys"
                    ' These five names have no link under Contacts, so for example ("Contacts",
                    ' "Med_Codes") returns "".
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                        'no direct link funcs_sql.
                    Case "HIGHEST_DAILY_VISIT"
                        ' The six trailing names also go through "Contact_Keys", so ("Contacts",
                        ' "VisitsWithNames") gives "Contact_Keys".
                        ls_table = "Contact_Keys"
                    Case "IMMUNZWITHNAMES"
                        ls_table = "Contact_Keys"
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = "Contact_Keys"
                    Case "VISITSWITHNAMES"
                        ls_table = "Contact_Keys"
                    Case "VWHIGHEST_REVNO"
                        ls_table = "Contact_Keys"
                    Case "VWIMMUNZ_DOSES"
                        ls_table = "Contact_Keys"
                End Select
            ' The three alert names share this block, so the result depends only on testTbl. Pairs
            ' among them, such as ("Alerts", "AlertNotes"), are not listed and return "". Every
            ' later detail table and trailing name is returned as given.
            Case "ALERTS", "ALERTGENERAL", "ALERTNOTES"
                Dim diffKey As String = testTbl.ToUpper
                ' There are no Contacts, Students or Visit_Log entries in this block, so those
                ' pairs return "" when the alert name is passed first.
                Select Case diffKey
                    Case "ALLERGIES"
                        ls_table = testTbl
                    Case "CONTACT_KEYS"
                        ls_table = testTbl
                    Case "IHPS"
                        ls_table = testTbl
                    Case "IHP_NICNOC"
                        ls_table = testTbl
                    Case "IMMUNIZATIONS"
                        ls_table = testTbl
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' These four names give no link, matching most blocks from Students onward.
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ' As in most blocks from Students onward, State_Immunizations is answered
                        ' with the literal "Immunizations".
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' From here through Visit_Impassess, the blocks share one pattern. Later names are
            ' returned as given; Users, Lists, Med_Codes and Medslist give ""; State_Immunizations
            ' gives "Immunizations". The blocks that depart from this are noted where they occur.
            ' Each block lists fewer detail names than the one before it, so the list shrinks down
            ' the order.
            Case "ALLERGIES"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    ' Allergies lists Contact_Keys, but the Contact_Keys block does not list
                    ' Allergies. ("Allergies", "Contact_Keys") returns "Contact_Keys", while
                    ' ("Contact_Keys", "Allergies") returns "".
                    Case "CONTACT_KEYS"
                        ls_table = testTbl
                    Case "IHPS"
                        ls_table = testTbl
                    Case "IHP_NICNOC"
                        ls_table = testTbl
                    Case "IMMUNIZATIONS"
                        ls_table = testTbl
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' The no-link Case here covers four names. State_Immunizations is handled in
                    ' its own Case below.
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Unlike its neighbours, this block puts State_Immunizations in the no-link Case, so
            ' ("Contact_Keys", "State_Immunizations") returns "" rather than "Immunizations".
            Case "CONTACT_KEYS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "IHPS"
                        ls_table = testTbl
                    Case "IHP_NICNOC"
                        ls_table = testTbl
                    Case "IMMUNIZATIONS"
                        ls_table = testTbl
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' Five names here, including State_Immunizations, only hold the marker
                    ' comment.
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                        'no direct link funcs_sql.
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern. ("IHPs", "Allergies") returns "" because Allergies is not in this
            ' list, while ("Allergies", "IHPs") returns "IHPs".
            Case "IHPS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "IHP_NICNOC"
                        ls_table = testTbl
                    Case "IMMUNIZATIONS"
                        ls_table = testTbl
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Like Contact_Keys, this block puts State_Immunizations in the no-link Case, so that
            ' pair returns "".
            Case "IHP_NICNOC"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "IMMUNIZATIONS"
                        ls_table = testTbl
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' Adding a name to this Case list is enough to turn a returned link into "",
                    ' because the Case body is only a comment.
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                        'no direct link funcs_sql.
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Follows the common pattern, except that State_Immunizations returns searchTbl
            ' instead of the literal "Immunizations".
            Case "IMMUNIZATIONS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "IMMUNNOTICE"
                        ls_table = testTbl
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ' Returns searchTbl in the caller's casing, so ("immunizations",
                        ' "State_Immunizations") gives "immunizations". Other blocks return
                        ' "Immunizations" exactly as written.
                        ls_table = searchTbl
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern. ("ImmunNotice", "Immunizations") returns "" because Immunizations is
            ' listed only under blocks that come earlier.
            Case "IMMUNNOTICE"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "INJURYILLNESS"
                        ls_table = testTbl
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern, starting at MedGeneral. For example, ("InjuryIllness", "Procedures")
            ' gives "Procedures" in the caller's spelling.
            Case "INJURYILLNESS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "MEDGENERAL"
                        ls_table = testTbl
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' There is no default branch anywhere. A table that should be reachable from this
            ' block has to be added here as its own Case, and to every other block that should
            ' reach it.
            Case "MEDGENERAL"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "MEDTRACK"
                        ls_table = testTbl
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern, starting at MedDoses. MedGeneral and the earlier tables are handled
            ' only in their own blocks.
            Case "MEDTRACK"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "MEDDOSES"
                        ls_table = testTbl
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' One of two blocks, with Visit_Meds, where Medslist is returned directly instead of
            ' giving "".
            Case "MEDDOSES"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "PROCEDURES"
                        ls_table = testTbl
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' Medslist is left out of this no-link Case so that it can match its own Case
                    ' below.
                    Case "USERS", "LISTS", "MED_CODES"
                        'no direct link funcs_sql.
                    Case "MEDSLIST"
                        ' ("MedDoses", "Medslist") returns "Medslist" as the caller spelled it.
                        ' ("Medslist", "MedDoses") returns "" because the Medslist block has no
                        ' link entries.
                        ls_table = testTbl
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern, starting at Screenings.
            Case "PROCEDURES"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "SCREENINGS"
                        ls_table = testTbl
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern. The first entry is Visit_Meds, so ("Screenings", "Procedures")
            ' returns "".
            Case "SCREENINGS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VISIT_MEDS"
                        ls_table = testTbl
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Like MedDoses, this block returns Medslist directly rather than giving "".
            Case "VISIT_MEDS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VISIT_PROCS"
                        ls_table = testTbl
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    ' Only three names give no link here. Medslist is split out below.
                    Case "USERS", "LISTS", "MED_CODES"
                        'no direct link funcs_sql.
                    Case "MEDSLIST"
                        ' ("Visit_Meds", "Medslist") gives "Medslist". ("Procedures", "Medslist")
                        ' gives "".
                        ls_table = testTbl
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern, with three remaining Visit_ names.
            Case "VISIT_PROCS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VISIT_SPECIAL"
                        ls_table = testTbl
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern, with two remaining Visit_ names.
            Case "VISIT_SPECIAL"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VISIT_IMPASSESS"
                        ls_table = testTbl
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Common pattern. Visit_Review is the only detail name left.
            Case "VISIT_IMPASSESS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VISIT_REVIEW"
                        ls_table = testTbl
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST"
                        'no direct link funcs_sql.
                    Case "STATE_IMMUNIZATIONS"
                        ls_table = "Immunizations"
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Last of the detail blocks. Only the six trailing names return testTbl here, and
            ' State_Immunizations joins the no-link Case.
            Case "VISIT_REVIEW"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    ' ("Visit_Review", "State_Immunizations") returns "" here, while
                    ' ("Visit_Impassess", "State_Immunizations") gives "Immunizations".
                    Case "USERS", "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS"
                        'no direct link funcs_sql.
                    Case "HIGHEST_DAILY_VISIT"
                        ls_table = testTbl
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Every Case in this block only holds the marker comment, so any pair starting with
            ' Users returns "". testTbl is still upper-cased, so a Nothing testTbl still throws.
            Case "USERS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    ' The Case spans three physical lines through implicit line continuation after
                    ' the commas. It is one Case with ten names.
                    Case "LISTS", "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS",
                         "HIGHEST_DAILY_VISIT", "IMMUNZWITHNAMES",
                         "STUDENTSWITHTEACHERS", "VISITSWITHNAMES", "VWHIGHEST_REVNO", "VWIMMUNZ_DOSES"
                        'no direct link funcs_sql.
                End Select
            ' Like Users, this block never assigns ls_table, so ("Lists", anything) returns "".
            Case "LISTS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "MED_CODES", "MEDSLIST", "STATE_IMMUNIZATIONS",
                          "HIGHEST_DAILY_VISIT", "IMMUNZWITHNAMES",
                          "STUDENTSWITHTEACHERS", "VISITSWITHNAMES", "VWHIGHEST_REVNO", "VWIMMUNZ_DOSES"
                        'no direct link funcs_sql.
                End Select
            ' No Case here assigns ls_table, so ("Med_Codes", anything) returns "".
            Case "MED_CODES"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "MEDSLIST", "STATE_IMMUNIZATIONS",
                         "HIGHEST_DAILY_VISIT", "IMMUNZWITHNAMES",
                         "STUDENTSWITHTEACHERS", "VISITSWITHNAMES", "VWHIGHEST_REVNO", "VWIMMUNZ_DOSES"
                        'no direct link funcs_sql.
                End Select
            ' No Case here assigns ls_table, so ("Medslist", anything) returns "". This includes
            ' vwImmunz_Doses and the other trailing names.
            Case "MEDSLIST"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "STATE_IMMUNIZATIONS",
                         "HIGHEST_DAILY_VISIT", "IMMUNZWITHNAMES",
                         "STUDENTSWITHTEACHERS", "VISITSWITHNAMES", "VWHIGHEST_REVNO", "VWIMMUNZ_DOSES"
                        'no direct link funcs_sql.
                End Select
            ' A mixed block. Students and StudentsWithTeachers go through "Immunizations", and
            ' ImmunzWithNames and vwImmunz_Doses are returned as given. Highest_Daily_Visit,
            ' VisitsWithNames and vwHighest_RevNo return "".
            Case "STATE_IMMUNIZATIONS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "STUDENTS"
                        ' Students is listed here though its block is earlier, so both
                        ' ("State_Immunizations", "Students") and ("Students",
                        ' "State_Immunizations") give "Immunizations".
                        ls_table = "Immunizations"
                    ' This Case and the one for VisitsWithNames and vwHighest_RevNo only hold a
                    ' comment. Those three pairs return "".
                    Case "HIGHEST_DAILY_VISIT"
                        'no direct link.
                    Case "IMMUNZWITHNAMES"
                        ' ("State_Immunizations", "ImmunzWithNames") returns "ImmunzWithNames" in
                        ' the caller's spelling.
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ' StudentsWithTeachers is routed through the same fixed "Immunizations"
                        ' name as Students.
                        ls_table = "Immunizations"
                    Case "VISITSWITHNAMES", "VWHIGHEST_REVNO"
                        'no direct link.
                    Case "VWIMMUNZ_DOSES"
                        ' vwImmunz_Doses is returned directly, as is ImmunzWithNames above.
                        ls_table = testTbl
                End Select
            ' From here on, each block returns testTbl for every later name in the order and
            ' leaves everything else empty. For example, ("Highest_Daily_Visit",
            ' "VisitsWithNames") gives "VisitsWithNames".
            Case "HIGHEST_DAILY_VISIT"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "IMMUNZWITHNAMES"
                        ls_table = testTbl
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' ("ImmunzWithNames", "Highest_Daily_Visit") returns "", while the reverse pair
            ' returns "ImmunzWithNames".
            Case "IMMUNZWITHNAMES"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "STUDENTSWITHTEACHERS"
                        ls_table = testTbl
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Three later names are accepted. Anything earlier returns "".
            Case "STUDENTSWITHTEACHERS"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VISITSWITHNAMES"
                        ls_table = testTbl
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' Only vwHighest_RevNo and vwImmunz_Doses are accepted.
            Case "VISITSWITHNAMES"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VWHIGHEST_REVNO"
                        ls_table = testTbl
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' vwImmunz_Doses is the only name accepted here.
            Case "VWHIGHEST_REVNO"
                Dim diffKey As String = testTbl.ToUpper
                Select Case diffKey
                    Case "VWIMMUNZ_DOSES"
                        ls_table = testTbl
                End Select
            ' vwImmunz_Doses is the last name in the order and has no inner Select. It always
            ' returns "" and never reads testTbl, even when testTbl is Nothing.
            Case "VWIMMUNZ_DOSES"
                'no direct link funcs_sql. will occur.
        End Select

        ' Every unmatched pair and every no-link pair comes back as "". An empty result therefore
        ' cannot tell an unknown name from a pair marked as having no link.
        Return ls_table
    End Function

End Class
